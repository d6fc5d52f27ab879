/*
 * Shows pasted or opened C++ code above a splitter and the read-only converted code below it. The
 * control does not convert anything: its Convert button and the sample menu items raise events.
 * The owner reads OriginalCode and writes the result into ConvertedCodeTextBox. SetMenu must come
 * before samples are added, since they go into that menu's Samples submenu. RefreshMenuItems keeps
 * both Copy commands in step with whether there is converted code.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

/// <summary>
/// The snippet converter: C++ code pasted or opened from a file above, the converted C# below.
/// </summary>
internal class ctlSnippetConverter : UserControl
{
	internal event SnippetConverterEvent ConvertClick;
	internal event SnippetConverterEvent MainHelpUpdate;
	internal event SampleClickEvent SampleClickEvent;

	private SplitContainer split = new SplitContainer();
	private RichTextBox txtOriginal = new RichTextBox();
	private RichTextBox txtConverted = new RichTextBox();
	private Label lblOriginal = new Label();
	private Label lblConverted = new Label();
	private Button cmdConvert = new Button();
	private Button cmdOpen = new Button();
	private Button cmdCopy = new Button();
	private ctlMenuAndToolbar menu;

	internal ctlSnippetConverter()
	{
		Size = new Size(736, 376);
		Panel buttons = new Panel();
		buttons.Size = new Size(736, 30);
		buttons.Dock = DockStyle.Top;
		cmdOpen.SetBounds(4, 3, 90, 23);
		cmdConvert.SetBounds(100, 3, 90, 23);
		cmdCopy.SetBounds(196, 3, 90, 23);
		cmdOpen.Text = "&Open File...";
		cmdConvert.Text = "Con&vert";
		cmdCopy.Text = "Cop&y";
		cmdOpen.Name = "cmdOpen";
		cmdConvert.Name = "cmdConvert";
		cmdCopy.Name = "cmdCopy";
		cmdOpen.Click += delegate { OpenFile(); };
		cmdConvert.Click += delegate { if (ConvertClick != null) ConvertClick(); };
		// After copying, the Copy commands are refreshed.
		cmdCopy.Click += delegate { CopyMethod(); RefreshMenuItems(); };
		LinkLabel linkUpdate = new LinkLabel();
		linkUpdate.Text = "Check for updates";
		linkUpdate.SetBounds(620, 8, 110, 18);
		linkUpdate.Anchor = AnchorStyles.Top | AnchorStyles.Right;
		linkUpdate.LinkClicked += delegate { if (MainHelpUpdate != null) MainHelpUpdate(); };
		buttons.Controls.AddRange(new Control[] { cmdOpen, cmdConvert, cmdCopy, linkUpdate });

		split.Dock = DockStyle.Fill;
		split.Orientation = Orientation.Horizontal;
		lblOriginal.Text = "C++ code (paste or open a file):";
		lblConverted.Text = "Converted C# code:";
		lblOriginal.Dock = lblConverted.Dock = DockStyle.Top;
		lblOriginal.Height = lblConverted.Height = 16;
		// One monospace font is shared by both boxes.
		Font codeFont = new Font(FontFamily.GenericMonospace, 9f);
		foreach (RichTextBox box in new RichTextBox[] { txtOriginal, txtConverted })
		{
			box.Dock = DockStyle.Fill;
			box.Font = codeFont;
			box.WordWrap = false;
			box.AcceptsTab = true;
			box.DetectUrls = false;
		}
		txtOriginal.Name = "txtOriginal";
		txtConverted.Name = "txtConverted";
		txtConverted.ReadOnly = true;
		// A read-only RichTextBox would otherwise take a grey background, so the window colour
		// keeps the result readable.
		txtConverted.BackColor = SystemColors.Window;
		// Typing in the upper box also refreshes the Copy commands, although they depend only on
		// the lower box.
		txtOriginal.TextChanged += delegate { RefreshMenuItems(); };
		split.Panel1.Controls.Add(txtOriginal);
		split.Panel1.Controls.Add(lblOriginal);
		split.Panel2.Controls.Add(txtConverted);
		split.Panel2.Controls.Add(lblConverted);
		Controls.Add(split);
		Controls.Add(buttons);
	}

	/// <summary>
	/// The box the converted code is shown in.
	/// </summary>
	internal RichTextBox ConvertedCodeTextBox
	{
		get { return txtConverted; }
	}

	internal string OriginalCode
	{
		get { return txtOriginal.Text; }
	}

	/// <summary>
	/// Puts C++ code (a file's or a sample's) into the upper box and clears the converted code.
	/// </summary>
	internal void SetOriginalCode(string fileName, string code)
	{
		// The lower box is cleared because its code belonged to the previous input.
		FormHelper.SetCodeText(txtOriginal, code, SyntaxLanguage.CPlusPlus, SyntaxLanguage.CSharp, "//", true);
		txtConverted.Clear();
		// An empty file name restores the default caption.
		lblOriginal.Text = fileName.Length > 0 ? "C++ code (" + fileName + "):" : "C++ code (paste or open a file):";
		RefreshMenuItems();
	}

	internal void SetMenu(ctlMenuAndToolbar menuAndToolbar)
	{
		menu = menuAndToolbar;
	}

	/// <summary>
	/// Adds a sample to the Samples menu.
	/// </summary>
	internal void AddMenuItem(string text, Sample sample)
	{
		menu.SamplesMenu.DropDownItems.Add(SampleItem(text, sample));
	}

	/// <summary>
	/// Adds a submenu of samples to the Samples menu.
	/// </summary>
	internal void AddSubMenuType(string text, Dictionary<string, Sample> samples)
	{
		// Each dictionary entry becomes one item, with its key as the text.
		ToolStripMenuItem subMenu = new ToolStripMenuItem(text);
		foreach (KeyValuePair<string, Sample> sample in samples)
			subMenu.DropDownItems.Add(SampleItem(sample.Key, sample.Value));
		menu.SamplesMenu.DropDownItems.Add(subMenu);
	}

	private ToolStripMenuItem SampleItem(string text, Sample sample)
	{
		// The delegate captures its own sample, so each item raises the event with that sample.
		return new ToolStripMenuItem(text, null, delegate { if (SampleClickEvent != null) SampleClickEvent(sample); });
	}

	/// <summary>
	/// Copy is offered once there is converted code.
	/// </summary>
	internal void RefreshMenuItems()
	{
		bool hasResult = txtConverted.TextLength > 0;
		cmdCopy.Enabled = hasResult;
		// The menu is shared, so only a control whose parent is shown changes the menu's Copy
		// command; the button is always updated.
		if (menu != null && Parent != null && Parent.Visible)
			menu.SetCopyEnabled(hasResult);
	}

	/// <summary>
	/// Copies the selected converted code, or all of it.
	/// </summary>
	internal void CopyMethod()
	{
		string text = txtConverted.SelectionLength > 0 ? txtConverted.SelectedText : txtConverted.Text;
		// RichTextBox text breaks lines with a line feed alone, so line feeds are widened to the
		// system line break for other programs.
		if (text.Length > 0)
			Clipboard.SetText(text.Replace("\n", Environment.NewLine));
	}

	internal void SaveSettings()
	{
		DorbevoSettings.SetOptionValue("Snippet Splitter Distance", split.SplitterDistance.ToString());
	}

	internal void RestoreSettings()
	{
		int distance;
		// Only a stored distance strictly inside the splitter's height is used, so a value saved
		// from a taller window is ignored instead of being assigned out of range.
		if (int.TryParse(DorbevoSettings.GetOptionValue("Snippet Splitter Distance", ""), out distance) && distance > 0 && distance < split.Height)
			split.SplitterDistance = distance;
	}

	private void OpenFile()
	{
		using (OpenFileDialog dialog = new OpenFileDialog())
		{
			// The extensions join into one pattern: if the list holds .cpp and .h, the filter is
			// C/C++ files|*.cpp;*.h followed by All files.
			dialog.Filter = "C/C++ files|*" + string.Join(";*", FolderConvert.ParseExtensions(ConversionOptions.FileExtensions).ToArray()) + "|All files|*.*";
			// The whole file is read as text and handed on together with its name.
			if (dialog.ShowDialog(this) == DialogResult.OK)
				ConverterPublicMethods.OpenSnippetWindowFileNotSaved(dialog.FileName, File.ReadAllText(dialog.FileName), false);
		}
	}
}
