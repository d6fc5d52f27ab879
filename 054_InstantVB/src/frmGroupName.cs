/*
 * Builds a small fixed dialog in the constructor and shows it modally there, so the caller reads
 * the outcome from the out parameters as soon as construction returns. There is no separate Show
 * step.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// Asks for the name of a conversion group, new or renamed. accepted is true only for OK with a
/// name that isn't blank.
/// </summary>
internal class frmGroupName : Form
{
	private TextBox txtGroupName;

	internal frmGroupName(Form owner, out bool accepted, string currentName, out string newName)
	{
		Label lblName = new Label();
		lblName.Text = "&Group name:";
		lblName.Location = new Point(8, 12);
		lblName.Size = new Size(80, 16);
		txtGroupName = new TextBox();
		txtGroupName.Name = "txtGroupName";
		txtGroupName.Text = currentName;
		txtGroupName.Location = new Point(90, 9);
		txtGroupName.Size = new Size(220, 20);
		Button cmdOK = new Button();
		cmdOK.Name = "cmdOK";
		cmdOK.Text = "OK";
		cmdOK.DialogResult = DialogResult.OK;
		cmdOK.Location = new Point(154, 40);
		Button cmdCancel = new Button();
		cmdCancel.Name = "cmdCancel";
		cmdCancel.Text = "Cancel";
		cmdCancel.DialogResult = DialogResult.Cancel;
		cmdCancel.Location = new Point(235, 40);
		Controls.AddRange(new Control[] { lblName, txtGroupName, cmdOK, cmdCancel });
		AcceptButton = cmdOK;
		CancelButton = cmdCancel;
		ActiveControl = txtGroupName;
		Text = currentName.Length == 0 ? "New Conversion Group" : "Rename Conversion Group";
		ClientSize = new Size(320, 72);
		FormBorderStyle = FormBorderStyle.FixedDialog;
		MaximizeBox = false;
		MinimizeBox = false;
		ShowInTaskbar = false;
		StartPosition = FormStartPosition.CenterParent;

		// Both outputs are set before the dialog runs, so Cancel or closing the window leaves an
		// empty name and false.
		newName = "";
		accepted = false;
		if (ShowDialog(owner) == DialogResult.OK)
		{
			// Trimmed first, so "  " counts as blank and a kept name carries no outer spaces.
			newName = txtGroupName.Text.Trim();
			accepted = newName.Length > 0;
		}
	}
}
