/*
 * Shows either a modal About box or a modeless, always-on-top loading splash. The constructor
 * initializes ctlSplash1 with the mode and info text before displaying the form.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

internal class frmSplash : Form
{
	private System.Windows.Forms.PictureBox pictureBox1;
	private ctlSplash ctlSplash1;
	private System.ComponentModel.Container components;

	internal frmSplash(Form owner, bool isAbout, string info)
	{
		InitializeComponent();
		
		ctlSplash1.Initialize(this, isAbout, info);

		if (isAbout)
		{
			Text = "About C++ to C# Converter";
			TopMost = false;
			ShowDialog(owner);
		}
		else
		{
			Text = "Loading C++ to C# Converter...";
			TopMost = true;
			ControlBox = false;
			// The splash drops the control's about section by shrinking the form. Show returns
			// immediately, so Refresh forces the form to paint now.
			Height -= ctlSplash1.AboutSectionHeight;
			Show();
			Refresh();
		}
	}
	protected override void Dispose(bool disposing)
	{
		if (disposing && components != null)
		{
			components.Dispose();
		}
		base.Dispose(disposing);
	}
	#region Windows Form Designer generated code
	private void InitializeComponent()
	{
		System.ComponentModel.ComponentResourceManager e = new System.ComponentModel.ComponentResourceManager(typeof(frmSplash));
		this.pictureBox1 = new System.Windows.Forms.PictureBox();
		this.ctlSplash1 = new ctlSplash();
		((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
		this.SuspendLayout();
		// 
		// pictureBox1
		// 
		this.pictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
		this.pictureBox1.Image = ((System.Drawing.Image)(e.GetObject("pictureBox1.Image")));
		this.pictureBox1.Location = new System.Drawing.Point(8, 8);
		this.pictureBox1.Name = "pictureBox1";
		this.pictureBox1.Size = new System.Drawing.Size(502, 67);
		this.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
		this.pictureBox1.TabIndex = 3;
		this.pictureBox1.TabStop = false;
		// 
		// ctlSplash1
		// 
		this.ctlSplash1.Location = new System.Drawing.Point(8, 81);
		this.ctlSplash1.Name = "ctlSplash1";
		this.ctlSplash1.Size = new System.Drawing.Size(502, 184);
		this.ctlSplash1.TabIndex = 4;
		// 
		// frmSplash
		// 
		this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
		this.BackColor = System.Drawing.SystemColors.Control;
		this.ClientSize = new System.Drawing.Size(519, 272);
		this.Controls.Add(this.ctlSplash1);
		this.Controls.Add(this.pictureBox1);
		this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
		this.MaximizeBox = false;
		this.MinimizeBox = false;
		this.Name = "frmSplash";
		this.ShowInTaskbar = false;
		this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
		this.Text = "C++ to C# Converter";
		((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
		this.ResumeLayout(false);
		this.PerformLayout();

	}
	#endregion
}
