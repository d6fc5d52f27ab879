/*
 * Collects marker lines from a list of text files and shows them in a modal list dialog, with an
 * option to save them as a text report. The constructor does all the work: it reads each file,
 * splits it into lines, and adds a row for every line holding one of three marker phrases, then
 * either shows the dialog or, if nothing matched, a message box. The save handler reads those rows
 * back from the list view. The file also declares string delegates, a two-value enum and a holder
 * of static string-to-int dictionaries.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.IO;
using System.Text;
using Microsoft.Win32;

/// <summary>
/// Summary description for frmNotesAndWarnings.
/// </summary>
internal class frmNotesAndWarnings : System.Windows.Forms.Form
{
	private System.Windows.Forms.ColumnHeader hdrFile;
	private System.Windows.Forms.ColumnHeader hdrLine;
	private System.Windows.Forms.ColumnHeader hdrComment;
	private System.Windows.Forms.ListView lsvMessages;
	private System.Windows.Forms.Button cmdClose;
	private System.Windows.Forms.Button cmdOutputToFile;
	/// <summary>
	/// Required designer variable.
	/// </summary>
	private System.ComponentModel.Container components = null;

	internal frmNotesAndWarnings(Form ownerForm, List<string> files)
	{
		//
		// Required for Windows Form Designer support
		//
		InitializeComponent();

		//
		// Parse the files and display the results
		//
		System.IO.FileStream file_to_parse = null;
		System.IO.StreamReader str_reader = null;
		for (int i = 0; i < files.Count; i++)
		{
			// Each file is read whole with the system default encoding, and the reader is closed
			// before scanning, so the file is not held open while its lines are checked.
			file_to_parse = new FileStream(files[i], System.IO.FileMode.Open, System.IO.FileAccess.Read);
			str_reader = new StreamReader(file_to_parse, Encoding.Default);
			string file_contents = str_reader.ReadToEnd();
			str_reader.Close();
			string[] lines = strings_CS.Split(file_contents);
			for (int j = 0; j < lines.Length; j++)
			{
				// A line matches if any of the three phrases appears anywhere in it, not only at
				// its start, and a line holding several phrases still yields just one row.
				if (lines[j].IndexOf("INSTANT VB WARNING: ") >= 0 || lines[j].IndexOf("INSTANT VB NOTE: ") >= 0 || lines[j].IndexOf("TODO: INSTANT VB TODO TASK: ") >= 0)
				{
					ListViewItem item = new ListViewItem(files[i]);
					// Line numbers are one-based, so the line at index 0 is shown as 1.
					item.SubItems.Add((j + 1).ToString());
					item.SubItems.Add(lines[j].TrimEnd('\r').Trim());
					this.lsvMessages.Items.Add(item);
				}
			}

		}

		//
		// Show the dialog only if the results pane is not empty
		//
		if (this.lsvMessages.Items.Count > 0)
		{
			// ShowDialog blocks, so constructing this form does not return until the user closes
			// the dialog.
			this.ShowDialog(ownerForm);
		}
		else
		{
			MessageBox.Show(ownerForm, "There are no remaining notes, warnings, or todo tasks for this item.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
		}
	}

	/// <summary>
	/// Clean up any resources being used.
	/// </summary>
	protected override void Dispose(bool disposing)
	{
		if (disposing)
		{
			if (components != null)
			{
				components.Dispose();
			}
		}
		base.Dispose(disposing);
	}

	#region Windows Form Designer generated code
	/// <summary>
	/// Required method for Designer support - do not modify
	/// the contents of this method with the code editor.
	/// </summary>
	private void InitializeComponent()
	{
		this.lsvMessages = new System.Windows.Forms.ListView();
		this.hdrFile = new System.Windows.Forms.ColumnHeader();
		this.hdrLine = new System.Windows.Forms.ColumnHeader();
		this.hdrComment = new System.Windows.Forms.ColumnHeader();
		this.cmdClose = new System.Windows.Forms.Button();
		this.cmdOutputToFile = new System.Windows.Forms.Button();
		this.SuspendLayout();
		this.lsvMessages.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
		this.lsvMessages.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
																						this.hdrFile,
																						this.hdrLine,
																						this.hdrComment});
		this.lsvMessages.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
		this.lsvMessages.Location = new System.Drawing.Point(8, 8);
		this.lsvMessages.MultiSelect = false;
		this.lsvMessages.Name = "lsvMessages";
		this.lsvMessages.Size = new System.Drawing.Size(680, 328);
		this.lsvMessages.Sorting = System.Windows.Forms.SortOrder.Ascending;
		this.lsvMessages.TabIndex = 0;
		this.lsvMessages.UseCompatibleStateImageBehavior = false;
		this.lsvMessages.View = System.Windows.Forms.View.Details;
		//
		// hdrFile
		//
		this.hdrFile.Text = "File";
		this.hdrFile.Width = 350;
		//
		// hdrLine
		//
		this.hdrLine.Text = "Line Number";
		this.hdrLine.Width = 80;
		//
		// hdrComment
		//
		this.hdrComment.Text = "Comment";
		this.hdrComment.Width = 350;
		//
		// cmdClose
		//
		this.cmdClose.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
		this.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel;
		this.cmdClose.Location = new System.Drawing.Point(604, 344);
		this.cmdClose.Name = "cmdClose";
		this.cmdClose.Size = new System.Drawing.Size(84, 23);
		this.cmdClose.TabIndex = 2;
		this.cmdClose.Text = "Close";
		this.cmdClose.Click += new System.EventHandler(this.cmdClose_Click);
		//
		// cmdOutputToFile
		//
		this.cmdOutputToFile.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
		this.cmdOutputToFile.Location = new System.Drawing.Point(512, 344);
		this.cmdOutputToFile.Name = "cmdOutputToFile";
		this.cmdOutputToFile.Size = new System.Drawing.Size(84, 23);
		this.cmdOutputToFile.TabIndex = 1;
		this.cmdOutputToFile.Text = "&Output to File";
		this.cmdOutputToFile.Click += new System.EventHandler(this.cmdOutputToFile_Click);
		//
		// frmNotesAndWarnings
		//
		this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
		this.CancelButton = this.cmdClose;
		this.ClientSize = new System.Drawing.Size(696, 374);
		this.Controls.Add(this.cmdOutputToFile);
		this.Controls.Add(this.cmdClose);
		this.Controls.Add(this.lsvMessages);
		this.MinimizeBox = false;
		this.Name = "frmNotesAndWarnings";
		this.ShowInTaskbar = false;
		this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
		this.Text = "Notes, Warnings, & ToDo Tasks";
		this.ResumeLayout(false);
	}
	#endregion

	private void cmdClose_Click(object sender, System.EventArgs e)
	{
		this.Close();
	}

	/// <summary>
	/// This method saves the contents of the log window to a file.
	/// </summary>
	private void cmdOutputToFile_Click(object sender, System.EventArgs e)
	{
		SaveFileDialog saveFileDialog = new SaveFileDialog();

		saveFileDialog.DefaultExt = ".txt";
		saveFileDialog.Title = "Save Conversion Messages";
		saveFileDialog.Filter = "Log Files (*.txt)|*.txt|All Files (*.*)|*.*";
		saveFileDialog.RestoreDirectory = true;
		saveFileDialog.AddExtension = true;
		saveFileDialog.OverwritePrompt = true;

		if (saveFileDialog.ShowDialog(this) == DialogResult.OK)
		{
			string fileName = saveFileDialog.FileName;
			string fileNameContents = "";
			string file = hdrFile.Text;
			string line = hdrLine.Text;
			string comment = hdrComment.Text;
			foreach (ListViewItem item in this.lsvMessages.Items)
			{
				// Each row becomes a four-line block labelled with the column header texts, such
				// as "File: a.cs", "Line Number: 12" and "Comment: ...", followed by a dashed
				// separator.
				fileNameContents += file + ": " + item.SubItems[0].Text + strings_CS.NewLine +
				line + ": " + item.SubItems[1].Text + strings_CS.NewLine +
				comment + ": " + item.SubItems[2].Text + strings_CS.NewLine +
				"--------------------------------------------------------------------------------------" + strings_CS.NewLine;
			}

			// FileMode.Create replaces any existing file, and the dialog's overwrite prompt has
			// already asked the user about that.
			FileStream file_to_write = new FileStream(fileName, System.IO.FileMode.Create, System.IO.FileAccess.Write);
			StreamWriter str_writer = new StreamWriter(file_to_write, Encoding.Default);
			str_writer.Write(fileNameContents);
			str_writer.Close();
		}
	}
} //endClass

internal delegate string MangledTermFunction(string str);

internal delegate bool StringContainsFunction(string str, string found);

internal delegate bool StringEndingWithFunction(string str, string found);

internal enum FindCaseComparisons
{
	Forward,
	Reverse
}

internal class LookupTables
{
	/// <summary>
	/// These static tables have no initializer here, so they stay null until something assigns
	/// them.
	/// </summary>
	internal static Dictionary<string, int> Table1;
	internal static Dictionary<string, int> Table2;
	internal static Dictionary<string, int> Table3;
	internal static Dictionary<string, int> Table4;
	internal static Dictionary<string, int> Table5;
	internal static Dictionary<string, int> Table6;
	internal static Dictionary<string, int> Table7;
	internal static Dictionary<string, int> Table8;
	internal static Dictionary<string, int> Table9;
	internal static Dictionary<string, int> Table10;
}
