/*
 * Shows a fixed-size dialog with a caller-supplied message, an order prompt, a website link and a
 * Close button. Escape or Close dismisses it, and clicking the link opens the site without closing
 * the dialog.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

internal class DemoNagForm : Form
{
	private Button closeButton;
	private LinkLabel websiteLink;
	private Label orderLabel;
	private Label messageLabel;
	private Container components;

	/// <summary>
	/// Constructing the form shows it modally and blocks until it closes. It is owned by
	/// Conversion.MainForm when that is not null.
	/// </summary>
	internal DemoNagForm(string message)
	{
		this.InitializeComponent();
		this.messageLabel.Text = message;
		if (Conversion.MainForm != null)
		{
			this.ShowDialog(Conversion.MainForm);
			return;
		}
		this.ShowDialog();
	}

	protected override void Dispose(bool disposing)
	{
		if (disposing && components != null)
		{
			components.Dispose();
		}
		base.Dispose(disposing);
	}

	private void InitializeComponent()
	{
		this.messageLabel = new Label();
		this.closeButton = new Button();
		this.websiteLink = new LinkLabel();
		this.orderLabel = new Label();
		this.SuspendLayout();
		this.messageLabel.Font = new Font("Microsoft Sans Serif", 8.25f, FontStyle.Regular, GraphicsUnit.Point, 0);
		this.messageLabel.Location = new Point(8, 8);
		this.messageLabel.Name = "lblMessage";
		this.messageLabel.Size = new Size(408, 28);
		this.messageLabel.TabIndex = 6;
		this.messageLabel.Text = "This is the Demo Edition of Instant VB...";
		this.closeButton.DialogResult = DialogResult.Cancel;
		this.closeButton.Location = new Point(324, 64);
		this.closeButton.Name = "cmdClose";
		this.closeButton.Size = new Size(92, 23);
		this.closeButton.TabIndex = 8;
		this.closeButton.Text = "Close";
		this.closeButton.Click += new EventHandler(this.CloseButton_Click);
		this.websiteLink.Font = new Font("Microsoft Sans Serif", 8.25f, FontStyle.Regular, GraphicsUnit.Point, 0);
		this.websiteLink.Location = new Point(8, 60);
		this.websiteLink.Name = "linkWebsite";
		this.websiteLink.Size = new Size(236, 16);
		this.websiteLink.TabIndex = 10;
		this.websiteLink.TabStop = true;
		this.websiteLink.Text = "www.converter-vendor.example";
		this.websiteLink.LinkClicked += new LinkLabelLinkClickedEventHandler(this.WebsiteLink_LinkClicked);
		this.orderLabel.Font = new Font("Microsoft Sans Serif", 8.25f, FontStyle.Regular, GraphicsUnit.Point, 0);
		this.orderLabel.Location = new Point(8, 40);
		this.orderLabel.Name = "label2";
		this.orderLabel.Size = new Size(408, 16);
		this.orderLabel.TabIndex = 11;
		this.orderLabel.Text = "To order the Standard Edition of Instant VB, visit our website:";
		this.AcceptButton = this.websiteLink;
		this.AutoScaleBaseSize = new Size(5, 13);
		this.CancelButton = this.closeButton;
		this.ClientSize = new Size(424, 94);
		this.Controls.Add(this.orderLabel);
		this.Controls.Add(this.websiteLink);
		this.Controls.Add(this.closeButton);
		this.Controls.Add(this.messageLabel);
		this.FormBorderStyle = FormBorderStyle.FixedDialog;
		this.MaximizeBox = false;
		this.MinimizeBox = false;
		this.Name = "frmDemoNag";
		this.ShowInTaskbar = false;
		this.StartPosition = FormStartPosition.CenterScreen;
		this.Text = "Instant VB Demo Edition";
		this.ResumeLayout(false);
	}

	private void CloseButton_Click(object sender, EventArgs e)
	{
		this.Close();
	}

	private void WebsiteLink_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
	{
		this.websiteLink.LinkVisited = true;
		// On Unix the address goes to xdg-open. Elsewhere it is passed straight to Process.Start,
		// leaving the system to pick the handler.
		if (Environment.OSVersion.Platform == PlatformID.Unix) System.Diagnostics.Process.Start("xdg-open", "www.converter-vendor.example"); else System.Diagnostics.Process.Start("www.converter-vendor.example");
	}
}
