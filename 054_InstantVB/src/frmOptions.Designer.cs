using System;
using System.Drawing;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

class frmOptions : System.Windows.Forms.Form
{

	#region Enums

	private enum PostConversionTranslateColumns
	{
		ActiveColumn,
		RegexColumn,
		FindTextColumn,
		ReplacementTextColumn,
		MatchCaseColumn,
		MatchWholeWordColumn,
		MatchInCommentsColumn,
		MatchInStringLiteralsColumn
	}

	#endregion

	#region Controls

	internal System.Windows.Forms.Button cmdOK;
	internal System.Windows.Forms.Button cmdCancel;
	internal System.Windows.Forms.CheckBox chkConvertConditionalToIIf;
	internal System.Windows.Forms.Panel panel1;
	internal System.Windows.Forms.Label label3;
	internal System.Windows.Forms.TabControl tabControl1;
	internal System.Windows.Forms.TabPage tabPage1;
	internal System.Windows.Forms.TabPage tabPage2;
	internal System.Windows.Forms.TextBox txtDefaultVBProjectDirectory;
	internal System.Windows.Forms.TextBox txtDefaultCSharpProjectDirectory;
	internal System.Windows.Forms.Button cmdCSharpDirectory;
	internal System.Windows.Forms.Button cmdVBDirectory;
	internal System.Windows.Forms.Label lblVBTargetProjects;
	internal System.Windows.Forms.Label lblCSharpSourceProjects;
	internal System.Windows.Forms.CheckBox chkConvertASPPages;
	internal System.Windows.Forms.CheckBox chkRemoveCommonNamespace;
	internal System.Windows.Forms.RadioButton optTarget2008;
	internal System.Windows.Forms.RadioButton optTarget2003;
	internal System.Windows.Forms.RadioButton optTarget2005;
	internal System.Windows.Forms.LinkLabel linkProjectOptionsHelp;
	internal System.Windows.Forms.LinkLabel linkMiscHelp;
	internal System.Windows.Forms.TabPage tabPage3;
	internal System.Windows.Forms.LinkLabel linkFormattingHelp;
	internal System.Windows.Forms.Label label7;
	internal System.Windows.Forms.Panel panel2;
	internal System.Windows.Forms.RadioButton optArraySpecifierAfterName;
	internal System.Windows.Forms.RadioButton optArraySpecifierAfterType;
	internal System.Windows.Forms.Label label2;
	internal System.Windows.Forms.Label label1;
	internal System.Windows.Forms.NumericUpDown numTabSize;
	internal System.Windows.Forms.Label label6;
	internal System.Windows.Forms.CheckBox chkIncludeNextTags;
	internal System.Windows.Forms.Panel panel4;
	internal System.Windows.Forms.RadioButton optSpaces;
	internal System.Windows.Forms.RadioButton optTabs;
	internal System.Windows.Forms.Panel panel3;
	internal System.Windows.Forms.RadioButton optWhileEndWhile;
	internal System.Windows.Forms.RadioButton optDoWhileLoop;
	internal System.Windows.Forms.Label label4;
	internal System.Windows.Forms.TextBox txtCodeInCommentsTag;
	internal System.Windows.Forms.Label label5;
	internal System.Windows.Forms.CheckBox chkSuppressNotesAndWarnings;
	internal System.Windows.Forms.CheckBox chkIntrinsicVBMethods;
	internal System.Windows.Forms.TabPage tabPostConversion;
	internal System.Windows.Forms.DataGridView grdPostConversion;
	internal System.Windows.Forms.ContextMenuStrip ctxPostConversion;
	internal System.Windows.Forms.ToolStripMenuItem mnuAddRow;
	internal System.Windows.Forms.ToolStripMenuItem mnuDeleteRow;
	internal System.Windows.Forms.LinkLabel linkPostConversion;
	internal System.Windows.Forms.CheckBox chkUseAsNew;
	internal System.Windows.Forms.CheckBox chkImplicitArrayCreation;

	#endregion

	#region Fields

	private IContainer components;

	#endregion

	#region Constructors

	internal frmOptions()
	{
		InitializeComponent();
		txtDefaultCSharpProjectDirectory.Text = frmConversionWizard.t_sDefaultCSharpProjectDirectory;
		txtDefaultVBProjectDirectory.Text = frmConversionWizard.t_sDefaultVBProjectDirectory;
		chkConvertASPPages.Checked = frmConversionWizard.t_bConvertASPPages;
		chkRemoveCommonNamespace.Checked = frmConversionWizard.t_bRemoveCommonNamespace;
		if (frmConversionWizard.t_b2008Target)
		{
			optTarget2008.Checked = true;
		}
		else if (frmConversionWizard.t_b2005Target)
		{
			optTarget2005.Checked = true;
		}
		else if (frmConversionWizard.t_b2003Target)
		{
			optTarget2003.Checked = true;
		}

		UpdateCheckBoxState();
		chkConvertConditionalToIIf.Checked = frmConversionWizard.t_bConvertConditionalToIIf;
		chkUseAsNew.Checked = frmConversionWizard.t_bUseAsNewWhereApplicable;
		chkImplicitArrayCreation.Checked = frmConversionWizard.t_bUseShortArrayCreation;
		chkIntrinsicVBMethods.Checked = frmConversionWizard.t_bUseIntrinsicVBMethods;
		chkSuppressNotesAndWarnings.Checked = frmConversionWizard.t_bSuppressCommentsNotesAndWarnings;
		txtCodeInCommentsTag.Text = frmConversionWizard.t_sCodeInCommentTags;
		numTabSize.Value = frmConversionWizard.t_iTabIndent;
		if (frmConversionWizard.t_bIndentUsingTabs)
		{
			optTabs.Checked = true;
		}
		else
		{
			optSpaces.Checked = true;
		}
		if (frmConversionWizard.t_bArraySpecifierAfterType)
		{
			optArraySpecifierAfterType.Checked = true;
		}
		else
		{
			optArraySpecifierAfterName.Checked = true;
		}
		if (frmConversionWizard.t_bUseDoWhile)
		{
			optDoWhileLoop.Checked = true;
		}
		else
		{
			optWhileEndWhile.Checked = true;
		}
		chkIncludeNextTags.Checked = frmConversionWizard.t_bIncludeNextTags;
		SetupPostConversionGrid();
		List<frmConversionWizard.StringTranslationParams> colParams = frmConversionWizard.t_colPostConversionStringReplacements;
		for (int i = 0; i < colParams.Count; i++)
		{
			grdPostConversion.Rows.Add();
			grdPostConversion[(int)PostConversionTranslateColumns.FindTextColumn, i].Value = colParams[i].m_sTextToFind;
			grdPostConversion[(int)PostConversionTranslateColumns.ReplacementTextColumn, i].Value = colParams[i].m_sReplacementText;
			grdPostConversion[(int)PostConversionTranslateColumns.ActiveColumn, i].Value = colParams[i].m_bActive;
			grdPostConversion[(int)PostConversionTranslateColumns.MatchCaseColumn, i].Value = colParams[i].m_bMatchCase;
			grdPostConversion[(int)PostConversionTranslateColumns.MatchWholeWordColumn, i].Value = colParams[i].m_bMatchWholeWordsOnly;
			grdPostConversion[(int)PostConversionTranslateColumns.MatchInCommentsColumn, i].Value = colParams[i].m_bMatchInComments;
			grdPostConversion[(int)PostConversionTranslateColumns.MatchInStringLiteralsColumn, i].Value = colParams[i].m_bMatchInStringLiterals;
			grdPostConversion[(int)PostConversionTranslateColumns.RegexColumn, i].Value = colParams[i].m_bRegex;
		}
		if (grdPostConversion.Rows.Count == 0)
		{
			grdPostConversion.Rows.Add(1);
			InitNewEntryRow(0);
		}
	}
	#endregion

