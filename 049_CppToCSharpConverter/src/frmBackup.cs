/*
 * Shows the settings backup file in a read-only box and lets the user rewrite it from the current
 * settings or restore the settings from it. The constructor builds the controls, fills the box,
 * then blocks in ShowDialog over the main form. Only after the dialog closes does it copy restored
 * into closeForm and dispose the form, so the caller has the answer when the constructor returns.
 */
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

/// <summary>
/// The settings backup file: shows it, writes the current settings into it, or restores the
/// settings from it. closeForm is true when the settings were restored.
/// </summary>
internal class frmBackup : Form
{
	private TextBox txtBackup = new TextBox();
	private Label lblFile = new Label();
	private bool restored;

	internal frmBackup(out bool closeForm)
	{
		Text = "Settings Backup File";
		ClientSize = new Size(560, 360);
		StartPosition = FormStartPosition.CenterParent;
		ShowInTaskbar = false;
		MinimizeBox = false;

		lblFile.SetBounds(8, 8, 544, 20);
		lblFile.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
		txtBackup.SetBounds(8, 30, 544, 286);
		txtBackup.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
		txtBackup.Multiline = true;
		txtBackup.ReadOnly = true;
		txtBackup.ScrollBars = ScrollBars.Both;
		txtBackup.WordWrap = false;
		txtBackup.Name = "txtBackup";

		Button cmdSave = new Button();
		cmdSave.Text = "&Back Up Now";
		cmdSave.Name = "cmdSave";
		cmdSave.SetBounds(8, 326, 110, 24);
		cmdSave.Click += delegate { DorbevoSettings.SaveBackupFile(); ShowBackup(); };
		Button cmdRestore = new Button();
		cmdRestore.Text = "&Restore";
		cmdRestore.Name = "cmdRestore";
		cmdRestore.SetBounds(124, 326, 110, 24);
		cmdRestore.Click += delegate { Restore(); };
		Button cmdClose = new Button();
		cmdClose.Text = "Close";
		// Setting a DialogResult on the button closes the modal dialog without a click handler,
		// and CancelButton lets Escape do the same.
		cmdClose.DialogResult = DialogResult.Cancel;
		cmdClose.SetBounds(472, 326, 80, 24);
		cmdSave.Anchor = cmdRestore.Anchor = AnchorStyles.Bottom | AnchorStyles.Left;
		cmdClose.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
		CancelButton = cmdClose;
		Controls.AddRange(new Control[] { lblFile, txtBackup, cmdSave, cmdRestore, cmdClose });

		ShowBackup();
		ShowDialog(EnvironmentPublic.MainForm);
		closeForm = restored;
		Dispose();
	}

	private void ShowBackup()
	{
		lblFile.Text = DorbevoSettings.BackupFile;
		// Bare \n line ends become \r\n because a multiline TextBox breaks lines only on \r\n.
		txtBackup.Text = File.Exists(DorbevoSettings.BackupFile) ? File.ReadAllText(DorbevoSettings.BackupFile).Replace("\n", "\r\n") : "(There is no backup file yet: 'Back Up Now' writes one.)";
	}

	private void Restore()
	{
		if (!File.Exists(DorbevoSettings.BackupFile))
		{
			MessageBox.Show("There is no backup file to restore.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			return;
		}
		DorbevoSettings.RestoreFromBackupFile();
		// Set before Close so the constructor, resuming after ShowDialog, reports the restore
		// through closeForm.
		restored = true;
		Close();
	}
}
