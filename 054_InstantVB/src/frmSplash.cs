/*
 * Serves as both the About box and the startup splash screen, chosen by iModal. The constructor
 * shows the major.minor version and the edition text, and shows the registration number only for a
 * non-demo edition with ModeSet false. In modal mode the form blocks as a dialog with its links
 * and OK button. Otherwise it shows itself topmost without controls and returns at once so the
 * caller can keep loading. It also sets frmMain.ms_LogName to blanks.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

class frmSplash : Form
{
    private Label label1;
    private Label label2;
    private Button cmdOK;
    private PictureBox pictureBox1;
    private Label lblVersion;
    private LinkLabel linkEUA;
    private LinkLabel linkHomePage;
    private Label lblUser;
    private Label lblRegistrationNumberLabel;
    private Label lblRegistrationNumber;
    private Container components = null;

	internal frmSplash(Form iMDIParentForm, bool iModal, string iRegNum)
		{
		InitializeComponent();

		string sVersion = Application.ProductVersion;
        int i = sVersion.IndexOf(".");
        i = sVersion.IndexOf(".", i + 1); // major & minor version numbers (no build and revision)
        sVersion = sVersion.Substring(0, i);
		string sBuildDate = "September-09-08";

		lblVersion.Text = "Instant VB  Version " + sVersion + "       " + "Build Date: " + sBuildDate;
        // The registration number is hidden in Demo mode and whenever ModeSet is true.
        if (Conversion.Mode == Conversion.eMode.Demo || Conversion.ModeSet)
        {
            lblRegistrationNumberLabel.Visible = false;
            lblRegistrationNumber.Visible = false;
        }
        else
            lblRegistrationNumber.Text = iRegNum;

        if (Conversion.Mode == Conversion.eMode.Demo)
            lblUser.Text = "This is the Demo Edition of Instant VB";
        else if (Conversion.Mode == Conversion.eMode.Standard)
        {
            // In Standard mode, ModeSet marks an evaluation copy.
            if (Conversion.ModeSet)
                lblUser.Text = "This is an Evaluation Edition of Instant VB";
            else
                lblUser.Text = "This is the Standard Edition of Instant VB";
        }

		if (iModal)
        {
            this.Text = "About Instant VB";
            TopMost = false;
            cmdOK.Visible = true;
			ShowDialog(iMDIParentForm);
		}
		else
		{
			this.Text = "Loading Instant VB...";
			TopMost = true;
			linkEUA.Visible = false;
			linkHomePage.Visible = false;
			cmdOK.Visible = false;
            ControlBox = false;
            // Shrinks the form by the height of the hidden OK button.
            this.Height -= cmdOK.Height;
            Show();
			// Forces an immediate paint, because the constructor returns straight to the caller's
			// startup work.
			this.Refresh();

			string sNewLogName = "";
			// An empty string padded to COMBO_LENGTH_DEFAULT spaces.
			frmMain.ms_LogName = sNewLogName.PadLeft(settings.COMBO_LENGTH_DEFAULT, ' ');
		}
	}

    protected override void Dispose(bool disposing)
    {
        if (disposing && components != null)
            components.Dispose();
        base.Dispose(disposing);
    }

    private void InitializeComponent()
    {
        ComponentResourceManager resources = new ComponentResourceManager(typeof(frmSplash));
        this.label1 = new Label();
        this.label2 = new Label();
        this.cmdOK = new Button();
        this.pictureBox1 = new PictureBox();
        this.lblVersion = new Label();
        this.linkHomePage = new LinkLabel();
        this.linkEUA = new LinkLabel();
        this.lblRegistrationNumberLabel = new Label();
        this.lblRegistrationNumber = new Label();
        this.lblUser = new Label();
        ((ISupportInitialize)(this.pictureBox1)).BeginInit();
        this.SuspendLayout();
        // 
        // label1
        // 
        this.label1.Location = new Point(8, 140);
        this.label1.Name = "label1";
        this.label1.Size = new Size(476, 44);
        this.label1.TabIndex = 0;
        this.label1.Text = resources.GetString("label1.Text");
        // 
        // label2
        // 
        this.label2.Location = new Point(8, 212);
        this.label2.Name = "label2";
        this.label2.Size = new Size(388, 20);
        this.label2.TabIndex = 1;
        this.label2.Text = "Copyright 2003 - 2008 Contoso Ltd. All rights reserved.";
        // 
        // cmdOK
        // 
        this.cmdOK.DialogResult = DialogResult.Cancel;
        this.cmdOK.Location = new Point(394, 231);
        this.cmdOK.Name = "cmdOK";
        this.cmdOK.Size = new Size(88, 23);
        this.cmdOK.TabIndex = 2;
        this.cmdOK.Text = "OK";
        this.cmdOK.Click += new EventHandler(this.cmdOK_Click);
        // 
        // pictureBox1
        // 
        this.pictureBox1.BorderStyle = BorderStyle.FixedSingle;
        this.pictureBox1.Image = ((Image)(resources.GetObject("pictureBox1.Image")));
        this.pictureBox1.Location = new Point(8, 8);
        this.pictureBox1.Name = "pictureBox1";
        this.pictureBox1.Size = new Size(474, 98);
        this.pictureBox1.SizeMode = PictureBoxSizeMode.AutoSize;
        this.pictureBox1.TabIndex = 3;
        this.pictureBox1.TabStop = false;
        // 
        // lblVersion
        // 
        this.lblVersion.Location = new Point(8, 116);
        this.lblVersion.Name = "lblVersion";
        this.lblVersion.Size = new Size(472, 16);
        this.lblVersion.TabIndex = 4;
        // 
        // linkHomePage
        // 
        this.linkHomePage.Location = new Point(8, 236);
        this.linkHomePage.Name = "linkHomePage";
        this.linkHomePage.Size = new Size(184, 16);
        this.linkHomePage.TabIndex = 5;
        this.linkHomePage.TabStop = true;
        this.linkHomePage.Text = "www.contoso.example";
        this.linkHomePage.LinkClicked += new LinkLabelLinkClickedEventHandler(this.linkHomePage_LinkClicked);
        // 
        // linkEUA
        // 
        this.linkEUA.Location = new Point(228, 236);
        this.linkEUA.Name = "linkEUA";
        this.linkEUA.Size = new Size(156, 16);
        this.linkEUA.TabIndex = 6;
        this.linkEUA.TabStop = true;
        this.linkEUA.Text = "Review license agreement";
        this.linkEUA.LinkClicked += new LinkLabelLinkClickedEventHandler(this.linkEUA_LinkClicked);
        // 
        // lblRegistrationNumberLabel
        // 
        this.lblRegistrationNumberLabel.Location = new Point(272, 188);
        this.lblRegistrationNumberLabel.Name = "lblRegistrationNumberLabel";
        this.lblRegistrationNumberLabel.Size = new Size(76, 20);
        this.lblRegistrationNumberLabel.TabIndex = 7;
        this.lblRegistrationNumberLabel.Text = "Registration #";
        // 
        // lblRegistrationNumber
        // 
        this.lblRegistrationNumber.BorderStyle = BorderStyle.Fixed3D;
        this.lblRegistrationNumber.Location = new Point(352, 184);
        this.lblRegistrationNumber.Name = "lblRegistrationNumber";
        this.lblRegistrationNumber.Size = new Size(130, 20);
        this.lblRegistrationNumber.TabIndex = 8;
        this.lblRegistrationNumber.TextAlign = ContentAlignment.MiddleCenter;
        // 
        // lblUser
        // 
        this.lblUser.Location = new Point(8, 188);
        this.lblUser.Name = "lblUser";
        this.lblUser.Size = new Size(260, 20);
        this.lblUser.TabIndex = 9;
        // 
        // frmSplash
        // 
        this.AcceptButton = this.cmdOK;
        this.AutoScaleBaseSize = new Size(5, 13);
        this.BackColor = SystemColors.Control;
        this.CancelButton = this.cmdOK;
        this.ClientSize = new Size(490, 260);
        this.Controls.Add(this.lblUser);
        this.Controls.Add(this.lblRegistrationNumber);
        this.Controls.Add(this.lblRegistrationNumberLabel);
        this.Controls.Add(this.linkEUA);
        this.Controls.Add(this.linkHomePage);
        this.Controls.Add(this.lblVersion);
        this.Controls.Add(this.pictureBox1);
        this.Controls.Add(this.cmdOK);
        this.Controls.Add(this.label2);
        this.Controls.Add(this.label1);
        this.FormBorderStyle = FormBorderStyle.FixedDialog;
        this.MaximizeBox = false;
        this.MinimizeBox = false;
        this.Name = "frmSplash";
        this.ShowInTaskbar = false;
        this.StartPosition = FormStartPosition.CenterScreen;
        this.Text = "Instant VB";
        ((ISupportInitialize)(this.pictureBox1)).EndInit();
        this.ResumeLayout(false);
        this.PerformLayout();
    }

    private void cmdOK_Click(object eventSender, EventArgs eventArgs)  
    {
        Close();
    }

    private void linkHomePage_LinkClicked(object eventSender, LinkLabelLinkClickedEventArgs eventArgs) 
	{
		linkHomePage.LinkVisited = true;		
		// On Unix the address is opened through xdg-open. Elsewhere Process.Start hands the
		// address to the shell.
		if (Environment.OSVersion.Platform == PlatformID.Unix) Process.Start("xdg-open", "www.contoso.example"); else Process.Start("www.contoso.example");
	}

	private void linkEUA_LinkClicked(object eventSender, LinkLabelLinkClickedEventArgs eventArgs) 
	{
		linkEUA.LinkVisited = true;
		// The frmEUA constructor shows itself modally, so no reference to it needs to be kept.
		new frmEUA(this);
	}
}