	#region Methods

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
		this.components = new System.ComponentModel.Container();
		System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmOptions));
		this.cmdOK = new System.Windows.Forms.Button();
		this.cmdCancel = new System.Windows.Forms.Button();
		this.chkConvertConditionalToIIf = new System.Windows.Forms.CheckBox();
		this.panel1 = new System.Windows.Forms.Panel();
		this.optTarget2008 = new System.Windows.Forms.RadioButton();
		this.optTarget2003 = new System.Windows.Forms.RadioButton();
		this.optTarget2005 = new System.Windows.Forms.RadioButton();
		this.label3 = new System.Windows.Forms.Label();
		this.tabControl1 = new System.Windows.Forms.TabControl();
		this.tabPage1 = new System.Windows.Forms.TabPage();
		this.chkRemoveCommonNamespace = new System.Windows.Forms.CheckBox();
		this.linkProjectOptionsHelp = new System.Windows.Forms.LinkLabel();
		this.chkConvertASPPages = new System.Windows.Forms.CheckBox();
		this.txtDefaultVBProjectDirectory = new System.Windows.Forms.TextBox();
		this.txtDefaultCSharpProjectDirectory = new System.Windows.Forms.TextBox();
		this.cmdCSharpDirectory = new System.Windows.Forms.Button();
		this.cmdVBDirectory = new System.Windows.Forms.Button();
		this.lblVBTargetProjects = new System.Windows.Forms.Label();
		this.lblCSharpSourceProjects = new System.Windows.Forms.Label();
		this.tabPage3 = new System.Windows.Forms.TabPage();
		this.panel4 = new System.Windows.Forms.Panel();
		this.optSpaces = new System.Windows.Forms.RadioButton();
		this.optTabs = new System.Windows.Forms.RadioButton();
		this.panel3 = new System.Windows.Forms.Panel();
		this.optWhileEndWhile = new System.Windows.Forms.RadioButton();
		this.optDoWhileLoop = new System.Windows.Forms.RadioButton();
		this.label4 = new System.Windows.Forms.Label();
		this.chkIncludeNextTags = new System.Windows.Forms.CheckBox();
		this.linkFormattingHelp = new System.Windows.Forms.LinkLabel();
		this.label7 = new System.Windows.Forms.Label();
		this.panel2 = new System.Windows.Forms.Panel();
		this.optArraySpecifierAfterName = new System.Windows.Forms.RadioButton();
		this.optArraySpecifierAfterType = new System.Windows.Forms.RadioButton();
		this.label2 = new System.Windows.Forms.Label();
		this.label1 = new System.Windows.Forms.Label();
		this.numTabSize = new System.Windows.Forms.NumericUpDown();
		this.label6 = new System.Windows.Forms.Label();
		this.tabPostConversion = new System.Windows.Forms.TabPage();
		this.linkPostConversion = new System.Windows.Forms.LinkLabel();
		this.grdPostConversion = new System.Windows.Forms.DataGridView();
		this.ctxPostConversion = new System.Windows.Forms.ContextMenuStrip(this.components);
		this.mnuAddRow = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuDeleteRow = new System.Windows.Forms.ToolStripMenuItem();
		this.tabPage2 = new System.Windows.Forms.TabPage();
		this.chkImplicitArrayCreation = new System.Windows.Forms.CheckBox();
		this.chkUseAsNew = new System.Windows.Forms.CheckBox();
		this.txtCodeInCommentsTag = new System.Windows.Forms.TextBox();
		this.label5 = new System.Windows.Forms.Label();
		this.chkSuppressNotesAndWarnings = new System.Windows.Forms.CheckBox();
		this.chkIntrinsicVBMethods = new System.Windows.Forms.CheckBox();
		this.linkMiscHelp = new System.Windows.Forms.LinkLabel();
		this.panel1.SuspendLayout();
		this.tabControl1.SuspendLayout();
		this.tabPage1.SuspendLayout();
		this.tabPage3.SuspendLayout();
		this.panel4.SuspendLayout();
		this.panel3.SuspendLayout();
		this.panel2.SuspendLayout();
		((System.ComponentModel.ISupportInitialize)this.numTabSize).BeginInit();
		this.tabPostConversion.SuspendLayout();
		((System.ComponentModel.ISupportInitialize)this.grdPostConversion).BeginInit();
		this.ctxPostConversion.SuspendLayout();
		this.tabPage2.SuspendLayout();
		this.SuspendLayout();
		// 
		// cmdOK
		// 
		this.cmdOK.Location = new System.Drawing.Point(448, 203);
		this.cmdOK.Name = "cmdOK";
		this.cmdOK.Size = new System.Drawing.Size(75, 23);
		this.cmdOK.TabIndex = 20;
		this.cmdOK.Text = "OK";
		this.cmdOK.Click += new System.EventHandler(this.cmdOK_Click);
		// 
		// cmdCancel
		// 
		this.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
		this.cmdCancel.Location = new System.Drawing.Point(528, 203);
		this.cmdCancel.Name = "cmdCancel";
		this.cmdCancel.Size = new System.Drawing.Size(75, 23);
		this.cmdCancel.TabIndex = 21;
		this.cmdCancel.Text = "Cancel";
		this.cmdCancel.Click += new System.EventHandler(this.cmdCancel_Click);
		// 
		// chkConvertConditionalToIIf
		// 
		this.chkConvertConditionalToIIf.Location = new System.Drawing.Point(11, 79);
		this.chkConvertConditionalToIIf.Name = "chkConvertConditionalToIIf";
		this.chkConvertConditionalToIIf.Size = new System.Drawing.Size(566, 20);
		this.chkConvertConditionalToIIf.TabIndex = 21;
		this.chkConvertConditionalToIIf.Text = "Always convert the ternary conditional operator (?:) to VB IIf function calls (ap" + "plies to 2003 and 2005 only)";
		// 
		// panel1
		// 
		this.panel1.Controls.Add(this.optTarget2008);
		this.panel1.Controls.Add(this.optTarget2003);
		this.panel1.Controls.Add(this.optTarget2005);
		this.panel1.Location = new System.Drawing.Point(271, 9);
		this.panel1.Name = "panel1";
		this.panel1.Size = new System.Drawing.Size(306, 24);
		this.panel1.TabIndex = 12;
		// 
		// optTarget2008
		// 
		this.optTarget2008.Location = new System.Drawing.Point(20, 4);
		this.optTarget2008.Name = "optTarget2008";
		this.optTarget2008.Size = new System.Drawing.Size(70, 18);
		this.optTarget2008.TabIndex = 1;
		this.optTarget2008.Text = "2008";
		this.optTarget2008.CheckedChanged += new System.EventHandler(this.optTarget2008_CheckedChanged);
		// 
		// optTarget2003
		// 
		this.optTarget2003.Location = new System.Drawing.Point(202, 4);
		this.optTarget2003.Name = "optTarget2003";
		this.optTarget2003.Size = new System.Drawing.Size(72, 18);
		this.optTarget2003.TabIndex = 3;
		this.optTarget2003.Text = "2003";
		this.optTarget2003.CheckedChanged += new System.EventHandler(this.optTarget2003_CheckedChanged);
		// 
		// optTarget2005
		// 
		this.optTarget2005.Location = new System.Drawing.Point(112, 4);
		this.optTarget2005.Name = "optTarget2005";
		this.optTarget2005.Size = new System.Drawing.Size(76, 18);
		this.optTarget2005.TabIndex = 2;
		this.optTarget2005.Text = "2005";
		this.optTarget2005.CheckedChanged += new System.EventHandler(this.optTarget2005_CheckedChanged);
		// 
		// label3
		// 
		this.label3.Location = new System.Drawing.Point(8, 13);
		this.label3.Name = "label3";
		this.label3.Size = new System.Drawing.Size(158, 20);
		this.label3.TabIndex = 11;
		this.label3.Text = "Snippet conversion target:";
		// 
		// tabControl1
		// 
		this.tabControl1.Controls.Add(this.tabPage1);
		this.tabControl1.Controls.Add(this.tabPage3);
		this.tabControl1.Controls.Add(this.tabPostConversion);
		this.tabControl1.Controls.Add(this.tabPage2);
		this.tabControl1.Location = new System.Drawing.Point(8, 8);
		this.tabControl1.Name = "tabControl1";
		this.tabControl1.SelectedIndex = 0;
		this.tabControl1.Size = new System.Drawing.Size(596, 189);
		this.tabControl1.TabIndex = 22;
		// 
		// tabPage1
		// 
		this.tabPage1.Controls.Add(this.chkRemoveCommonNamespace);
		this.tabPage1.Controls.Add(this.linkProjectOptionsHelp);
		this.tabPage1.Controls.Add(this.chkConvertASPPages);
		this.tabPage1.Controls.Add(this.txtDefaultVBProjectDirectory);
		this.tabPage1.Controls.Add(this.txtDefaultCSharpProjectDirectory);
		this.tabPage1.Controls.Add(this.cmdCSharpDirectory);
		this.tabPage1.Controls.Add(this.cmdVBDirectory);
		this.tabPage1.Controls.Add(this.lblVBTargetProjects);
		this.tabPage1.Controls.Add(this.lblCSharpSourceProjects);
		this.tabPage1.Location = new System.Drawing.Point(4, 22);
		this.tabPage1.Name = "tabPage1";
		this.tabPage1.Size = new System.Drawing.Size(588, 163);
		this.tabPage1.TabIndex = 0;
		this.tabPage1.Text = "Project Conversion Options";
		this.tabPage1.UseVisualStyleBackColor = true;
		// 
		// chkRemoveCommonNamespace
		// 
		this.chkRemoveCommonNamespace.Location = new System.Drawing.Point(11, 124);
		this.chkRemoveCommonNamespace.Name = "chkRemoveCommonNamespace";
		this.chkRemoveCommonNamespace.Size = new System.Drawing.Size(422, 24);
		this.chkRemoveCommonNamespace.TabIndex = 7;
		this.chkRemoveCommonNamespace.Text = "Remove common namespace (transform to VB project root namespace)";
		// 
		// linkProjectOptionsHelp
		// 
		this.linkProjectOptionsHelp.Image = ((System.Drawing.Image)(resources.GetObject("linkProjectOptionsHelp.Image")));
		this.linkProjectOptionsHelp.Location = new System.Drawing.Point(564, 140);
		this.linkProjectOptionsHelp.Name = "linkProjectOptionsHelp";
		this.linkProjectOptionsHelp.Size = new System.Drawing.Size(16, 16);
		this.linkProjectOptionsHelp.TabIndex = 8;
		this.linkProjectOptionsHelp.Click += new System.EventHandler(this.linkProjectOptionsHelp_Click);
		// 
		// chkConvertASPPages
		// 
		this.chkConvertASPPages.Location = new System.Drawing.Point(11, 104);
		this.chkConvertASPPages.Name = "chkConvertASPPages";
		this.chkConvertASPPages.Size = new System.Drawing.Size(272, 24);
		this.chkConvertASPPages.TabIndex = 6;
		this.chkConvertASPPages.Text = "Convert ASP.NET pages in project conversions";
		// 
		// txtDefaultVBProjectDirectory
		// 
		this.txtDefaultVBProjectDirectory.Location = new System.Drawing.Point(8, 72);
		this.txtDefaultVBProjectDirectory.Name = "txtDefaultVBProjectDirectory";
		this.txtDefaultVBProjectDirectory.Size = new System.Drawing.Size(540, 20);
		this.txtDefaultVBProjectDirectory.TabIndex = 4;
		// 
		// txtDefaultCSharpProjectDirectory
		// 
		this.txtDefaultCSharpProjectDirectory.Location = new System.Drawing.Point(8, 28);
		this.txtDefaultCSharpProjectDirectory.Name = "txtDefaultCSharpProjectDirectory";
		this.txtDefaultCSharpProjectDirectory.Size = new System.Drawing.Size(540, 20);
		this.txtDefaultCSharpProjectDirectory.TabIndex = 1;
		// 
		// cmdCSharpDirectory
		// 
		this.cmdCSharpDirectory.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.cmdCSharpDirectory.Location = new System.Drawing.Point(556, 28);
		this.cmdCSharpDirectory.Name = "cmdCSharpDirectory";
		this.cmdCSharpDirectory.Size = new System.Drawing.Size(24, 22);
		this.cmdCSharpDirectory.TabIndex = 2;
		this.cmdCSharpDirectory.Text = "...";
		this.cmdCSharpDirectory.Click += new System.EventHandler(this.cmdCSharpDirectory_Click);
		// 
		// cmdVBDirectory
		// 
		this.cmdVBDirectory.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.cmdVBDirectory.Location = new System.Drawing.Point(556, 72);
		this.cmdVBDirectory.Name = "cmdVBDirectory";
		this.cmdVBDirectory.Size = new System.Drawing.Size(24, 22);
		this.cmdVBDirectory.TabIndex = 5;
		this.cmdVBDirectory.Text = "...";
		this.cmdVBDirectory.Click += new System.EventHandler(this.cmdVBDirectory_Click);
		// 
		// lblVBTargetProjects
		// 
		this.lblVBTargetProjects.Location = new System.Drawing.Point(8, 56);
		this.lblVBTargetProjects.Name = "lblVBTargetProjects";
		this.lblVBTargetProjects.Size = new System.Drawing.Size(512, 16);
		this.lblVBTargetProjects.TabIndex = 3;
		this.lblVBTargetProjects.Text = "Default converted VB.NET project path:  (if this is left blank, then the most rec" + "ent path is used)";
		// 
		// lblCSharpSourceProjects
		// 
		this.lblCSharpSourceProjects.Location = new System.Drawing.Point(8, 12);
		this.lblCSharpSourceProjects.Name = "lblCSharpSourceProjects";
		this.lblCSharpSourceProjects.Size = new System.Drawing.Size(432, 16);
		this.lblCSharpSourceProjects.TabIndex = 0;
		this.lblCSharpSourceProjects.Text = "Default C# project path:  (if this is left blank, then the most recent path is use" + "d)";
		// 
		// tabPage3
		// 
		this.tabPage3.Controls.Add(this.panel4);
		this.tabPage3.Controls.Add(this.panel3);
		this.tabPage3.Controls.Add(this.label4);
		this.tabPage3.Controls.Add(this.chkIncludeNextTags);
		this.tabPage3.Controls.Add(this.linkFormattingHelp);
		this.tabPage3.Controls.Add(this.label7);
		this.tabPage3.Controls.Add(this.panel2);
		this.tabPage3.Controls.Add(this.label2);
		this.tabPage3.Controls.Add(this.label1);
		this.tabPage3.Controls.Add(this.numTabSize);
		this.tabPage3.Controls.Add(this.label6);
		this.tabPage3.Location = new System.Drawing.Point(4, 22);
		this.tabPage3.Name = "tabPage3";
		this.tabPage3.Size = new System.Drawing.Size(588, 163);
		this.tabPage3.TabIndex = 2;
		this.tabPage3.Text = "Formatting";
		this.tabPage3.UseVisualStyleBackColor = true;
		// 
		// panel4
		// 
		this.panel4.Controls.Add(this.optSpaces);
		this.panel4.Controls.Add(this.optTabs);
		this.panel4.Location = new System.Drawing.Point(191, 40);
		this.panel4.Name = "panel4";
		this.panel4.Size = new System.Drawing.Size(389, 24);
		this.panel4.TabIndex = 24;
		// 
		// optSpaces
		// 
		this.optSpaces.Location = new System.Drawing.Point(208, 4);
		this.optSpaces.Name = "optSpaces";
		this.optSpaces.Size = new System.Drawing.Size(72, 18);
		this.optSpaces.TabIndex = 1;
		this.optSpaces.Text = "Spaces";
		// 
		// optTabs
		// 
		this.optTabs.Checked = true;
		this.optTabs.Location = new System.Drawing.Point(48, 4);
		this.optTabs.Name = "optTabs";
		this.optTabs.Size = new System.Drawing.Size(60, 18);
		this.optTabs.TabIndex = 0;
		this.optTabs.TabStop = true;
		this.optTabs.Text = "Tabs";
		// 
		// panel3
		// 
		this.panel3.Controls.Add(this.optWhileEndWhile);
		this.panel3.Controls.Add(this.optDoWhileLoop);
		this.panel3.Location = new System.Drawing.Point(191, 94);
		this.panel3.Name = "panel3";
		this.panel3.Size = new System.Drawing.Size(389, 24);
		this.panel3.TabIndex = 29;
		// 
		// optWhileEndWhile
		// 
		this.optWhileEndWhile.Location = new System.Drawing.Point(208, 4);
		this.optWhileEndWhile.Name = "optWhileEndWhile";
		this.optWhileEndWhile.Size = new System.Drawing.Size(176, 18);
		this.optWhileEndWhile.TabIndex = 1;
		this.optWhileEndWhile.Text = "While...End While";
		// 
		// optDoWhileLoop
		// 
		this.optDoWhileLoop.Checked = true;
		this.optDoWhileLoop.Location = new System.Drawing.Point(48, 4);
		this.optDoWhileLoop.Name = "optDoWhileLoop";
		this.optDoWhileLoop.Size = new System.Drawing.Size(142, 18);
		this.optDoWhileLoop.TabIndex = 0;
		this.optDoWhileLoop.TabStop = true;
		this.optDoWhileLoop.Text = "Do While...Loop";
		// 
		// label4
		// 
		this.label4.Location = new System.Drawing.Point(8, 100);
		this.label4.Name = "label4";
		this.label4.Size = new System.Drawing.Size(156, 20);
		this.label4.TabIndex = 28;
		this.label4.Text = "While loop style:";
		// 
		// chkIncludeNextTags
		// 
		this.chkIncludeNextTags.Location = new System.Drawing.Point(11, 130);
		this.chkIncludeNextTags.Name = "chkIncludeNextTags";
		this.chkIncludeNextTags.Size = new System.Drawing.Size(416, 20);
		this.chkIncludeNextTags.TabIndex = 30;
		this.chkIncludeNextTags.Text = "Add \'For\' loop variable names to the closing \'Next\' statements (e.g., Next i)";
		// 
		// linkFormattingHelp
		// 
		this.linkFormattingHelp.Image = ((System.Drawing.Image)(resources.GetObject("linkFormattingHelp.Image")));
		this.linkFormattingHelp.Location = new System.Drawing.Point(564, 140);
		this.linkFormattingHelp.Name = "linkFormattingHelp";
		this.linkFormattingHelp.Size = new System.Drawing.Size(16, 16);
		this.linkFormattingHelp.TabIndex = 31;
		this.linkFormattingHelp.Click += new System.EventHandler(this.linkFormattingHelp_Click);
		// 
		// label7
		// 
		this.label7.Location = new System.Drawing.Point(8, 8);
		this.label7.Name = "label7";
		this.label7.Size = new System.Drawing.Size(136, 16);
		this.label7.TabIndex = 44;
		this.label7.Text = "Line indentation:";
		// 
		// panel2
		// 
		this.panel2.Controls.Add(this.optArraySpecifierAfterName);
		this.panel2.Controls.Add(this.optArraySpecifierAfterType);
		this.panel2.Location = new System.Drawing.Point(191, 67);
		this.panel2.Name = "panel2";
		this.panel2.Size = new System.Drawing.Size(389, 24);
		this.panel2.TabIndex = 27;
		// 
		// optArraySpecifierAfterName
		// 
		this.optArraySpecifierAfterName.Checked = true;
		this.optArraySpecifierAfterName.Location = new System.Drawing.Point(48, 4);
		this.optArraySpecifierAfterName.Name = "optArraySpecifierAfterName";
		this.optArraySpecifierAfterName.Size = new System.Drawing.Size(154, 18);
		this.optArraySpecifierAfterName.TabIndex = 0;
		this.optArraySpecifierAfterName.TabStop = true;
		this.optArraySpecifierAfterName.Text = "After the identifier name";
		// 
		// optArraySpecifierAfterType
		// 
		this.optArraySpecifierAfterType.Location = new System.Drawing.Point(208, 4);
		this.optArraySpecifierAfterType.Name = "optArraySpecifierAfterType";
		this.optArraySpecifierAfterType.Size = new System.Drawing.Size(142, 18);
		this.optArraySpecifierAfterType.TabIndex = 1;
		this.optArraySpecifierAfterType.Text = "After the type name";
		// 
		// label2
		// 
		this.label2.Location = new System.Drawing.Point(8, 73);
		this.label2.Name = "label2";
		this.label2.Size = new System.Drawing.Size(156, 20);
		this.label2.TabIndex = 26;
		this.label2.Text = "Placement of array specifiers:";
		// 
		// label1
		// 
		this.label1.Location = new System.Drawing.Point(63, 24);
		this.label1.Name = "label1";
		this.label1.Size = new System.Drawing.Size(474, 16);
		this.label1.TabIndex = 21;
		this.label1.Text = "Preferred indentation (length of additional indentation added by Instant VB)";
		// 
		// numTabSize
		// 
		this.numTabSize.Location = new System.Drawing.Point(540, 20);
		this.numTabSize.Maximum = new decimal(new int[] {
            8,
            0,
            0,
            0});
		this.numTabSize.Minimum = new decimal(new int[] {
            2,
            0,
            0,
            0});
		this.numTabSize.Name = "numTabSize";
		this.numTabSize.Size = new System.Drawing.Size(40, 20);
		this.numTabSize.TabIndex = 22;
		this.numTabSize.Value = new decimal(new int[] {
            4,
            0,
            0,
            0});
		// 
		// label6
		// 
		this.label6.Location = new System.Drawing.Point(63, 46);
		this.label6.Name = "label6";
		this.label6.Size = new System.Drawing.Size(136, 16);
		this.label6.TabIndex = 23;
		this.label6.Text = "Indentation white space:";
		// 
		// tabPostConversion
		// 
		this.tabPostConversion.Controls.Add(this.linkPostConversion);
		this.tabPostConversion.Controls.Add(this.grdPostConversion);
		this.tabPostConversion.Location = new System.Drawing.Point(4, 22);
		this.tabPostConversion.Name = "tabPostConversion";
		this.tabPostConversion.Size = new System.Drawing.Size(588, 163);
		this.tabPostConversion.TabIndex = 3;
		this.tabPostConversion.Text = "Post-Conversion Replacements";
		this.tabPostConversion.UseVisualStyleBackColor = true;
		// 
		// linkPostConversion
		// 
		this.linkPostConversion.Image = ((System.Drawing.Image)(resources.GetObject("linkPostConversion.Image")));
		this.linkPostConversion.Location = new System.Drawing.Point(564, 140);
		this.linkPostConversion.Name = "linkPostConversion";
		this.linkPostConversion.Size = new System.Drawing.Size(16, 16);
		this.linkPostConversion.TabIndex = 28;
		this.linkPostConversion.Click += new System.EventHandler(this.linkPostConversion_Click);
		// 
		// grdPostConversion
		// 
		this.grdPostConversion.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
		this.grdPostConversion.ContextMenuStrip = this.ctxPostConversion;
		this.grdPostConversion.Location = new System.Drawing.Point(6, 6);
		this.grdPostConversion.MultiSelect = false;
		this.grdPostConversion.Name = "grdPostConversion";
		this.grdPostConversion.RowHeadersVisible = false;
		this.grdPostConversion.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect;
		this.grdPostConversion.Size = new System.Drawing.Size(576, 131);
		this.grdPostConversion.TabIndex = 27;
		// 
		// ctxPostConversion
		// 
		this.ctxPostConversion.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuAddRow,
            this.mnuDeleteRow});
		this.ctxPostConversion.Name = "ctxPostConversion";
		this.ctxPostConversion.Size = new System.Drawing.Size(141, 48);
		this.ctxPostConversion.Opening += new System.ComponentModel.CancelEventHandler(this.ctxPostConversion_Opening);
		// 
		// mnuAddRow
		// 
		this.mnuAddRow.Name = "mnuAddRow";
		this.mnuAddRow.Size = new System.Drawing.Size(140, 22);
		this.mnuAddRow.Text = "&Add Row";
		this.mnuAddRow.Click += new System.EventHandler(this.mnuAddRow_Click);
		// 
		// mnuDeleteRow
		// 
		this.mnuDeleteRow.Name = "mnuDeleteRow";
		this.mnuDeleteRow.Size = new System.Drawing.Size(140, 22);
		this.mnuDeleteRow.Text = "&Delete Row";
		this.mnuDeleteRow.Click += new System.EventHandler(this.mnuDeleteRow_Click);
		// 
		// tabPage2
		// 
		this.tabPage2.Controls.Add(this.chkImplicitArrayCreation);
		this.tabPage2.Controls.Add(this.chkUseAsNew);
		this.tabPage2.Controls.Add(this.txtCodeInCommentsTag);
		this.tabPage2.Controls.Add(this.label5);
		this.tabPage2.Controls.Add(this.chkSuppressNotesAndWarnings);
		this.tabPage2.Controls.Add(this.chkIntrinsicVBMethods);
		this.tabPage2.Controls.Add(this.linkMiscHelp);
		this.tabPage2.Controls.Add(this.chkConvertConditionalToIIf);
		this.tabPage2.Controls.Add(this.panel1);
		this.tabPage2.Controls.Add(this.label3);
		this.tabPage2.Location = new System.Drawing.Point(4, 22);
		this.tabPage2.Name = "tabPage2";
		this.tabPage2.Size = new System.Drawing.Size(588, 163);
		this.tabPage2.TabIndex = 1;
		this.tabPage2.Text = "Misc";
		this.tabPage2.UseVisualStyleBackColor = true;
		// 
		// chkImplicitArrayCreation
		// 
		this.chkImplicitArrayCreation.Location = new System.Drawing.Point(11, 59);
		this.chkImplicitArrayCreation.Name = "chkImplicitArrayCreation";
		this.chkImplicitArrayCreation.Size = new System.Drawing.Size(577, 20);
		this.chkImplicitArrayCreation.TabIndex = 20;
		this.chkImplicitArrayCreation.Text = "Use short array syntax in variable declarations (e.g., Dim i(5) As Foo instead of" + " Dim i() As Foo = New Foo(5){})";
		// 
		// chkUseAsNew
		// 
		this.chkUseAsNew.Location = new System.Drawing.Point(11, 39);
		this.chkUseAsNew.Name = "chkUseAsNew";
		this.chkUseAsNew.Size = new System.Drawing.Size(566, 20);
		this.chkUseAsNew.TabIndex = 19;
		this.chkUseAsNew.Text = "Convert variable declarations to \'As New\' (e.g., Dim x As New Foo() instead of D" + "im x As Foo = New Foo())";
		// 
		// txtCodeInCommentsTag
		// 
		this.txtCodeInCommentsTag.Location = new System.Drawing.Point(347, 136);
		this.txtCodeInCommentsTag.Name = "txtCodeInCommentsTag";
		this.txtCodeInCommentsTag.Size = new System.Drawing.Size(198, 20);
		this.txtCodeInCommentsTag.TabIndex = 25;
		// 
		// label5
		// 
		this.label5.Location = new System.Drawing.Point(8, 139);
		this.label5.Name = "label5";
		this.label5.Size = new System.Drawing.Size(333, 20);
		this.label5.TabIndex = 24;
		this.label5.Text = "Convert code in comments wrapped in the following xml tag:";
		// 
		// chkSuppressNotesAndWarnings
		// 
		this.chkSuppressNotesAndWarnings.Location = new System.Drawing.Point(11, 119);
		this.chkSuppressNotesAndWarnings.Name = "chkSuppressNotesAndWarnings";
		this.chkSuppressNotesAndWarnings.Size = new System.Drawing.Size(288, 20);
		this.chkSuppressNotesAndWarnings.TabIndex = 23;
		this.chkSuppressNotesAndWarnings.Text = "Suppress Instant VB notes and warnings";
		// 
		// chkIntrinsicVBMethods
		// 
		this.chkIntrinsicVBMethods.Location = new System.Drawing.Point(11, 99);
		this.chkIntrinsicVBMethods.Name = "chkIntrinsicVBMethods";
		this.chkIntrinsicVBMethods.Size = new System.Drawing.Size(566, 20);
		this.chkIntrinsicVBMethods.TabIndex = 22;
		this.chkIntrinsicVBMethods.Text = "Convert .NET Trim/TrimStart/TrimEnd/ToUpper/ToLower/Length/ToString to instrinsi" + "c VB methods";
		// 
		// linkMiscHelp
		// 
		this.linkMiscHelp.Image = ((System.Drawing.Image)(resources.GetObject("linkMiscHelp.Image")));
		this.linkMiscHelp.Location = new System.Drawing.Point(564, 140);
		this.linkMiscHelp.Name = "linkMiscHelp";
		this.linkMiscHelp.Size = new System.Drawing.Size(16, 16);
		this.linkMiscHelp.TabIndex = 26;
		this.linkMiscHelp.Click += new System.EventHandler(this.linkMiscHelp_Click);
		// 
		// frmOptions
		// 
		this.AcceptButton = this.cmdOK;
		this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
		this.CancelButton = this.cmdCancel;
		this.ClientSize = new System.Drawing.Size(611, 233);
		this.Controls.Add(this.tabControl1);
		this.Controls.Add(this.cmdCancel);
		this.Controls.Add(this.cmdOK);
		this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
		this.MaximizeBox = false;
		this.MinimizeBox = false;
		this.Name = "frmOptions";
		this.ShowInTaskbar = false;
		this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
		this.Text = "Instant VB Conversion Options";
		this.panel1.ResumeLayout(false);
		this.tabControl1.ResumeLayout(false);
		this.tabPage1.ResumeLayout(false);
		this.tabPage1.PerformLayout();
		this.tabPage3.ResumeLayout(false);
		this.panel4.ResumeLayout(false);
		this.panel3.ResumeLayout(false);
		this.panel2.ResumeLayout(false);
		((System.ComponentModel.ISupportInitialize)(this.numTabSize)).EndInit();
		this.tabPostConversion.ResumeLayout(false);
		((System.ComponentModel.ISupportInitialize)(this.grdPostConversion)).EndInit();
		this.ctxPostConversion.ResumeLayout(false);
		this.tabPage2.ResumeLayout(false);
		this.tabPage2.PerformLayout();
		this.ResumeLayout(false);

	}

	private void cmdCancel_Click(System.Object sender, System.EventArgs e)
	{
		Close();
	}

	private void cmdOK_Click(System.Object sender, System.EventArgs e)
	{
		string sCSharpDirectory = txtDefaultCSharpProjectDirectory.Text.Trim();
		if (sCSharpDirectory.Length > 0)
		{
			if (!System.IO.Directory.Exists(sCSharpDirectory))
			{ // let's see if we can just create it
				try
				{
					System.IO.Directory.CreateDirectory(sCSharpDirectory);
				}
				catch { }
				if (!System.IO.Directory.Exists(sCSharpDirectory))
				{
					MessageBox.Show(this, "The C# Projects directory specified doesn't exist", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
					txtDefaultCSharpProjectDirectory.Focus();
					return;
				}
			}
		}
		string sVBNetDirectory = txtDefaultVBProjectDirectory.Text.Trim();
		if (sVBNetDirectory.Length > 0 && !System.IO.Directory.Exists(sVBNetDirectory))
		{
			MessageBox.Show(this, "The VB.NET Projects directory specified doesn't exist", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
			txtDefaultVBProjectDirectory.Focus();
			return;
		}
		frmConversionWizard.t_sDefaultCSharpProjectDirectory = sCSharpDirectory;
		frmConversionWizard.t_sDefaultVBProjectDirectory = sVBNetDirectory;
		frmConversionWizard.t_bConvertASPPages = chkConvertASPPages.Checked;
		frmConversionWizard.t_bRemoveCommonNamespace = chkRemoveCommonNamespace.Checked;
		frmConversionWizard.t_b2008Target = optTarget2008.Checked;
		frmConversionWizard.t_b2005Target = optTarget2005.Checked;
		frmConversionWizard.t_b2003Target = optTarget2003.Checked;
		frmConversionWizard.t_bConvertConditionalToIIf = chkConvertConditionalToIIf.Checked;
		frmConversionWizard.t_bUseAsNewWhereApplicable = chkUseAsNew.Checked;
		frmConversionWizard.t_bUseShortArrayCreation = chkImplicitArrayCreation.Checked;
		frmConversionWizard.t_bUseIntrinsicVBMethods = chkIntrinsicVBMethods.Checked;
		frmConversionWizard.t_bSuppressCommentsNotesAndWarnings = chkSuppressNotesAndWarnings.Checked;
		frmConversionWizard.t_sCodeInCommentTags = txtCodeInCommentsTag.Text.Trim();
		frmConversionWizard.t_iTabIndent = (int)numTabSize.Value;
		frmConversionWizard.t_bIndentUsingTabs = optTabs.Checked;
		frmConversionWizard.t_bArraySpecifierAfterType = optArraySpecifierAfterType.Checked;
		frmConversionWizard.t_bUseDoWhile = optDoWhileLoop.Checked;
		frmConversionWizard.t_bIncludeNextTags = chkIncludeNextTags.Checked;
		frmConversionWizard.WriteRegistrySettings();
		for (int r = 0; r < grdPostConversion.Rows.Count; r++)
		{
			object oFindText = grdPostConversion[(int)PostConversionTranslateColumns.FindTextColumn, r].Value;
			if ((oFindText != null) && (oFindText.ToString().Length > 0))
			{
				object oReplacementText = grdPostConversion[(int)PostConversionTranslateColumns.ReplacementTextColumn, r].Value;
				if (oReplacementText == null)
				{
					oReplacementText = "";
				}
				// if regex is checked, then let's test out the expression
				bool bActive = (bool)grdPostConversion[(int)PostConversionTranslateColumns.ActiveColumn, r].Value;
				bool bMatchCase = (bool)grdPostConversion[(int)PostConversionTranslateColumns.MatchCaseColumn, r].Value;
				bool bRegex = (bool)grdPostConversion[(int)PostConversionTranslateColumns.RegexColumn, r].Value;
				if (bRegex)
				{
					try
					{
						string sTestString = "abc";
						sTestString = System.Text.RegularExpressions.Regex.Replace(sTestString, oFindText.ToString(), oReplacementText.ToString(), bMatchCase ? System.Text.RegularExpressions.RegexOptions.None : System.Text.RegularExpressions.RegexOptions.IgnoreCase);
					}
					catch
					{
						MessageBox.Show(this, "The regex expression " + oFindText.ToString() + " caused an exception when tested.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
						tabPostConversion.Focus();
						return;
					}
				}
				bool bMatchExactWordsOnly = (bool)grdPostConversion[(int)PostConversionTranslateColumns.MatchWholeWordColumn, r].Value;
				bool bMatchInComments = (bool)grdPostConversion[(int)PostConversionTranslateColumns.MatchInCommentsColumn, r].Value;
				bool bMatchInStringLiterals = (bool)grdPostConversion[(int)PostConversionTranslateColumns.MatchInStringLiteralsColumn, r].Value;
				frmConversionWizard.StringTranslationParams objNewParams = new frmConversionWizard.StringTranslationParams(oFindText.ToString(), oReplacementText.ToString(), bActive, bMatchCase, bMatchExactWordsOnly, bMatchInComments, bMatchInStringLiterals, bRegex);
				frmConversionWizard.AddPostConversionStringReplacement(objNewParams);
			}
		}
		frmConversionWizard.WritePostConversionRegularExpressions();
		Close();
	}

	private void cmdCSharpDirectory_Click(System.Object sender, System.EventArgs e)
	{
		FolderBrowserDialog dlgBrowser = new FolderBrowserDialog();
		dlgBrowser.ShowNewFolderButton = true;
		dlgBrowser.Description = "Select the Default Folder for C# Projects";
		if (dlgBrowser.ShowDialog(this) == DialogResult.OK)
		{
			txtDefaultCSharpProjectDirectory.Text = dlgBrowser.SelectedPath;
		}
	}

	private void cmdVBDirectory_Click(System.Object sender, System.EventArgs e)
	{
		FolderBrowserDialog dlgBrowser = new FolderBrowserDialog();
		dlgBrowser.ShowNewFolderButton = true;
		dlgBrowser.Description = "Select the Default Folder for Converted VB.NET Projects";
		if (dlgBrowser.ShowDialog(this) == DialogResult.OK)
		{
			txtDefaultVBProjectDirectory.Text = dlgBrowser.SelectedPath;
		}
	}

	private void txtDefaultCSharpProjectDirectory_Enter(System.Object sender, System.EventArgs e)
	{
		txtDefaultCSharpProjectDirectory.SelectAll();
	}

	private void txtDefaultVBProjectDirectory_Enter(System.Object sender, System.EventArgs e)
	{
		txtDefaultVBProjectDirectory.SelectAll();
	}

	private void linkMiscHelp_Click(System.Object sender, System.EventArgs e)
	{
		TextHelper.ShowHelpTopic("html\\hs70.htm");
	}

	private void linkProjectOptionsHelp_Click(System.Object sender, System.EventArgs e)
	{
		TextHelper.ShowHelpTopic("html\\hs50.htm");
	}

	private void linkFormattingHelp_Click(System.Object sender, System.EventArgs e)
	{
		TextHelper.ShowHelpTopic("html\\hs60.htm");
	}

	private void linkPostConversion_Click(System.Object sender, System.EventArgs e)
	{
		TextHelper.ShowHelpTopic("html\\hs55.htm");
	}

	private void InitGridColumn(string sHeaderText, int iWidth, int iMaxLength)
	{
		DataGridViewTextBoxColumn dgtxtColumn = new DataGridViewTextBoxColumn();
		dgtxtColumn.HeaderText = sHeaderText;
		if (iWidth == 0)
		{
			dgtxtColumn.Visible = false;
		}
		else
		{
			dgtxtColumn.Width = iWidth;
		}
		dgtxtColumn.MaxInputLength = iMaxLength;
		dgtxtColumn.SortMode = DataGridViewColumnSortMode.Programmatic;
		grdPostConversion.Columns.Add(dgtxtColumn);
	}

	private void InitGridCheckboxColumn(string sHeaderText, int iWidth)
	{
		DataGridViewCheckBoxColumn dgcbColumn = new DataGridViewCheckBoxColumn();
		dgcbColumn.HeaderText = sHeaderText;
		if (iWidth == 0)
		{
			dgcbColumn.Visible = false;
		}
		else
		{
			dgcbColumn.Width = iWidth;
		}
		dgcbColumn.SortMode = DataGridViewColumnSortMode.Programmatic;
		grdPostConversion.Columns.Add(dgcbColumn);
	}

	private void SetupPostConversionGrid()
	{
		grdPostConversion.AllowUserToAddRows = false;
		grdPostConversion.AllowUserToDeleteRows = false;
		grdPostConversion.SelectionMode = DataGridViewSelectionMode.CellSelect;
		grdPostConversion.MultiSelect = false;
		grdPostConversion.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing;
		grdPostConversion.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter;
		grdPostConversion.RowHeadersVisible = false;
		grdPostConversion.EditMode = DataGridViewEditMode.EditOnKeystroke;
		InitGridCheckboxColumn("Active", 40);
		InitGridCheckboxColumn("Regex", 40);
		InitGridColumn("Find Term", 150, 100);
		InitGridColumn("Replacement Term", 150, 100);
		InitGridCheckboxColumn("Match Case", 70);
		InitGridCheckboxColumn("Match Whole Word", 106);
		InitGridCheckboxColumn("Include Comments", 105);
		InitGridCheckboxColumn("Include String Literals", 115);
	}

	private void InitNewEntryRow(int iRow)
	{
		grdPostConversion[(int)PostConversionTranslateColumns.ActiveColumn, iRow].Value = true;
		grdPostConversion[(int)PostConversionTranslateColumns.RegexColumn, iRow].Value = false;
		grdPostConversion[(int)PostConversionTranslateColumns.MatchCaseColumn, iRow].Value = false;
		grdPostConversion[(int)PostConversionTranslateColumns.MatchWholeWordColumn, iRow].Value = false;
		grdPostConversion[(int)PostConversionTranslateColumns.MatchInCommentsColumn, iRow].Value = false;
		grdPostConversion[(int)PostConversionTranslateColumns.MatchInStringLiteralsColumn, iRow].Value = false;
	}

	private void mnuAddRow_Click(object sender, EventArgs e)
	{
		if (grdPostConversion.CurrentRow == null)
		{
			grdPostConversion.Rows.Add(1);
			InitNewEntryRow(0);
		}
		else
		{
			int iIndex = grdPostConversion.CurrentRow.Index;
			grdPostConversion.Rows.Insert(iIndex, 1);
			InitNewEntryRow(iIndex);
		}
	}

	private void mnuDeleteRow_Click(object sender, EventArgs e)
	{
		if (grdPostConversion.CurrentRow != null)
		{
			grdPostConversion.Rows.RemoveAt(grdPostConversion.CurrentRow.Index);
		}
	}

	private void ctxPostConversion_Opening(object sender, System.ComponentModel.CancelEventArgs e)
	{
		if (grdPostConversion.CurrentRow == null)
		{
			mnuDeleteRow.Enabled = false;
		}
		else
		{
			mnuDeleteRow.Enabled = true;
		}
	}

	private void optTarget2005_CheckedChanged(object sender, EventArgs e)
	{
		UpdateCheckBoxState();
	}

	private void optTarget2003_CheckedChanged(object sender, EventArgs e)
	{
		UpdateCheckBoxState();
	}

	private void optTarget2008_CheckedChanged(object sender, EventArgs e)
	{
		UpdateCheckBoxState();
	}

	private void UpdateCheckBoxState()
	{
		if (optTarget2008.Checked)
		{
			chkConvertConditionalToIIf.Enabled = false;
		}
		else if (optTarget2003.Checked || optTarget2005.Checked)
		{
			chkConvertConditionalToIIf.Enabled = true;
		}
		else if (Authenticate.is2008LicenseRestricted)
		{
			chkConvertConditionalToIIf.Enabled = false;
		}
		else
		{
			chkConvertConditionalToIIf.Enabled = true;
		}
	}

	#endregion

}
