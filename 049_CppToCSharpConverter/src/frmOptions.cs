/*
 * Shows a modal options dialog that loads the converter's current settings into its controls and
 * writes them back only when OK succeeds. The constructor builds the controls, restores window
 * placement, fills each tab from the static setting holders and child controls, then blocks in
 * ShowDialog. After the dialog closes, it reports through settingsChanged whether OK completed. OK
 * first validates the string replacements, then saves every tab and sets okClicked. Cancel saves
 * only the window placement and calls Cleanup on two child controls.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

internal class frmOptions : Form
{
	/// <summary>
	/// Set to true only at the end of cmdOK_Click, after every save has run; it stays false on
	/// Cancel, the close box, or a failed validation followed by closing.
	/// </summary>
	private bool okClicked;
	private System.Windows.Forms.Button cmdOK;
	private System.Windows.Forms.Button cmdCancel;
	private System.Windows.Forms.TabControl tabControl1;
	private System.Windows.Forms.TabPage tabMisc;
	private System.Windows.Forms.LinkLabel linkMisc;
	private System.Windows.Forms.TabPage tabStringReplacements;
	private System.Windows.Forms.LinkLabel linkCustomReplacements;
	private System.Windows.Forms.TabPage tabGlobalFunctionReplacements;
	private System.Windows.Forms.LinkLabel linkFunctionReplacements;
	private System.Windows.Forms.CheckBox chkExpandMacrosInline;
	private System.Windows.Forms.TabPage tabHeaderFiles;
	private System.Windows.Forms.LinkLabel linkHeaderFiles;
	private System.Windows.Forms.CheckBox chkSuppressNotesAndWarnings;
	private System.Windows.Forms.TextBox txtCodeInCommentsTag;
	private System.Windows.Forms.Label label5;
	private System.Windows.Forms.TextBox txtFileExtensions;
	private System.Windows.Forms.Label lblFileExtensions;
	private System.Windows.Forms.TabPage tabCodeFormatting;
	private System.Windows.Forms.LinkLabel linkFormatting;
	private System.Windows.Forms.TextBox txtOmitFromConversionTokens;
	private System.Windows.Forms.Label label2;
	private System.ComponentModel.IContainer components;
	private System.Windows.Forms.TextBox txtCopyUnconvertedTokens;
	private System.Windows.Forms.Label label6;
	private System.Windows.Forms.CheckBox chkDetectCopyAssignmentOrConstruction;
	private ctlBraces ctlBraces1;
	private ctlIndentation ctlIndentation1;
	private ctlCustomStringReplacements ctlCustomStringReplacements1;
	private ctlCPlusFunctionReplacements ctlCPlusFunctionReplacements1;
	private System.Windows.Forms.GroupBox groupBox1;
	private System.Windows.Forms.RadioButton optOverloadedMethods;
	private System.Windows.Forms.RadioButton optOptionalParameters;
	private ctlConversionOfWin32MessageBox ctlConversionOfWin32MessageBox1;
	private ctlSpacingOptions ctlSpacingOptions1;
	private System.Windows.Forms.TabPage tabTypeAndMemberReplacements;
	private System.Windows.Forms.LinkLabel linkCustomMemberReplacements;
	private ctlTypeAndMemberReplacements ctlTypeAndMemberReplacements1;
	private System.Windows.Forms.TextBox txtDefaultNamesapce;
	private System.Windows.Forms.Label label1;
	private ctlHeaderFileOptions ctlHeaderFileOptions1;

	/// <summary>
	/// The whole dialog lifetime runs inside this constructor, and settingsChanged is assigned only
	/// after ShowDialog returns.
	/// </summary>
	internal frmOptions(out bool settingsChanged)
	{
		InitializeComponent();
		// Runs after InitializeComponent so the restored placement replaces the designer's size
		// and location instead of being overwritten by them.
		WindowSettings.Restore(this);

		Text = "C++ to C# Converter Options";

		chkSuppressNotesAndWarnings.Text = "Suppress C++ to C# Converter notes and warnings";
		lblFileExtensions.Text = "C/C++ file extensions (use semi-colons to delimit values):";

		// Both radio buttons sit in groupBox1, so checking one unchecks the other; OK later stores
		// only optOptionalParameters.Checked.
		if (DorbevoCompilerSetting.UseOptionalParameters)
			optOptionalParameters.Checked = true;
		else
			optOverloadedMethods.Checked = true;
		ctlCPlusFunctionReplacements1.Initialize(this);

		ctlHeaderFileOptions1.Initialize(this);

		ctlTypeAndMemberReplacements1.LoadSettings(this);
		ctlCustomStringReplacements1.LoadSettings();

		chkExpandMacrosInline.Checked = ConversionOptions.ExpandMacrosInline;
		chkDetectCopyAssignmentOrConstruction.Checked = ConversionOptions.DetectCopyAssignment;
		chkSuppressNotesAndWarnings.Checked = GeneralOptions.SuppressNotesAndWarnings;

		txtDefaultNamesapce.Text = ConversionOptions.DefaultNamespace;
		txtFileExtensions.Text = ConversionOptions.FileExtensions;
		txtCodeInCommentsTag.Text = GeneralOptions.CodeInCommentsTag;
		txtOmitFromConversionTokens.Text = GeneralOptions.OmitFromConversionTokens;
		txtCopyUnconvertedTokens.Text = GeneralOptions.CopyUnconvertedTokens;

		// Blocks until Close is called from cmdOK_Click or cmdCancel_Click, or the user closes the
		// window.
		ShowDialog(EnvironmentPublic.MainForm);
		
		settingsChanged = okClicked;
	}
	/// <summary>
	/// InitializeComponent never assigns components, so the null check is what keeps this from
	/// throwing.
	/// </summary>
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
		System.ComponentModel.ComponentResourceManager e = new System.ComponentModel.ComponentResourceManager(typeof(frmOptions));
		this.cmdOK = new System.Windows.Forms.Button();
		this.cmdCancel = new System.Windows.Forms.Button();
		this.tabControl1 = new System.Windows.Forms.TabControl();
		this.tabCodeFormatting = new System.Windows.Forms.TabPage();
		this.ctlSpacingOptions1 = new ctlSpacingOptions();
		this.ctlIndentation1 = new ctlIndentation();
		this.ctlBraces1 = new ctlBraces();
		this.linkFormatting = new System.Windows.Forms.LinkLabel();
		this.tabGlobalFunctionReplacements = new System.Windows.Forms.TabPage();
		this.ctlCPlusFunctionReplacements1 = new ctlCPlusFunctionReplacements();
		this.linkFunctionReplacements = new System.Windows.Forms.LinkLabel();
		this.tabTypeAndMemberReplacements = new System.Windows.Forms.TabPage();
		this.linkCustomMemberReplacements = new System.Windows.Forms.LinkLabel();
		this.ctlTypeAndMemberReplacements1 = new ctlTypeAndMemberReplacements();
		this.tabStringReplacements = new System.Windows.Forms.TabPage();
		this.ctlCustomStringReplacements1 = new ctlCustomStringReplacements();
		this.linkCustomReplacements = new System.Windows.Forms.LinkLabel();
		this.tabHeaderFiles = new System.Windows.Forms.TabPage();
		this.ctlHeaderFileOptions1 = new ctlHeaderFileOptions();
		this.linkHeaderFiles = new System.Windows.Forms.LinkLabel();
		this.tabMisc = new System.Windows.Forms.TabPage();
		this.groupBox1 = new System.Windows.Forms.GroupBox();
		this.optOverloadedMethods = new System.Windows.Forms.RadioButton();
		this.optOptionalParameters = new System.Windows.Forms.RadioButton();
		this.ctlConversionOfWin32MessageBox1 = new ctlConversionOfWin32MessageBox();
		this.chkDetectCopyAssignmentOrConstruction = new System.Windows.Forms.CheckBox();
		this.txtCopyUnconvertedTokens = new System.Windows.Forms.TextBox();
		this.label6 = new System.Windows.Forms.Label();
		this.txtOmitFromConversionTokens = new System.Windows.Forms.TextBox();
		this.label2 = new System.Windows.Forms.Label();
		this.txtFileExtensions = new System.Windows.Forms.TextBox();
		this.lblFileExtensions = new System.Windows.Forms.Label();
		this.txtCodeInCommentsTag = new System.Windows.Forms.TextBox();
		this.label5 = new System.Windows.Forms.Label();
		this.chkSuppressNotesAndWarnings = new System.Windows.Forms.CheckBox();
		this.chkExpandMacrosInline = new System.Windows.Forms.CheckBox();
		this.linkMisc = new System.Windows.Forms.LinkLabel();
		this.txtDefaultNamesapce = new System.Windows.Forms.TextBox();
		this.label1 = new System.Windows.Forms.Label();
		this.tabControl1.SuspendLayout();
		this.tabCodeFormatting.SuspendLayout();
		this.tabGlobalFunctionReplacements.SuspendLayout();
		this.tabTypeAndMemberReplacements.SuspendLayout();
		this.tabStringReplacements.SuspendLayout();
		this.tabHeaderFiles.SuspendLayout();
		this.tabMisc.SuspendLayout();
		this.groupBox1.SuspendLayout();
		this.SuspendLayout();
		// 
		// cmdOK
		// 
		this.cmdOK.Anchor = (AnchorStyles.Bottom | AnchorStyles.Right);
		this.cmdOK.Location = new System.Drawing.Point(478, 336);
		this.cmdOK.Name = "cmdOK";
		this.cmdOK.Size = new System.Drawing.Size(75, 23);
		this.cmdOK.TabIndex = 20;
		this.cmdOK.Text = "OK";
		this.cmdOK.Click += new System.EventHandler(this.cmdOK_Click);
		// 
		// cmdCancel
		// 
		this.cmdCancel.Anchor = (AnchorStyles.Bottom | AnchorStyles.Right);
		this.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
		this.cmdCancel.Location = new System.Drawing.Point(559, 336);
		this.cmdCancel.Name = "cmdCancel";
		this.cmdCancel.Size = new System.Drawing.Size(75, 23);
		this.cmdCancel.TabIndex = 21;
		this.cmdCancel.Text = "Cancel";
		this.cmdCancel.Click += new System.EventHandler(this.cmdCancel_Click);
		// 
		// tabControl1
		// 
		this.tabControl1.Anchor = (AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right);
		this.tabControl1.Controls.Add(this.tabCodeFormatting);
		this.tabControl1.Controls.Add(this.tabGlobalFunctionReplacements);
		this.tabControl1.Controls.Add(this.tabTypeAndMemberReplacements);
		this.tabControl1.Controls.Add(this.tabStringReplacements);
		this.tabControl1.Controls.Add(this.tabHeaderFiles);
		this.tabControl1.Controls.Add(this.tabMisc);
		this.tabControl1.Location = new System.Drawing.Point(8, 8);
		this.tabControl1.Name = "tabControl1";
		this.tabControl1.SelectedIndex = 0;
		this.tabControl1.Size = new System.Drawing.Size(626, 322);
		this.tabControl1.TabIndex = 25;
		// 
		// tabCodeFormatting
		// 
		this.tabCodeFormatting.Controls.Add(this.ctlSpacingOptions1);
		this.tabCodeFormatting.Controls.Add(this.ctlIndentation1);
		this.tabCodeFormatting.Controls.Add(this.ctlBraces1);
		this.tabCodeFormatting.Controls.Add(this.linkFormatting);
		this.tabCodeFormatting.Location = new System.Drawing.Point(4, 22);
		this.tabCodeFormatting.Name = "tabCodeFormatting";
		this.tabCodeFormatting.Size = new System.Drawing.Size(618, 296);
		this.tabCodeFormatting.TabIndex = 7;
		this.tabCodeFormatting.Text = "Formatting";
		this.tabCodeFormatting.UseVisualStyleBackColor = true;
		// 
		// ctlSpacingOptions1
		// 
		this.ctlSpacingOptions1.Location = new System.Drawing.Point(330, 9);
		this.ctlSpacingOptions1.Name = "ctlSpacingOptions1";
		this.ctlSpacingOptions1.Size = new System.Drawing.Size(276, 256);
		this.ctlSpacingOptions1.TabIndex = 2;
		// 
		// ctlIndentation1
		// 
		this.ctlIndentation1.Location = new System.Drawing.Point(14, 153);
		this.ctlIndentation1.Name = "ctlIndentation1";
		this.ctlIndentation1.Size = new System.Drawing.Size(306, 80);
		this.ctlIndentation1.TabIndex = 1;
		// 
		// ctlBraces1
		// 
		this.ctlBraces1.Location = new System.Drawing.Point(14, 9);
		this.ctlBraces1.Name = "ctlBraces1";
		this.ctlBraces1.Size = new System.Drawing.Size(306, 128);
		this.ctlBraces1.TabIndex = 0;
		// 
		// linkFormatting
		// 
		this.linkFormatting.Anchor = (AnchorStyles.Bottom | AnchorStyles.Right);
		this.linkFormatting.Image = ((System.Drawing.Image)(e.GetObject("linkFormatting.Image")));
		this.linkFormatting.Location = new System.Drawing.Point(595, 272);
		this.linkFormatting.Name = "linkFormatting";
		this.linkFormatting.Size = new System.Drawing.Size(16, 16);
		this.linkFormatting.TabIndex = 3;
		this.linkFormatting.Click += new System.EventHandler(this.linkFormatting_Click);
		// 
		// tabGlobalFunctionReplacements
		// 
		this.tabGlobalFunctionReplacements.Controls.Add(this.ctlCPlusFunctionReplacements1);
		this.tabGlobalFunctionReplacements.Controls.Add(this.linkFunctionReplacements);
		this.tabGlobalFunctionReplacements.Location = new System.Drawing.Point(4, 22);
		this.tabGlobalFunctionReplacements.Name = "tabGlobalFunctionReplacements";
		this.tabGlobalFunctionReplacements.Size = new System.Drawing.Size(618, 296);
		this.tabGlobalFunctionReplacements.TabIndex = 5;
		this.tabGlobalFunctionReplacements.Text = "Global Function Replacements";
		this.tabGlobalFunctionReplacements.UseVisualStyleBackColor = true;
		// 
		// ctlCPlusFunctionReplacements1
		// 
		this.ctlCPlusFunctionReplacements1.Anchor = (AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right);
		this.ctlCPlusFunctionReplacements1.Location = new System.Drawing.Point(4, 4);
		this.ctlCPlusFunctionReplacements1.Name = "ctlCPlusFunctionReplacements1";
		this.ctlCPlusFunctionReplacements1.Size = new System.Drawing.Size(611, 265);
		this.ctlCPlusFunctionReplacements1.TabIndex = 0;
		// 
		// linkFunctionReplacements
		// 
		this.linkFunctionReplacements.Anchor = (AnchorStyles.Bottom | AnchorStyles.Right);
		this.linkFunctionReplacements.Image = ((System.Drawing.Image)(e.GetObject("linkFunctionReplacements.Image")));
		this.linkFunctionReplacements.Location = new System.Drawing.Point(595, 272);
		this.linkFunctionReplacements.Name = "linkFunctionReplacements";
		this.linkFunctionReplacements.Size = new System.Drawing.Size(16, 16);
		this.linkFunctionReplacements.TabIndex = 1;
		this.linkFunctionReplacements.Click += new System.EventHandler(this.linkFunctionReplacements_Click);
		// 
		// tabTypeAndMemberReplacements
		// 
		this.tabTypeAndMemberReplacements.Controls.Add(this.linkCustomMemberReplacements);
		this.tabTypeAndMemberReplacements.Controls.Add(this.ctlTypeAndMemberReplacements1);
		this.tabTypeAndMemberReplacements.Location = new System.Drawing.Point(4, 22);
		this.tabTypeAndMemberReplacements.Name = "tabTypeAndMemberReplacements";
		this.tabTypeAndMemberReplacements.Size = new System.Drawing.Size(618, 296);
		this.tabTypeAndMemberReplacements.TabIndex = 8;
		this.tabTypeAndMemberReplacements.Text = "Type & Member Replacements";
		this.tabTypeAndMemberReplacements.UseVisualStyleBackColor = true;
		// 
		// linkCustomMemberReplacements
		// 
		this.linkCustomMemberReplacements.Anchor = (AnchorStyles.Bottom | AnchorStyles.Right);
		this.linkCustomMemberReplacements.Image = ((System.Drawing.Image)(e.GetObject("linkCustomMemberReplacements.Image")));
		this.linkCustomMemberReplacements.Location = new System.Drawing.Point(595, 272);
		this.linkCustomMemberReplacements.Name = "linkCustomMemberReplacements";
		this.linkCustomMemberReplacements.Size = new System.Drawing.Size(16, 16);
		this.linkCustomMemberReplacements.TabIndex = 1;
		this.linkCustomMemberReplacements.Click += new System.EventHandler(this.linkCustomMemberReplacements_Click);
		// 
		// ctlTypeAndMemberReplacements1
		// 
		this.ctlTypeAndMemberReplacements1.Anchor = (AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right);
		this.ctlTypeAndMemberReplacements1.Location = new System.Drawing.Point(4, 4);
		this.ctlTypeAndMemberReplacements1.Name = "ctlTypeAndMemberReplacements1";
		this.ctlTypeAndMemberReplacements1.Size = new System.Drawing.Size(614, 265);
		this.ctlTypeAndMemberReplacements1.TabIndex = 0;
		// 
		// tabStringReplacements
		// 
		this.tabStringReplacements.Controls.Add(this.ctlCustomStringReplacements1);
		this.tabStringReplacements.Controls.Add(this.linkCustomReplacements);
		this.tabStringReplacements.Location = new System.Drawing.Point(4, 22);
		this.tabStringReplacements.Name = "tabStringReplacements";
		this.tabStringReplacements.Size = new System.Drawing.Size(618, 296);
		this.tabStringReplacements.TabIndex = 4;
		this.tabStringReplacements.Text = "String Replacements";
		this.tabStringReplacements.UseVisualStyleBackColor = true;
		// 
		// ctlCustomStringReplacements1
		// 
		this.ctlCustomStringReplacements1.Anchor = (AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right);
		this.ctlCustomStringReplacements1.Location = new System.Drawing.Point(4, 4);
		this.ctlCustomStringReplacements1.Name = "ctlCustomStringReplacements1";
		this.ctlCustomStringReplacements1.Size = new System.Drawing.Size(613, 265);
		this.ctlCustomStringReplacements1.TabIndex = 0;
		// 
		// linkCustomReplacements
		// 
		this.linkCustomReplacements.Anchor = (AnchorStyles.Bottom | AnchorStyles.Right);
		this.linkCustomReplacements.Image = ((System.Drawing.Image)(e.GetObject("linkCustomReplacements.Image")));
		this.linkCustomReplacements.Location = new System.Drawing.Point(595, 272);
		this.linkCustomReplacements.Name = "linkCustomReplacements";
		this.linkCustomReplacements.Size = new System.Drawing.Size(16, 16);
		this.linkCustomReplacements.TabIndex = 1;
		this.linkCustomReplacements.Click += new System.EventHandler(this.linkCustomReplacements_Click);
		// 
		// tabHeaderFiles
		// 
		this.tabHeaderFiles.Controls.Add(this.ctlHeaderFileOptions1);
		this.tabHeaderFiles.Controls.Add(this.linkHeaderFiles);
		this.tabHeaderFiles.Location = new System.Drawing.Point(4, 22);
		this.tabHeaderFiles.Name = "tabHeaderFiles";
		this.tabHeaderFiles.Size = new System.Drawing.Size(618, 296);
		this.tabHeaderFiles.TabIndex = 6;
		this.tabHeaderFiles.Text = "Header Files";
		this.tabHeaderFiles.UseVisualStyleBackColor = true;
		// 
		// ctlHeaderFileOptions1
		// 
		this.ctlHeaderFileOptions1.Anchor = (AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right);
		this.ctlHeaderFileOptions1.Location = new System.Drawing.Point(4, 4);
		this.ctlHeaderFileOptions1.Name = "ctlHeaderFileOptions1";
		this.ctlHeaderFileOptions1.Size = new System.Drawing.Size(608, 265);
		this.ctlHeaderFileOptions1.TabIndex = 0;
		// 
		// linkHeaderFiles
		// 
		this.linkHeaderFiles.Anchor = (AnchorStyles.Bottom | AnchorStyles.Right);
		this.linkHeaderFiles.Image = ((System.Drawing.Image)(e.GetObject("linkHeaderFiles.Image")));
		this.linkHeaderFiles.Location = new System.Drawing.Point(595, 272);
		this.linkHeaderFiles.Name = "linkHeaderFiles";
		this.linkHeaderFiles.Size = new System.Drawing.Size(16, 16);
		this.linkHeaderFiles.TabIndex = 1;
		this.linkHeaderFiles.Click += new System.EventHandler(this.linkHeaderFiles_Click);
		// 
		// tabMisc
		// 
		this.tabMisc.Controls.Add(this.txtDefaultNamesapce);
		this.tabMisc.Controls.Add(this.label1);
		this.tabMisc.Controls.Add(this.groupBox1);
		this.tabMisc.Controls.Add(this.ctlConversionOfWin32MessageBox1);
		this.tabMisc.Controls.Add(this.chkDetectCopyAssignmentOrConstruction);
		this.tabMisc.Controls.Add(this.txtCopyUnconvertedTokens);
		this.tabMisc.Controls.Add(this.label6);
		this.tabMisc.Controls.Add(this.txtOmitFromConversionTokens);
		this.tabMisc.Controls.Add(this.label2);
		this.tabMisc.Controls.Add(this.txtFileExtensions);
		this.tabMisc.Controls.Add(this.lblFileExtensions);
		this.tabMisc.Controls.Add(this.txtCodeInCommentsTag);
		this.tabMisc.Controls.Add(this.label5);
		this.tabMisc.Controls.Add(this.chkSuppressNotesAndWarnings);
		this.tabMisc.Controls.Add(this.chkExpandMacrosInline);
		this.tabMisc.Controls.Add(this.linkMisc);
		this.tabMisc.Location = new System.Drawing.Point(4, 22);
		this.tabMisc.Name = "tabMisc";
		this.tabMisc.Size = new System.Drawing.Size(618, 296);
		this.tabMisc.TabIndex = 2;
		this.tabMisc.Text = "Misc";
		this.tabMisc.UseVisualStyleBackColor = true;
		// 
		// groupBox1
		// 
		this.groupBox1.Controls.Add(this.optOverloadedMethods);
		this.groupBox1.Controls.Add(this.optOptionalParameters);
		this.groupBox1.Location = new System.Drawing.Point(9, 12);
		this.groupBox1.Name = "groupBox1";
		this.groupBox1.Size = new System.Drawing.Size(299, 52);
		this.groupBox1.TabIndex = 0;
		this.groupBox1.TabStop = false;
		this.groupBox1.Text = "Conversion of Default Parameters";
		// 
		// optOverloadedMethods
		// 
		this.optOverloadedMethods.Checked = true;
		this.optOverloadedMethods.Location = new System.Drawing.Point(15, 19);
		this.optOverloadedMethods.Name = "optOverloadedMethods";
		this.optOverloadedMethods.Size = new System.Drawing.Size(136, 18);
		this.optOverloadedMethods.TabIndex = 0;
		this.optOverloadedMethods.TabStop = true;
		this.optOverloadedMethods.Text = "Overloaded methods";
		// 
		// optOptionalParameters
		// 
		this.optOptionalParameters.Location = new System.Drawing.Point(157, 19);
		this.optOptionalParameters.Name = "optOptionalParameters";
		this.optOptionalParameters.Size = new System.Drawing.Size(137, 18);
		this.optOptionalParameters.TabIndex = 1;
		this.optOptionalParameters.Text = "Optional parameters";
		// 
		// ctlConversionOfWin32MessageBox1
		// 
		this.ctlConversionOfWin32MessageBox1.Location = new System.Drawing.Point(316, 9);
		this.ctlConversionOfWin32MessageBox1.Name = "ctlConversionOfWin32MessageBox1";
		this.ctlConversionOfWin32MessageBox1.Size = new System.Drawing.Size(295, 58);
		this.ctlConversionOfWin32MessageBox1.TabIndex = 1;
		// 
		// chkDetectCopyAssignmentOrConstruction
		// 
		this.chkDetectCopyAssignmentOrConstruction.Location = new System.Drawing.Point(11, 95);
		this.chkDetectCopyAssignmentOrConstruction.Name = "chkDetectCopyAssignmentOrConstruction";
		this.chkDetectCopyAssignmentOrConstruction.Size = new System.Drawing.Size(275, 20);
		this.chkDetectCopyAssignmentOrConstruction.TabIndex = 4;
		this.chkDetectCopyAssignmentOrConstruction.Text = "Detect copy assignment or construction";
		// 
		// txtCopyUnconvertedTokens
		// 
		this.txtCopyUnconvertedTokens.AcceptsReturn = true;
		this.txtCopyUnconvertedTokens.Location = new System.Drawing.Point(410, 219);
		this.txtCopyUnconvertedTokens.Name = "txtCopyUnconvertedTokens";
		this.txtCopyUnconvertedTokens.Size = new System.Drawing.Size(158, 20);
		this.txtCopyUnconvertedTokens.TabIndex = 13;
		// 
		// label6
		// 
		this.label6.Location = new System.Drawing.Point(8, 222);
		this.label6.Name = "label6";
		this.label6.Size = new System.Drawing.Size(403, 20);
		this.label6.TabIndex = 12;
		this.label6.Text = "Copy code unconverted for these preprocessor tokens (semi-colon delimited):";
		// 
		// txtOmitFromConversionTokens
		// 
		this.txtOmitFromConversionTokens.Location = new System.Drawing.Point(410, 194);
		this.txtOmitFromConversionTokens.Name = "txtOmitFromConversionTokens";
		this.txtOmitFromConversionTokens.Size = new System.Drawing.Size(158, 20);
		this.txtOmitFromConversionTokens.TabIndex = 11;
		// 
		// label2
		// 
		this.label2.Location = new System.Drawing.Point(8, 197);
		this.label2.Name = "label2";
		this.label2.Size = new System.Drawing.Size(396, 20);
		this.label2.TabIndex = 10;
		this.label2.Text = "Omit code regions for these preprocessor tokens (semi-colon delimited):";
		// 
		// txtFileExtensions
		// 
		this.txtFileExtensions.Location = new System.Drawing.Point(410, 169);
		this.txtFileExtensions.Name = "txtFileExtensions";
		this.txtFileExtensions.Size = new System.Drawing.Size(158, 20);
		this.txtFileExtensions.TabIndex = 9;
		// 
		// lblFileExtensions
		// 
		this.lblFileExtensions.Location = new System.Drawing.Point(8, 172);
		this.lblFileExtensions.Name = "lblFileExtensions";
		this.lblFileExtensions.Size = new System.Drawing.Size(382, 20);
		this.lblFileExtensions.TabIndex = 8;
		this.lblFileExtensions.Text = "C/C++ file extensions (use semi-colons to delimit values):";
		// 
		// txtCodeInCommentsTag
		// 
		this.txtCodeInCommentsTag.Location = new System.Drawing.Point(410, 244);
		this.txtCodeInCommentsTag.Name = "txtCodeInCommentsTag";
		this.txtCodeInCommentsTag.Size = new System.Drawing.Size(158, 20);
		this.txtCodeInCommentsTag.TabIndex = 15;
		// 
		// label5
		// 
		this.label5.Location = new System.Drawing.Point(8, 247);
		this.label5.Name = "label5";
		this.label5.Size = new System.Drawing.Size(346, 20);
		this.label5.TabIndex = 14;
		this.label5.Text = "Convert code in comments wrapped in the following xml tag:";
		// 
		// chkSuppressNotesAndWarnings
		// 
		this.chkSuppressNotesAndWarnings.Location = new System.Drawing.Point(11, 115);
		this.chkSuppressNotesAndWarnings.Name = "chkSuppressNotesAndWarnings";
		this.chkSuppressNotesAndWarnings.Size = new System.Drawing.Size(360, 20);
		this.chkSuppressNotesAndWarnings.TabIndex = 5;
		this.chkSuppressNotesAndWarnings.Text = "Suppress C++ to C# Converter notes and warnings";
		// 
		// chkExpandMacrosInline
		// 
		this.chkExpandMacrosInline.Location = new System.Drawing.Point(11, 75);
		this.chkExpandMacrosInline.Name = "chkExpandMacrosInline";
		this.chkExpandMacrosInline.Size = new System.Drawing.Size(275, 20);
		this.chkExpandMacrosInline.TabIndex = 3;
		this.chkExpandMacrosInline.Text = "Expand #define function macros inline";
		// 
		// linkMisc
		// 
		this.linkMisc.Anchor = (AnchorStyles.Bottom | AnchorStyles.Right);
		this.linkMisc.Image = ((System.Drawing.Image)(e.GetObject("linkMisc.Image")));
		this.linkMisc.Location = new System.Drawing.Point(595, 272);
		this.linkMisc.Name = "linkMisc";
		this.linkMisc.Size = new System.Drawing.Size(16, 16);
		this.linkMisc.TabIndex = 16;
		this.linkMisc.Click += new System.EventHandler(this.linkMisc_Click);
		// 
		// txtDefaultNamesapce
		// 
		this.txtDefaultNamesapce.Location = new System.Drawing.Point(410, 144);
		this.txtDefaultNamesapce.Name = "txtDefaultNamesapce";
		this.txtDefaultNamesapce.Size = new System.Drawing.Size(158, 20);
		this.txtDefaultNamesapce.TabIndex = 7;
		// 
		// label1
		// 
		this.label1.Location = new System.Drawing.Point(8, 147);
		this.label1.Name = "label1";
		this.label1.Size = new System.Drawing.Size(382, 20);
		this.label1.TabIndex = 6;
		this.label1.Text = "Default namespace (added where no namespace exists)";
		// 
		// frmOptions
		// 
		this.AcceptButton = this.cmdOK;
		this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
		this.CancelButton = this.cmdCancel;
		this.ClientSize = new System.Drawing.Size(641, 367);
		this.Controls.Add(this.tabControl1);
		this.Controls.Add(this.cmdCancel);
		this.Controls.Add(this.cmdOK);
		this.MinimizeBox = false;
		this.Name = "frmOptions";
		this.ShowIcon = false;
		this.ShowInTaskbar = false;
		this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
		this.tabControl1.ResumeLayout(false);
		this.tabCodeFormatting.ResumeLayout(false);
		this.tabGlobalFunctionReplacements.ResumeLayout(false);
		this.tabTypeAndMemberReplacements.ResumeLayout(false);
		this.tabStringReplacements.ResumeLayout(false);
		this.tabHeaderFiles.ResumeLayout(false);
		this.tabMisc.ResumeLayout(false);
		this.tabMisc.PerformLayout();
		this.groupBox1.ResumeLayout(false);
		this.ResumeLayout(false);

	}
	#endregion
	/// <summary>
	/// Also reached through Escape, because CancelButton points at cmdCancel; window placement is
	/// saved even though no settings are written.
	/// </summary>
	private void cmdCancel_Click(object sender, EventArgs e)
	{
		WindowSettings.Save(this);
		ctlCPlusFunctionReplacements1.Cleanup();
		ctlCustomStringReplacements1.Cleanup();
		Close();
	}
	/// <summary>
	/// Window placement is saved before validation, so a failed validation still keeps it while
	/// returning with the dialog open and nothing else saved.
	/// </summary>
	private void cmdOK_Click(object sender, EventArgs e)
	{
		WindowSettings.Save(this);
		
		if (!ctlCustomStringReplacements1.ValidateEntries())
			return;

		// String replacement entries are cleaned up only after they validate; function
		// replacements are saved at the end before their own Cleanup.
		ctlCustomStringReplacements1.Cleanup();
		ctlIndentation1.SaveSettings();
		ctlBraces1.SaveSettings();
		ctlSpacingOptions1.SaveSettings();

		DorbevoCompilerSetting.UseOptionalParameters = optOptionalParameters.Checked;
		
		ctlConversionOfWin32MessageBox1.SaveSettings();
		
		ConversionOptions.ExpandMacrosInline = chkExpandMacrosInline.Checked;
		ConversionOptions.DetectCopyAssignment = chkDetectCopyAssignmentOrConstruction.Checked;
		GeneralOptions.SuppressNotesAndWarnings = chkSuppressNotesAndWarnings.Checked;
		ConversionOptions.DefaultNamespace = txtDefaultNamesapce.Text;
		// The extension and token lists are trimmed, while DefaultNamespace above is stored
		// exactly as typed.
		ConversionOptions.FileExtensions = txtFileExtensions.Text.Trim();
		GeneralOptions.CodeInCommentsTag = txtCodeInCommentsTag.Text.Trim();
		GeneralOptions.OmitFromConversionTokens = txtOmitFromConversionTokens.Text.Trim();
		GeneralOptions.CopyUnconvertedTokens = txtCopyUnconvertedTokens.Text.Trim();
		
		ctlHeaderFileOptions1.SaveSettings();
		ctlCPlusFunctionReplacements1.SaveSettings();
		ctlCPlusFunctionReplacements1.Cleanup();
		ctlTypeAndMemberReplacements1.SaveSettings();

		// Reached only after every save has run, so the constructor reports true only for a
		// completed OK.
		okClicked = true;
		Close();
	}
	/// <summary>
	/// Each help link opens its tab's page through FormHelper.ShowHelpTopic using a relative html
	/// path.
	/// </summary>
	private void linkMisc_Click(object sender, EventArgs e)
	{
		FormHelper.ShowHelpTopic("html\\hs50.htm");
	}
	private void linkFormatting_Click(object sender, EventArgs e)
	{
		FormHelper.ShowHelpTopic("html\\hs120.htm");
	}
	private void linkCustomReplacements_Click(object sender, EventArgs e)
	{
		FormHelper.ShowHelpTopic("html\\hs60.htm");
	}
	private void linkFunctionReplacements_Click(object sender, EventArgs e)
	{
		FormHelper.ShowHelpTopic("html\\hs70.htm");
	}
	private void linkHeaderFiles_Click(object sender, EventArgs e)
	{
		FormHelper.ShowHelpTopic("html\\hs75.htm");
	}
	private void linkCustomMemberReplacements_Click(object sender, EventArgs e)
	{
		FormHelper.ShowHelpTopic("html\\hs55.htm");
	}
}
