using System;
using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// Asks for a new registration code. accepted is true for OK with a code entered; whether the
/// code is valid is decided by the caller's registration check.
/// </summary>
internal class frmRegistrationCode : Form
{
	internal frmRegistrationCode(out bool accepted, out string registrationCode)
	{
		Label lblCode = new Label();
		lblCode.Text = "&Registration code:";
		lblCode.Location = new Point(8, 12);
		lblCode.Size = new Size(110, 16);
		TextBox txtCode = new TextBox();
		txtCode.Name = "txtCode";
		txtCode.Location = new Point(120, 9);
		txtCode.Size = new Size(240, 20);
		Button cmdOK = new Button();
		cmdOK.Text = "OK";
		cmdOK.DialogResult = DialogResult.OK;
		cmdOK.Location = new Point(204, 40);
		Button cmdCancel = new Button();
		cmdCancel.Text = "Cancel";
		cmdCancel.DialogResult = DialogResult.Cancel;
		cmdCancel.Location = new Point(285, 40);
		Controls.AddRange(new Control[] { lblCode, txtCode, cmdOK, cmdCancel });
		AcceptButton = cmdOK;
		CancelButton = cmdCancel;
		ActiveControl = txtCode;
		Text = "Enter Registration Code";
		ClientSize = new Size(370, 72);
		FormBorderStyle = FormBorderStyle.FixedDialog;
		MaximizeBox = false;
		MinimizeBox = false;
		ShowInTaskbar = false;
		StartPosition = FormStartPosition.CenterScreen;

		registrationCode = "";
		accepted = false;
		if (ShowDialog(Conversion.MainForm) == DialogResult.OK)
		{
			registrationCode = txtCode.Text.Trim();
			accepted = registrationCode.Length > 0;
		}
	}
}
