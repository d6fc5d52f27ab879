/*
 * Builds a window that shows each converted file beside its original, taking both folders from the
 * newest folder-history entry. The constructor collects the file pairs, builds the controls and
 * then shows the window itself, either modal or not. Choosing an entry in the drop-down calls
 * ShowPair, which reads both files from disk again on every selection. With no pairs, a message
 * appears and the form is disposed before any control is set up.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

/// <summary>
/// Shows each converted file of the last folder conversion beside its original, both coloured.
/// The folders are those of the newest folder history entry.
/// </summary>
internal class CompareConvertToOriginalCode : Form
{
	private ComboBox cboFiles = new ComboBox();
	private RichTextBox txtConverted = new RichTextBox();
	private RichTextBox txtOriginal = new RichTextBox();
	/// <summary>
	/// Key is the original path and Value the converted path. Only pairs whose converted file
	/// exists are kept, so an index in this list matches the same index in cboFiles.
	/// </summary>
	private List<KeyValuePair<string, string>> pairs = new List<KeyValuePair<string, string>>();
	private SyntaxLanguage convertedLanguage, originalLanguage;
	private string convertedComment, originalComment;
	private bool colourCode;

	internal CompareConvertToOriginalCode(Form owner, List<string> fileExtensions, List<string> folderHistory, string convertedName, SyntaxLanguage convertedLanguage, string convertedComment, string originalComment, string originalName, SyntaxLanguage originalLanguage, bool modal, bool colourCode)
	{
		this.convertedLanguage = convertedLanguage;
		this.originalLanguage = originalLanguage;
		this.convertedComment = convertedComment;
		this.originalComment = originalComment;
		this.colourCode = colourCode;

		if (folderHistory.Count > 0)
		{
			// The first split element is used as the source folder and the second as the target,
			// and both must exist.
			string[] folders = FolderConvertHistoryFile.SplitEntry(folderHistory[folderHistory.Count - 1]);
			if (Directory.Exists(folders[0]) && Directory.Exists(folders[1]))
			{
				foreach (KeyValuePair<string, string> pair in FolderConvert.GetFilePairs(folders[0], folders[1], fileExtensions))
				{
					if (File.Exists(pair.Value))
						pairs.Add(pair);
				}
			}
		}
		if (pairs.Count == 0)
		{
			MessageBox.Show(owner, "There are no converted files to compare: convert a folder first.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
			// The caller still gets a form object back, but it is disposed and was never shown.
			Dispose();
			return;
		}

		Text = "Compare " + convertedName + " Code to Original " + originalName + " Code";
		ClientSize = new Size(900, 560);
		StartPosition = FormStartPosition.CenterParent;
		ShowInTaskbar = false;
		cboFiles.Dock = DockStyle.Top;
		cboFiles.DropDownStyle = ComboBoxStyle.DropDownList;
		cboFiles.Name = "cboFiles";
		foreach (KeyValuePair<string, string> pair in pairs)
			cboFiles.Items.Add(Path.GetFileName(pair.Value) + "  <-  " + pair.Key);
		cboFiles.SelectedIndexChanged += delegate { ShowPair(cboFiles.SelectedIndex); };

		SplitContainer split = new SplitContainer();
		split.Dock = DockStyle.Fill;
		split.SplitterDistance = 450;
		Font codeFont = new Font(FontFamily.GenericMonospace, 9f);
		foreach (RichTextBox box in new RichTextBox[] { txtConverted, txtOriginal })
		{
			box.Dock = DockStyle.Fill;
			box.Font = codeFont;
			box.ReadOnly = true;
			box.WordWrap = false;
			box.BackColor = SystemColors.Window;
		}
		txtConverted.Name = "txtConverted";
		txtOriginal.Name = "txtOriginal";
		// Each caption is added after its box, and Windows Forms docks later-added controls first.
		// The label therefore takes the top strip and the box fills the rest; cboFiles is added
		// after split for the same reason.
		split.Panel1.Controls.Add(txtConverted);
		split.Panel1.Controls.Add(Caption(convertedName + " (converted)"));
		split.Panel2.Controls.Add(txtOriginal);
		split.Panel2.Controls.Add(Caption(originalName + " (original)"));
		Controls.Add(split);
		Controls.Add(cboFiles);
		// Setting the index raises SelectedIndexChanged, so the first pair is loaded before the
		// window is shown.
		cboFiles.SelectedIndex = 0;
		KeyPreview = true;
		KeyDown += delegate(object sender, KeyEventArgs e) { if (e.KeyCode == Keys.Escape) Close(); };
		// The 450 set above is provisional. On Load the split has its docked width, so halving it
		// there gives equal panes.
		Load += delegate { split.SplitterDistance = split.Width / 2; };

		if (modal)
		{
			ShowDialog(owner);
			// ShowDialog returns only after the window closes, so disposing here is safe. A
			// modeless form stays alive after Show returns.
			Dispose();
		}
		else
			Show(owner);
	}

	private static Label Caption(string text)
	{
		Label label = new Label();
		label.Text = text;
		label.Dock = DockStyle.Top;
		label.Height = 18;
		return label;
	}

	private void ShowPair(int index)
	{
		// Each box receives its own language first and the other side's second, together with its
		// own comment text.
		FormHelper.SetCodeText(txtConverted, File.ReadAllText(pairs[index].Value), convertedLanguage, originalLanguage, convertedComment, colourCode);
		FormHelper.SetCodeText(txtOriginal, File.ReadAllText(pairs[index].Key), originalLanguage, convertedLanguage, originalComment, colourCode);
	}
}
