using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Text;
using System.Windows.Forms;

/// <summary>
/// What the main window's menu, toolbar and controls start: the folder and snippet conversions
/// through the converter's engine, and the windows that show their results.
/// </summary>
internal static class ConverterPublicMethods
{
	private static frmMain mainForm;
	private static ctlMenuAndToolbar menu;
	private static ctlBrowseConvertProgress browse;
	private static ctlSnippetConverter snippet;
	private static bool converting;
	private static bool cancelRequested;

	/// <summary>
	/// Text of the last folder conversion's report.
	/// </summary>
	internal static string LastReport = "";

	internal static void Init(frmMain form, ctlMenuAndToolbar menuAndToolbar, ctlBrowseConvertProgress browseControl, ctlSnippetConverter snippetControl)
	{
		mainForm = form;
		menu = menuAndToolbar;
		browse = browseControl;
		snippet = snippetControl;
	}

	private static TabControl Tabs
	{
		get { return (TabControl)mainForm.Controls["tabMain"]; }
	}

	internal static void ShowFolderConverter()
	{
		Tabs.SelectedIndex = 0;
		menu.SetConvertText("&Convert Folder");
		menu.SetCopyEnabled(true);
	}

	internal static void ShowSnippetConverter()
	{
		Tabs.SelectedIndex = 1;
		menu.SetConvertText("&Convert Snippet or File");
		snippet.RefreshMenuItems();
	}

