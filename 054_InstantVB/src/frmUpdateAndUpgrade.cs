/*
 * Shows a modal dialog that tells the user where to get newer builds, choosing the caption and
 * link from the license type and the purchase time. The constructor fills the controls and then
 * blocks in ShowDialog until the form closes, so creating the form is the whole call. The link
 * handler opens whatever text the link label holds. The registration-code button is shown only
 * once the update period has run out, and it passes a changed code on to frmMain.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

class frmUpdateAndUpgrade : System.Windows.Forms.Form
{
    /// <summary>
    /// Kept so that a newly entered code can be compared with the one already in use.
    /// </summary>
    private string currentRegistrationCode = "";
    /// <summary>
    /// Required designer variable.
    /// </summary>
    private System.Windows.Forms.Button cmdClose;
    private System.Windows.Forms.LinkLabel linkUpdateOrUpgrade;
    private System.Windows.Forms.Label lblCaption;
    private System.Windows.Forms.Button cmdRegCode;
    private System.Windows.Forms.Label lblRegCode;
    private System.ComponentModel.Container components;

    internal frmUpdateAndUpgrade(System.Windows.Forms.Form owner, string productName, long purchaseTicks, string registrationCode, string updateUrl, string upgradeUrl)
        : base()
    {
        InitializeComponent();
        Text = productName + " Updates";
        currentRegistrationCode = registrationCode;
        // A license type of 0 gets the demo caption and hides the registration-code controls,
        // whatever the purchase time.
        if (Registration.LicenseType == 0)
        {
            lblCaption.Text = "Download the latest demo build of " + productName + " at:";
            linkUpdateOrUpgrade.Text = "http://www.vendor.example/Demo.htm";
            lblRegCode.Visible = false;
            cmdRegCode.Visible = false;
        }
        else
        {
            System.DateTime now = System.DateTime.Now;
            long nowTicks = now.Ticks;
            System.DateTime later = System.DateTime.Now;
            System.DateTime nextYear = later.AddYears(1);
            // This is the length of the year that starts now, in ticks, so a span that crosses 29
            // February counts 366 days rather than 365.
            long oneYearTicks = nextYear.Ticks - nowTicks;
            // A purchase time of zero is treated as a purchase made now, which always falls inside
            // the one-year window.
            if (purchaseTicks == 0L)
            {
                purchaseTicks = System.DateTime.Now.Ticks;
            }
            // Example: for a purchase made 400 days ago, nowTicks is past the purchase time plus a
            // 365-day year, so the expired caption and the upgrade link are shown.
            if (nowTicks < purchaseTicks + oneYearTicks)
            {
                lblCaption.Text = "Download the latest build of " + productName + " at:";
                linkUpdateOrUpgrade.Text = updateUrl;
                lblRegCode.Visible = false;
                cmdRegCode.Visible = false;
            }
            else
            {
                lblCaption.Text = "Your one year of updates and support has expired - order an additional year of updates and support for " + productName + " at:";
                linkUpdateOrUpgrade.Text = upgradeUrl;
                lblRegCode.Visible = true;
                cmdRegCode.Visible = true;
            }
        }
        ShowDialog(owner);
    }

    /// <summary>
    /// Clean up any resources being used.
    /// </summary>
    protected override void Dispose(bool disposing)
    {
        if (disposing && components != null)
        {
            components.Dispose();
        }
        base.Dispose(disposing);
    }

    /// <summary>
    /// Required method for Designer support - do not modify
    /// the contents of this method with the code editor.
    /// </summary>
    private void InitializeComponent()
    {
        cmdClose = new System.Windows.Forms.Button();
        linkUpdateOrUpgrade = new System.Windows.Forms.LinkLabel();
        lblCaption = new System.Windows.Forms.Label();
        cmdRegCode = new System.Windows.Forms.Button();
        lblRegCode = new System.Windows.Forms.Label();
        SuspendLayout();
        // 
        // cmdClose
        // 
        cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel;
        cmdClose.Location = new System.Drawing.Point(368, 78);
        cmdClose.Name = "cmdClose";
        cmdClose.Size = new System.Drawing.Size(81, 23);
        cmdClose.TabIndex = 4;
        cmdClose.Text = "Close";
        cmdClose.Click += new System.EventHandler(cmdClose_Click);
        // 
        // linkUpdateOrUpgrade
        // 
        linkUpdateOrUpgrade.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)0);
        linkUpdateOrUpgrade.Location = new System.Drawing.Point(8, 51);
        linkUpdateOrUpgrade.Name = "linkUpdateOrUpgrade";
        linkUpdateOrUpgrade.Size = new System.Drawing.Size(441, 16);
        linkUpdateOrUpgrade.TabIndex = 1;
        linkUpdateOrUpgrade.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(linkUpdateOrUpgrade_LinkClicked);
        // 
        // lblCaption
        // 
        lblCaption.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)0);
        lblCaption.Location = new System.Drawing.Point(8, 20);
        lblCaption.Name = "lblCaption";
        lblCaption.Size = new System.Drawing.Size(378, 29);
        lblCaption.TabIndex = 0;
        // 
        // cmdRegCode
        // 
        cmdRegCode.Location = new System.Drawing.Point(190, 78);
        cmdRegCode.Name = "cmdRegCode";
        cmdRegCode.Size = new System.Drawing.Size(26, 23);
        cmdRegCode.TabIndex = 3;
        cmdRegCode.Text = "...";
        cmdRegCode.Click += new System.EventHandler(cmdRegCode_Click);
        // 
        // lblRegCode
        // 
        lblRegCode.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)0);
        lblRegCode.Location = new System.Drawing.Point(8, 83);
        lblRegCode.Name = "lblRegCode";
        lblRegCode.Size = new System.Drawing.Size(182, 20);
        lblRegCode.TabIndex = 2;
        lblRegCode.Text = "Enter your new registration code:";
        // 
        // frmUpdateAndUpgrade
        // 
        AcceptButton = linkUpdateOrUpgrade;
        AutoScaleBaseSize = new System.Drawing.Size(5, 13);
        CancelButton = cmdClose;
        ClientSize = new System.Drawing.Size(458, 109);
        Controls.Add(lblRegCode);
        Controls.Add(cmdRegCode);
        Controls.Add(lblCaption);
        Controls.Add(linkUpdateOrUpgrade);
        Controls.Add(cmdClose);
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
        MaximizeBox = false;
        MinimizeBox = false;
        Name = "frmUpdateAndUpgrade";
        ShowInTaskbar = false;
        StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
        Text = "Updates";
        ResumeLayout(false);
    }

    private void cmdClose_Click(object sender, System.EventArgs e)
    {
        Close();
    }

    private void linkUpdateOrUpgrade_LinkClicked(object sender, System.Windows.Forms.LinkLabelLinkClickedEventArgs e)
    {
        linkUpdateOrUpgrade.LinkVisited = true;
        // On Unix the text is passed in quotes to xdg-open; on other platforms it goes straight to
        // Process.Start.
        if (Environment.OSVersion.Platform == PlatformID.Unix) System.Diagnostics.Process.Start("xdg-open", "\"" + linkUpdateOrUpgrade.Text + "\""); else System.Diagnostics.Process.Start(linkUpdateOrUpgrade.Text);
    }

    private void cmdRegCode_Click(object sender, System.EventArgs e)
    {
        frmRegistrationCode registrationForm = new frmRegistrationCode(out bool accepted, out string newRegistrationCode);
        if (!accepted)
        {
            return;
        }
        // Entering the code that is already in use again only shows a message and leaves this
        // dialog open.
        if (newRegistrationCode == currentRegistrationCode)
        {
            MessageBox.Show(this, "Enter the new registration code you received after ordering the upgrade.", Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Hand);
        }
        else
        {
            Close();
            frmMain.ApplyRegistrationCode(newRegistrationCode, true);
        }
    }
}
