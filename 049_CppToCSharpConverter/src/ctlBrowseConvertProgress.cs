/*
 * Lays out two folder rows (label, box and Browse button), a tall button beside them, and a
 * progress bar with a status label below, all at fixed pixel positions. The tall button does not
 * convert anything itself. It raises ConvertClick with the current ConvertStatus. The owner
 * switches ConvertStatus between Convert and Cancel and feeds ShowProgress while a run lasts.
 */
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

/// <summary>
/// Source and target folders with their Browse buttons, the Convert (or Cancel) button and the
/// progress of a folder conversion.
/// </summary>
internal class ctlBrowseConvertProgress : UserControl
{
	/// <summary>
	/// Raised with the status held at the moment of the click, so a handler can tell a Convert
	/// click from a Cancel click; with no subscriber nothing is raised.
	/// </summary>
	internal event ConvertClickDelegate ConvertClick;

	private Label lblSource = new Label();
	private Label lblTarget = new Label();
	private TextBox txtSource = new TextBox();
	private TextBox txtTarget = new TextBox();
	private Button cmdBrowseSource = new Button();
	private Button cmdBrowseTarget = new Button();
	private Button cmdConvert = new Button();
	private ProgressBar progress = new ProgressBar();
	private Label lblProgress = new Label();
	/// <summary>
	/// FileSource makes the source Browse button pick a file instead of a folder;
	/// SetPropertiesAsMainMenu changes it.
	/// </summary>
	private SourceTypes sourceType = SourceTypes.FolderSource;
	private PublicClickTypes convertStatus;

	internal ctlBrowseConvertProgress()
	{
		Size = new Size(725, 107);
		lblSource.SetBounds(0, 6, 130, 20);
		txtSource.SetBounds(134, 3, 420, 20);
		cmdBrowseSource.SetBounds(560, 2, 75, 23);
		lblTarget.SetBounds(0, 34, 130, 20);
		txtTarget.SetBounds(134, 31, 420, 20);
		cmdBrowseTarget.SetBounds(560, 30, 75, 23);
		cmdConvert.SetBounds(642, 2, 80, 51);
		progress.SetBounds(0, 62, 722, 16);
		lblProgress.SetBounds(0, 82, 722, 20);
		txtSource.Name = "txtSource";
		txtTarget.Name = "txtTarget";
		cmdConvert.Name = "cmdConvert";
		lblProgress.Name = "lblProgress";
		// The boxes, progress bar and status label widen with the control, while the buttons stay
		// pinned to its right edge.
		txtSource.Anchor = txtTarget.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
		cmdBrowseSource.Anchor = cmdBrowseTarget.Anchor = cmdConvert.Anchor = AnchorStyles.Top | AnchorStyles.Right;
		progress.Anchor = lblProgress.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
		cmdBrowseSource.Text = "Browse...";
		cmdBrowseTarget.Text = "Browse...";
		lblSource.Text = "&Source folder:";
		lblTarget.Text = "&Target folder:";
		cmdBrowseSource.Click += delegate { BrowseFolder(txtSource, true); };
		cmdBrowseTarget.Click += delegate { BrowseFolder(txtTarget, false); };
		cmdConvert.Click += delegate { if (ConvertClick != null) ConvertClick(convertStatus); };
		Controls.AddRange(new Control[] { lblSource, txtSource, cmdBrowseSource, lblTarget, txtTarget, cmdBrowseTarget, cmdConvert, progress, lblProgress });
		// Goes through the property so the button text is set too, and the control starts out
		// showing Convert.
		ConvertStatus = PublicClickTypes.DisplayConvert;
	}

	/// <summary>
	/// DisplayConvert shows the Convert button, DisplayCancel the Cancel button of a running
	/// conversion.
	/// </summary>
	internal PublicClickTypes ConvertStatus
	{
		get { return convertStatus; }
		set
		{
			convertStatus = value;
			// Any value other than DisplayConvert shows Cancel.
			cmdConvert.Text = value == PublicClickTypes.DisplayConvert ? "Convert" : "Cancel";
		}
	}

	internal string SourceFolder
	{
		get { return txtSource.Text; }
		set { txtSource.Text = value; }
	}

	internal string TargetFolder
	{
		get { return txtTarget.Text; }
		set { txtTarget.Text = value; }
	}

	internal string MainBrowseLabel
	{
		set { lblSource.Text = value; }
	}

	internal void SetPropertiesAsMainMenu(SourceTypes type, string sourceLabel, string targetLabel)
	{
		sourceType = type;
		lblSource.Text = sourceLabel;
		lblTarget.Text = targetLabel;
	}

	/// <summary>
	/// Shows how many of the files are converted and the file at hand (or a closing status).
	/// </summary>
	internal void ShowProgress(int done, int total, string text)
	{
		// A total of zero would leave no valid range, so the maximum is at least 1. The value is
		// capped at the maximum because a ProgressBar rejects a value above it: done 7 of total 5
		// shows 5 of 5.
		progress.Maximum = Math.Max(total, 1);
		progress.Value = Math.Min(done, progress.Maximum);
		lblProgress.Text = text;
		// Repaints the label now instead of waiting for the next paint message, so each new text
		// shows while the caller keeps working.
		lblProgress.Refresh();
	}

	/// <summary>
	/// Copies the selected text of the focused folder box, or else the target folder.
	/// </summary>
	internal void CopyCodeAfterConvert()
	{
		// ActiveControl is the focused child, so a selection is copied only when one of the folder
		// boxes has the focus.
		TextBox box = ActiveControl as TextBox;
		string text = box != null && box.SelectionLength > 0 ? box.SelectedText : TargetFolder;
		// Clipboard.SetText rejects an empty string, so nothing is copied when there is no text.
		if (text.Length > 0)
			Clipboard.SetText(text);
	}

	private void BrowseFolder(TextBox box, bool isSource)
	{
		// Only the source box picks a file, and only in FileSource mode; the target always gets a
		// folder.
		if (isSource && sourceType == SourceTypes.FileSource)
		{
			using (OpenFileDialog dialog = new OpenFileDialog())
			{
				if (dialog.ShowDialog(this) == DialogResult.OK)
					box.Text = dialog.FileName;
			}
			return;
		}
		using (FolderBrowserDialog dialog = new FolderBrowserDialog())
		{
			// The dialog starts in the folder already typed, when that folder exists.
			if (Directory.Exists(box.Text))
				dialog.SelectedPath = box.Text;
			// A new folder may be made only when picking the target.
			dialog.ShowNewFolderButton = !isSource;
			if (dialog.ShowDialog(this) == DialogResult.OK)
				box.Text = dialog.SelectedPath;
		}
	}
}