	/// <summary>
	/// Converts every file of the source folder (extensions from the options) into the target
	/// folder, with progress in the browse control; the links and the folder history follow.
	/// Called again while a conversion runs, it cancels that conversion.
	/// </summary>
	internal static void ConvertFolder(bool openReport, List<string> fileExtensions, List<string> folderHistory, ref string fileStatus)
	{
		if (converting)
		{
			cancelRequested = true;
			return;
		}
		ShowFolderConverter();
		string source = browse.SourceFolder.Trim();
		string target = browse.TargetFolder.Trim();
		if (source.Length == 0 || !Directory.Exists(source))
		{
			MessageBox.Show("The source folder '" + source + "' does not exist.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			return;
		}
		if (target.Length == 0)
		{
			MessageBox.Show("Please enter a target folder.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			return;
		}

		fileExtensions.Clear();
		fileExtensions.AddRange(FolderConvert.ParseExtensions(ConversionOptions.FileExtensions));
		List<KeyValuePair<string, string>> pairs = FolderConvert.GetFilePairs(source, target, fileExtensions);

		converting = true;
		cancelRequested = false;
		mainForm.LinksEnabled = false;
		browse.ConvertStatus = PublicClickTypes.DisplayCancel;
		StringBuilder report = new StringBuilder();
		report.AppendLine("Source folder: " + source);
		report.AppendLine("Target folder: " + target);
		report.AppendLine();
		Encoding encoding = Encoding.Default;
		int converted = 0, failed = 0;
		string refusal = "";
		try
		{
			Directory.CreateDirectory(target);
			for (int i = 0; i < pairs.Count && !cancelRequested; i++)
			{
				browse.ShowProgress(i, pairs.Count, pairs[i].Key);
				Application.DoEvents();
				try
				{
					encoding = FolderConvert.ConvertFile(pairs[i].Key, pairs[i].Value);
					converted++;
					report.AppendLine(pairs[i].Key + " -> " + pairs[i].Value + ConversionNotesSummary(pairs[i].Value));
				}
				catch (Exception ex)
				{
					failed++;
					report.AppendLine(pairs[i].Key + ": not converted (" + ex.Message + ")");
					if (ex is System.ComponentModel.WarningException)
						refusal = ex.Message;
				}
			}
		}
		finally
		{
			converting = false;
			browse.ConvertStatus = PublicClickTypes.DisplayConvert;
		}
		string status = (cancelRequested ? "Cancelled: " : "") + converted + " of " + pairs.Count + " files converted" + (failed > 0 ? ", " + failed + " failed" : "");
		browse.ShowProgress(pairs.Count, pairs.Count, status);
		report.AppendLine();
		report.AppendLine(status);
		LastReport = report.ToString();

		fileStatus = target;
		mainForm.LinksEnabled = true;
		Dictionary<string, Encoding> encodings = new Dictionary<string, Encoding>();
		encodings[target] = encoding;
		mainForm.FindTransferredItemsOrCreateNew(FolderConvert.HistoryName, source, target, encoding.WebName, encodings);
		mainForm.RefreshFolderHistoryList();

		if (refusal.Length > 0)
			MessageBox.Show(refusal, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
		if (openReport)
			ShowText("Conversion Report", LastReport);
	}

	/// <summary>
	/// Two arguments: the source and the target folder. The folder is converted and the program
	/// ends.
	/// </summary>
	internal static void ConvertFromCommandLine(string[] args, List<string> fileExtensions, List<string> folderHistory, ref string fileStatus)
	{
		browse.SourceFolder = args[0];
		browse.TargetFolder = args[1];
		ConvertFolder(false, fileExtensions, folderHistory, ref fileStatus);
		mainForm.BeginInvoke(new MethodInvoker(mainForm.Close));
	}

	/// <summary>
	/// Shows the snippet window with the given file's code (when given) and converts the code
	/// the window holds when convert is set.
	/// </summary>
	internal static void OpenSnippetWindowFileNotSaved(string fileName, string code, bool convert)
	{
		ShowSnippetConverter();
		if (code.Length > 0)
			snippet.SetOriginalCode(fileName, code);
		if (convert)
			ConvertSnippet();
	}

	/// <summary>
	/// Loads a sample's C++ text into the snippet window and converts it.
	/// </summary>
	internal static void ConvertSnippetNow(bool showSnippetWindow, Sample sample)
	{
		if (showSnippetWindow)
			ShowSnippetConverter();
		snippet.SetOriginalCode("", GetSampleText(sample));
		ConvertSnippet();
	}

	internal static string GetSampleText(Sample sample)
	{
		using (Stream stream = Assembly.GetExecutingAssembly().GetManifestResourceStream("Samples." + sample + ".cpp"))
		using (StreamReader reader = new StreamReader(stream))
		{
			return reader.ReadToEnd();
		}
	}

	private static void ConvertSnippet()
	{
		string code = snippet.OriginalCode;
		if (code.Trim().Length == 0)
		{
			MessageBox.Show("There is no code to convert: paste C++ code into the upper box or open a file.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
			return;
		}
		Cursor.Current = Cursors.WaitCursor;
		_g823.Notice = "";
		string result = Dorbevo.Engine.ConvertCode(code);
		Cursor.Current = Cursors.Default;
		if (result.Length == 0 && _g823.Notice.Length > 0)
			MessageBox.Show(_g823.Notice, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
		mainForm.SnippetConvert(result);
	}

	/// <summary>
	/// Lists the notes, warnings and tasks the conversion wrote into the files of the target
	/// folder, file by file.
	/// </summary>
	internal static void ShowAllConversionNotes(string fileStatus)
	{
		if (string.IsNullOrEmpty(fileStatus) || !Directory.Exists(fileStatus))
		{
			MessageBox.Show("No converted folder was found.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			return;
		}
		ShowText("Notes, Warnings, and Tasks", CollectConversionNotes(fileStatus));
	}

	internal static string CollectConversionNotes(string folder)
	{
		StringBuilder text = new StringBuilder();
		string[] files = Directory.GetFiles(folder, "*.cs", SearchOption.AllDirectories);
		Array.Sort(files, StringComparer.OrdinalIgnoreCase);
		foreach (string file in files)
		{
			List<string> notes = ConversionNoteLines(File.ReadAllLines(file));
			if (notes.Count == 0)
				continue;
			text.AppendLine(file + ":");
			foreach (string note in notes)
				text.AppendLine("    " + note);
			text.AppendLine();
		}
		return text.Length > 0 ? text.ToString() : "The conversion wrote no notes, warnings, or tasks.";
	}

	/// <summary>
	/// A note, warning or task is a comment line of the converted code whose text begins with
	/// its marker word in capitals (NOTE, WARNING, TODO), possibly after the converter's name.
	/// </summary>
	internal static List<string> ConversionNoteLines(string[] lines)
	{
		List<string> notes = new List<string>();
		for (int i = 0; i < lines.Length; i++)
		{
			string line = lines[i].Trim();
			if (!line.StartsWith("//"))
				continue;
			string comment = line.Substring(2).Trim();
			string head = comment.Length > 60 ? comment.Substring(0, 60) : comment;
			int colon = head.IndexOf(':');
			if (colon < 0)
				continue;
			head = head.Substring(0, colon);
			if (head.Contains("NOTE") || head.Contains("WARNING") || head.Contains("TODO"))
				notes.Add("line " + (i + 1) + ": " + comment);
		}
		return notes;
	}

	private static string ConversionNotesSummary(string convertedFile)
	{
		int count = ConversionNoteLines(File.ReadAllLines(convertedFile)).Count;
		return count > 0 ? " (" + count + " notes, warnings, or tasks)" : "";
	}

	/// <summary>
	/// The update check has no update source here: it names the version and edition in use.
	/// </summary>
	internal static void ShowUpdateForm()
	{
		MessageBox.Show(Application.ProductName + " " + Application.ProductVersion + " (" + EnvironmentPublic.Edition + ")" + Environment.NewLine + Environment.NewLine + "No update source is set up for this copy.", "Check for Updates", MessageBoxButtons.OK, MessageBoxIcon.Information);
	}

	/// <summary>
	/// A read-only text window over the main window (the report, the notes).
	/// </summary>
	internal static void ShowText(string title, string text)
	{
		using (Form form = new Form())
		{
			form.Text = title;
			form.ClientSize = new Size(640, 400);
			form.StartPosition = FormStartPosition.CenterParent;
			form.ShowInTaskbar = false;
			TextBox box = new TextBox();
			box.Multiline = true;
			box.ReadOnly = true;
			box.ScrollBars = ScrollBars.Both;
			box.WordWrap = false;
			box.Font = new Font(FontFamily.GenericMonospace, 9f);
			box.Dock = DockStyle.Fill;
			box.Text = text.Replace("\r\n", "\n").Replace("\n", "\r\n");
			box.Name = "txtText";
			form.Controls.Add(box);
			form.Shown += delegate { box.Select(0, 0); };
			form.KeyPreview = true;
			form.KeyDown += delegate(object sender, KeyEventArgs e) { if (e.KeyCode == Keys.Escape) form.Close(); };
			form.ShowDialog(mainForm);
		}
	}
}
