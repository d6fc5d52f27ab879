/*
 * Shows the license agreement as a modal dialog from inside either constructor. The constructor
 * that takes a parent form shows a read-only view with only a Close button. The constructor that
 * takes a ref bool shows the accept choices and writes the user's choice back once the dialog
 * closes. SetupForm shows only the panel for the current edition.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;


class frmEUA : Form
{
	/// <summary>
	/// Stays false unless OK is clicked while the accept option is checked. Closing any other way
	/// reports not accepted.
	/// </summary>
	bool m_bAccept;

    private RadioButton optAccept;
    private RadioButton optNotAccept;
    private Button cmdOK;
    private Button cmdCancel;
    private Panel panelEULA;
    private PictureBox picStandard;
    private Panel panelDemoEULA;
    private PictureBox picDemo;
    private Container components = null;

	internal frmEUA(Form iMDIParentForm)
	{
		InitializeComponent();

        SetupForm();

		// Prevent interaction with the accept options:
		optAccept.Visible = false;
		optNotAccept.Visible = false;
		cmdOK.Visible = false;

        cmdCancel.Text = "Close";

        if (Conversion.Mode == Conversion.eMode.Demo)
        {
            // Stretches the visible panel down into the space left by the hidden accept controls.
            panelDemoEULA.Height = this.Height - 80;
        }
        else
        {
            panelEULA.Height = this.Height - 80;
        }

		ShowDialog(iMDIParentForm);
	}

	internal frmEUA(ref bool iAccept)
	{
		InitializeComponent();

        SetupForm();

		optAccept.Visible = true;
		optNotAccept.Visible = true;
		
		cmdOK.Visible = true;
		cmdCancel.Visible = true;
		
		ShowDialog();

		// ShowDialog blocks until the form closes, so this reads the final choice.
		iAccept = m_bAccept;
	}

    private void SetupForm()
    {
        if (Conversion.Mode == Conversion.eMode.Demo)
        {
            this.Text += " (Demo Edition)";
            panelEULA.Visible = false;
        }
        else
        {
            this.Text += " (Standard Edition)";
            panelDemoEULA.Visible = false;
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
        ComponentResourceManager resources = new ComponentResourceManager(typeof(frmEUA));
        this.optAccept = new RadioButton();
        this.optNotAccept = new RadioButton();
        this.cmdOK = new Button();
        this.cmdCancel = new Button();
        this.panelEULA = new Panel();
        this.picStandard = new PictureBox();
        this.panelDemoEULA = new Panel();
        this.picDemo = new PictureBox();
        this.panelEULA.SuspendLayout();
        ((ISupportInitialize)(this.picStandard)).BeginInit();
        this.panelDemoEULA.SuspendLayout();
        ((ISupportInitialize)(this.picDemo)).BeginInit();
        this.SuspendLayout();
        // 
        // optAccept
        // 
        this.optAccept.Location = new Point(12, 448);
        this.optAccept.Name = "optAccept";
        this.optAccept.Size = new Size(312, 24);
        this.optAccept.TabIndex = 1;
        this.optAccept.Text = "I &agree to the terms of the license agreement";
        // 
        // optNotAccept
        // 
        this.optNotAccept.Checked = true;
        this.optNotAccept.Location = new Point(12, 476);
        this.optNotAccept.Name = "optNotAccept";
        this.optNotAccept.Size = new Size(320, 24);
        this.optNotAccept.TabIndex = 2;
        this.optNotAccept.TabStop = true;
        this.optNotAccept.Text = "I DO NOT accept the terms of the license agreement";
        // 
        // cmdOK
        // 
        this.cmdOK.Location = new Point(384, 472);
        this.cmdOK.Name = "cmdOK";
        this.cmdOK.Size = new Size(75, 23);
        this.cmdOK.TabIndex = 5;
        this.cmdOK.Text = "OK";
        this.cmdOK.Click += new EventHandler(this.cmdOK_Click);
        // 
        // cmdCancel
        // 
        this.cmdCancel.DialogResult = DialogResult.Cancel;
        this.cmdCancel.Location = new Point(464, 472);
        this.cmdCancel.Name = "cmdCancel";
        this.cmdCancel.Size = new Size(75, 23);
        this.cmdCancel.TabIndex = 6;
        this.cmdCancel.Text = "Cancel";
        this.cmdCancel.Click += new EventHandler(this.cmdCancel_Click);
        // 
        // panelEULA
        // 
        this.panelEULA.AutoScroll = true;
        this.panelEULA.BorderStyle = BorderStyle.FixedSingle;
        this.panelEULA.Controls.Add(this.picStandard);
        this.panelEULA.Location = new Point(8, 8);
        this.panelEULA.Name = "panStandard";
        this.panelEULA.Size = new Size(532, 432);
        this.panelEULA.TabIndex = 8;
        // 
        // picStandard
        // 
        this.picStandard.Dock = DockStyle.Top;
        this.picStandard.Image = ((Image)(resources.GetObject("picStandard.Image")));
        this.picStandard.Location = new Point(0, 0);
        this.picStandard.Name = "picStandard";
        this.picStandard.Size = new Size(513, 571);
        this.picStandard.SizeMode = PictureBoxSizeMode.AutoSize;
        this.picStandard.TabIndex = 9;
        this.picStandard.TabStop = false;
        // 
        // panelDemoEULA
        // 
        this.panelDemoEULA.AutoScroll = true;
        this.panelDemoEULA.BorderStyle = BorderStyle.FixedSingle;
        this.panelDemoEULA.Controls.Add(this.picDemo);
        this.panelDemoEULA.Location = new Point(8, 8);
        this.panelDemoEULA.Name = "panDemo";
        this.panelDemoEULA.Size = new Size(532, 432);
        this.panelDemoEULA.TabIndex = 9;
        // 
        // picDemo
        // 
        this.picDemo.Dock = DockStyle.Top;
        this.picDemo.Image = ((Image)(resources.GetObject("picDemo.Image")));
        this.picDemo.Location = new Point(0, 0);
        this.picDemo.Name = "picDemo";
        this.picDemo.Size = new Size(513, 614);
        this.picDemo.SizeMode = PictureBoxSizeMode.AutoSize;
        this.picDemo.TabIndex = 9;
        this.picDemo.TabStop = false;
        // 
        // frmEUA
        // 
        this.AcceptButton = this.cmdOK;
        this.AutoScaleBaseSize = new Size(5, 13);
        this.AutoScroll = true;
        this.CancelButton = this.cmdCancel;
        this.ClientSize = new Size(550, 504);
        this.Controls.Add(this.panelDemoEULA);
        this.Controls.Add(this.panelEULA);
        this.Controls.Add(this.cmdCancel);
        this.Controls.Add(this.cmdOK);
        this.Controls.Add(this.optNotAccept);
        this.Controls.Add(this.optAccept);
        this.FormBorderStyle = FormBorderStyle.FixedDialog;
        this.MaximizeBox = false;
        this.MinimizeBox = false;
        this.Name = "frmEUA";
        this.ShowInTaskbar = false;
        this.StartPosition = FormStartPosition.CenterScreen;
        this.Text = "End User License Agreement";
        this.panelEULA.ResumeLayout(false);
        this.panelEULA.PerformLayout();
        ((ISupportInitialize)(this.picStandard)).EndInit();
        this.panelDemoEULA.ResumeLayout(false);
        this.panelDemoEULA.PerformLayout();
        ((ISupportInitialize)(this.picDemo)).EndInit();
        this.ResumeLayout(false);
    }

    private void cmdCancel_Click(object eventSender, EventArgs eventArgs)
    {
        Close();
    }

    private void cmdOK_Click(object eventSender, EventArgs eventArgs) 
	{
		// Reads the radio button at OK time. Not-accept starts checked, so the default result is
		// false.
		m_bAccept = optAccept.Checked;
		Close();
	}
}
