/*
 * Builds the compare dialog in code and shows it modally from its own constructor. When there are
 * no original files, the constructor returns before any controls are made, and the form is never
 * shown. The combo box holds one entry per index present in both lists. Each selection reads that
 * pair of files from disk again and fills each pane either by syntax highlighting or as plain
 * text, as its flag says.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Text;
using System.Windows.Forms;

/// <summary>
/// Shows each converted file beside its original. The two lists are the original and the
/// converted files of the last project conversion, the same index being the same file. The
/// converted side is coloured with the target language's keywords when highlightConverted is
/// set, the original side with its own comment delimiter when highlightOriginal is set.
/// </summary>
internal class frmCompareCode : Form
{
	private readonly List<string> m_oOriginalFiles;
	private readonly List<string> m_oConvertedFiles;
	private readonly Dictionary<string, string> m_oKeywords;
	private readonly List<string> m_oDirectives;
	private readonly string m_sOriginalComment;
	private readonly string m_sConvertedComment;
	private readonly bool m_bHighlightConverted;
	private readonly bool m_bHighlightOriginal;
	private ComboBox cboFiles;
	private RichTextBox txtOriginal;
	private RichTextBox txtConverted;

	internal frmCompareCode(Form owner, List<string> originalFiles, List<string> convertedFiles, string originalLanguage, Dictionary<string, string> keywords, string originalComment, string convertedComment, string convertedLanguage, List<string> directives, bool highlightConverted, bool highlightOriginal)
	{
		m_oOriginalFiles = originalFiles;
		m_oConvertedFiles = convertedFiles;
		m_oKeywords = keywords;
		m_oDirectives = directives;
		m_sOriginalComment = originalComment;
		m_sConvertedComment = convertedComment;
		m_bHighlightConverted = highlightConverted;
		m_bHighlightOriginal = highlightOriginal;

		// No controls are created and ShowDialog is never called, so the caller gets a form that
		// was never displayed.
		if (originalFiles.Count == 0)
		{
			MessageBox.Show(owner, "There are no converted files to compare.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
			return;
		}

		cboFiles = new ComboBox();
		cboFiles.Name = "cboFiles";
		cboFiles.DropDownStyle = ComboBoxStyle.DropDownList;
		cboFiles.Dock = DockStyle.Top;
		txtOriginal = new RichTextBox();
		txtOriginal.Name = "txtOriginal";
		txtOriginal.ReadOnly = true;
		txtOriginal.WordWrap = false;
		txtOriginal.Dock = DockStyle.Fill;
		txtConverted = new RichTextBox();
		txtConverted.Name = "txtConverted";
		txtConverted.ReadOnly = true;
		txtConverted.WordWrap = false;
		txtConverted.Dock = DockStyle.Fill;
		SplitContainer split = new SplitContainer();
		split.Dock = DockStyle.Fill;
		GroupBox grpOriginal = new GroupBox();
		grpOriginal.Text = "Original " + originalLanguage + " code";
		grpOriginal.Dock = DockStyle.Fill;
		grpOriginal.Controls.Add(txtOriginal);
		GroupBox grpConverted = new GroupBox();
		grpConverted.Text = "Converted " + convertedLanguage + " code";
		grpConverted.Dock = DockStyle.Fill;
		grpConverted.Controls.Add(txtConverted);
		split.Panel1.Controls.Add(grpOriginal);
		split.Panel2.Controls.Add(grpConverted);
		Controls.Add(split);
		// Added after the split so that WinForms docks it first: it takes the top strip, and the
		// split fills what is left.
		Controls.Add(cboFiles);
		Text = "Compare Converted Code to Original Code";
		ClientSize = new Size(900, 600);
		StartPosition = FormStartPosition.CenterParent;
		ShowInTaskbar = false;

		// Stops at the shorter list, so extra entries in either list get no combo item. Each entry
		// shows the original's file name and the converted file's full path.
		for (int i = 0; i < originalFiles.Count && i < convertedFiles.Count; i++)
		{
			cboFiles.Items.Add(Path.GetFileName(originalFiles[i]) + "  -  " + convertedFiles[i]);
		}
		// Attached before SelectedIndex is set, so setting index 0 raises the handler and both
		// panes are filled before the dialog opens.
		cboFiles.SelectedIndexChanged += new EventHandler(cboFiles_SelectedIndexChanged);
		if (cboFiles.Items.Count > 0)
		{
			cboFiles.SelectedIndex = 0;
		}
		ShowDialog(owner);
	}

	private static string ReadFile(string path)
	{
		// A path that does not exist gives an empty pane rather than an error.
		return File.Exists(path) ? File.ReadAllText(path, Encoding.Default) : "";
	}

	private void cboFiles_SelectedIndexChanged(object sender, EventArgs e)
	{
		// The combo index equals the list index, because items were added in list order from 0.
		int i = cboFiles.SelectedIndex;
		string sOriginal = ReadFile(m_oOriginalFiles[i]);
		string sConverted = ReadFile(m_oConvertedFiles[i]);
		if (m_bHighlightOriginal)
		{
			// An empty keyword dictionary is passed, so on the original side only comments and the
			// directives list get coloured.
			TextHelper.HighlightSyntax(txtOriginal, sOriginal, new Dictionary<string, string>(), m_oDirectives, m_sOriginalComment, false);
		}
		else
		{
			txtOriginal.Text = sOriginal;
		}
		if (m_bHighlightConverted)
		{
			TextHelper.HighlightSyntax(txtConverted, sConverted, m_oKeywords, m_oDirectives, m_sConvertedComment, false);
		}
		else
		{
			txtConverted.Text = sConverted;
		}
	}
}
