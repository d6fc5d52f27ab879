using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using System.IO.IsolatedStorage;
using Microsoft.Win32;
using System.Runtime.CompilerServices;

#pragma warning disable 1591

internal partial class frmMain : System.Windows.Forms.Form
{
	/// <summary>
	/// Layout stays suspended until all controls are set; split panes depend on their Controls.Add
	/// order.
	/// </summary>
	private void InitializeComponent()
	{
		this.components = new System.ComponentModel.Container();
		var resources = new System.ComponentModel.ComponentResourceManager(typeof(frmMain));
		this.tabMain = new System.Windows.Forms.TabControl();
		this.tabPage1 = new System.Windows.Forms.TabPage();
		this.linkNotesWarningsAndTasks = new System.Windows.Forms.LinkLabel();
		this.linkViewConvertedProjectFolder = new System.Windows.Forms.LinkLabel();
		this.linkCompare = new System.Windows.Forms.LinkLabel();
		this.lblOriginalMessages = new System.Windows.Forms.Label();
		this.lblConversionHistory = new System.Windows.Forms.Label();
		this.lsvProjects = new System.Windows.Forms.ListView();
		this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
		this.columnHeader2 = new System.Windows.Forms.ColumnHeader();
		this.columnHeader3 = new System.Windows.Forms.ColumnHeader();
		this.columnHeader4 = new System.Windows.Forms.ColumnHeader();
		this.contextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
		this.mnuLaunchProject = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuViewProjectFolder = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuNotesWarningsAndTasks = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuProjectDeleteFromList = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuClearEntireList = new System.Windows.Forms.ToolStripMenuItem();
		this.linkConvertedProject = new System.Windows.Forms.LinkLabel();
		this.cmdConvertProject = new System.Windows.Forms.Button();
		this.txtCSharpProjectFile = new System.Windows.Forms.TextBox();
		this.txtVBProjectDirectory = new System.Windows.Forms.TextBox();
		this.lblStatus = new System.Windows.Forms.Label();
		this.lblProgress = new System.Windows.Forms.Label();
		this.cmdVBTargetDirectory = new System.Windows.Forms.Button();
		this.cmdCSharpProjectFile = new System.Windows.Forms.Button();
		this.prgConvertProgress = new System.Windows.Forms.ProgressBar();
		this.label1 = new System.Windows.Forms.Label();
		this.label4 = new System.Windows.Forms.Label();
		this.tabPage2 = new System.Windows.Forms.TabPage();
		this.txtVBTarget = new System.Windows.Forms.RichTextBox();
		this.ctxTargetRightClickMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
		this.mnuTargetSelectAndCopyAllRichText = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuTargetSelectAndCopyAllPlainText = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
		this.mnuTargetClear = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuTargetCopy = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuTargetCopyPlain = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
		this.mnuTargetSave = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
		this.mnuTargetFind = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuCompareToOriginal = new System.Windows.Forms.ToolStripMenuItem();
		this.splitter1 = new System.Windows.Forms.Splitter();
		this.txtCSharpSource = new System.Windows.Forms.RichTextBox();
		this.ctxSourceRightClickMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
		this.mnuSourceConvert = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSourceInsertFile = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator12 = new System.Windows.Forms.ToolStripSeparator();
		this.mnuSourceSelectAll = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSourceClear = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator13 = new System.Windows.Forms.ToolStripSeparator();
		this.samplesToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleHidden = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleHiddenArrays = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleBlocks = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleHiddenCasting = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleComments = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleCompoundLines = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleHiddenConditionalCompilation = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleConditionalToIfElse = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleConditionalToIIf = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuHiddenDefaultAccessModsOnTypes = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleHiddenEnums = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleHiddenEventsAndDelegates = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleAssignmentsWithinExpressions = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleFracturedLines = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleCSharp3Test = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleHiddenGeneric = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleHiddenInterfaces = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleHiddenLogical = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleHiddenLoops = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleMethodHeaders = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleHiddenMisc = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleNestedClasses = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleNullableTypes = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleHiddenOO = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleHiddenOverloads = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleRefTypeComparisons = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleHiddenStringLiterals = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleStructures = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleHiddenSwitch = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleHiddenUnsafeCode = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleHiddenUnsignedTypes = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleArrays = new System.Windows.Forms.ToolStripMenuItem();
		this.conditionalStatementsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleConditionalCompilationOne = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleConditionalOperator = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleSwitch = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleGenericClasses = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleGenericMethods = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleInheritanceKeywords = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleInterfaces = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleLogicalExpressions = new System.Windows.Forms.ToolStripMenuItem();
		this.loopsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleForLoops = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleWhileLoops = new System.Windows.Forms.ToolStripMenuItem();
		this.miscToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleAPIFunctions = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleAttributes = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleCasting = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleConditionalCompilationTwo = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleEnums = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleEventsAndDelegates = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleStringLiterals = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleTryCatch = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleOperatorOverloading = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleProperties = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSampleVariableDeclarations = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator14 = new System.Windows.Forms.ToolStripSeparator();
		this.mnuSourceFind = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator21 = new System.Windows.Forms.ToolStripSeparator();
		this.mnuSourceCut = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSourceCopy = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSourcePaste = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuPasteAndConvert = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSourceUndo = new System.Windows.Forms.ToolStripMenuItem();
		this.tabPage4 = new System.Windows.Forms.TabPage();
		this.linkFolderNotesWarningsAndTasks = new System.Windows.Forms.LinkLabel();
		this.linkViewTargetFolder = new System.Windows.Forms.LinkLabel();
		this.lblFolderOriginalMessages = new System.Windows.Forms.Label();
		this.lblFolderConversionHistory = new System.Windows.Forms.Label();
		this.lsvFolders = new System.Windows.Forms.ListView();
		this.columnHeader5 = new System.Windows.Forms.ColumnHeader();
		this.columnHeader6 = new System.Windows.Forms.ColumnHeader();
		this.columnHeader7 = new System.Windows.Forms.ColumnHeader();
		this.columnHeader8 = new System.Windows.Forms.ColumnHeader();
		this.contextMenuStrip2 = new System.Windows.Forms.ContextMenuStrip(this.components);
		this.mnuViewFolder = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuFolderNotesWarningsAndTasks = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuFolderDeleteFromList = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuFolderClearEntireList = new System.Windows.Forms.ToolStripMenuItem();
		this.lblFolderStatus = new System.Windows.Forms.Label();
		this.cmdConvertFolder = new System.Windows.Forms.Button();
		this.txtSourceFolder = new System.Windows.Forms.TextBox();
		this.txtTargetFolder = new System.Windows.Forms.TextBox();
		this.lblFolderProgress = new System.Windows.Forms.Label();
		this.cmdTargetFolder = new System.Windows.Forms.Button();
		this.cmdSourceFolder = new System.Windows.Forms.Button();
		this.prgFolderProgress = new System.Windows.Forms.ProgressBar();
		this.label8 = new System.Windows.Forms.Label();
		this.label9 = new System.Windows.Forms.Label();
		this.tabPage3 = new System.Windows.Forms.TabPage();
		this.txtASPTarget = new System.Windows.Forms.RichTextBox();
		this.ctxASPTargetRightClickMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
		this.mnuASPTargetSelectAll = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator23 = new System.Windows.Forms.ToolStripSeparator();
		this.mnuASPTargetClear = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuASPTargetCopy = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator24 = new System.Windows.Forms.ToolStripSeparator();
		this.mnuASPTargetFind = new System.Windows.Forms.ToolStripMenuItem();
		this.splitter2 = new System.Windows.Forms.Splitter();
		this.txtASPSource = new System.Windows.Forms.RichTextBox();
		this.ctxASPSourceRightClickMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
		this.mnuASPSourceConvert = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuASPSourceInsertFile = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator17 = new System.Windows.Forms.ToolStripSeparator();
		this.mnuASPSourceSelectAll = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuASPSourceClear = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator18 = new System.Windows.Forms.ToolStripSeparator();
		this.mnuASPSourceFind = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator22 = new System.Windows.Forms.ToolStripSeparator();
		this.mnuASPSourceCut = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuASPSourceCopy = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuASPSourcePaste = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuASPPasteAndConvert = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuASPSourceUndo = new System.Windows.Forms.ToolStripMenuItem();
		this.HelpProvider1 = new System.Windows.Forms.HelpProvider();
		this.menuStrip1 = new System.Windows.Forms.MenuStrip();
		this.toolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuMainMenuSave = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator8 = new System.Windows.Forms.ToolStripSeparator();
		this.mnuExit = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripMenuItem2 = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuCut = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuCopy = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuPaste = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuUndo = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator9 = new System.Windows.Forms.ToolStripSeparator();
		this.mnuClear = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSelectVB = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator10 = new System.Windows.Forms.ToolStripSeparator();
		this.mnuMainMenuInsertFile = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator20 = new System.Windows.Forms.ToolStripSeparator();
		this.mnuMainMenuFind = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuMainMenuFindAgain = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripMenuItem3 = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuConversionGroups = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuOptions = new System.Windows.Forms.ToolStripMenuItem();
		this.convertToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuConvertProject = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuConvertSnippet = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuConvertFolder = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuConvertASPSnippet = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuConvertGroup = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuTests = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuInternalTests = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator4 = new System.Windows.Forms.ToolStripSeparator();
		this.mnuASPSamples = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuRJTest = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator6 = new System.Windows.Forms.ToolStripSeparator();
		this.mnuAllProjects = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator16 = new System.Windows.Forms.ToolStripSeparator();
		this.mnuLINQProject = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator25 = new System.Windows.Forms.ToolStripSeparator();
		this.mnu2005BaseClassLibrary = new System.Windows.Forms.ToolStripMenuItem();
		this.mnu2005DataAccess = new System.Windows.Forms.ToolStripMenuItem();
		this.mnu2005WindowsForms = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator5 = new System.Windows.Forms.ToolStripSeparator();
		this.mnuHtmlEditorControl = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuProjectsVSSamples = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuProjectsSDKSamples = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator7 = new System.Windows.Forms.ToolStripSeparator();
		this.mnuProjectsAdvanced = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuProjectsDataAccess = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuProjectsFileAndFramework = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuProjectsLanguageFrameworkAndSecurity = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuProjectsWinForms = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator15 = new System.Windows.Forms.ToolStripSeparator();
		this.mnuProjectsInstantCSharp = new System.Windows.Forms.ToolStripMenuItem();
		this.helpToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuHelpContents = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuSeparatorBeforeUpdates = new System.Windows.Forms.ToolStripSeparator();
		this.mnuUpdates = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStripSeparator11 = new System.Windows.Forms.ToolStripSeparator();
		this.mnuAbout = new System.Windows.Forms.ToolStripMenuItem();
		this.toolStrip1 = new System.Windows.Forms.ToolStrip();
		this.tbConvert = new System.Windows.Forms.ToolStripButton();
		this.tbClear = new System.Windows.Forms.ToolStripButton();
		this.tbGroups = new System.Windows.Forms.ToolStripButton();
		this.tbInsertFile = new System.Windows.Forms.ToolStripButton();
		this.tbSelectAll = new System.Windows.Forms.ToolStripButton();
		this.tbSave = new System.Windows.Forms.ToolStripButton();
		this.tbFind = new System.Windows.Forms.ToolStripButton();
		this.toolStripSeparator19 = new System.Windows.Forms.ToolStripSeparator();
		this.tbOptions = new System.Windows.Forms.ToolStripButton();
		this.tbHelp = new System.Windows.Forms.ToolStripButton();
			this.tabMain.SuspendLayout();
			this.tabPage1.SuspendLayout();
			this.contextMenuStrip1.SuspendLayout();
			this.tabPage2.SuspendLayout();
			this.ctxTargetRightClickMenu.SuspendLayout();
			this.ctxSourceRightClickMenu.SuspendLayout();
			this.tabPage4.SuspendLayout();
			this.contextMenuStrip2.SuspendLayout();
			this.tabPage3.SuspendLayout();
			this.ctxASPTargetRightClickMenu.SuspendLayout();
			this.ctxASPSourceRightClickMenu.SuspendLayout();
			this.menuStrip1.SuspendLayout();
			this.toolStrip1.SuspendLayout();
			this.SuspendLayout();
		//
		// tabMain
		//
		this.tabMain.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
			| System.Windows.Forms.AnchorStyles.Left) 
			| System.Windows.Forms.AnchorStyles.Right));
		this.tabMain.Controls.Add(this.tabPage1);
		this.tabMain.Controls.Add(this.tabPage2);
		this.tabMain.Controls.Add(this.tabPage4);
		this.tabMain.Controls.Add(this.tabPage3);
		this.tabMain.Location = new System.Drawing.Point(8, 63);
		this.tabMain.Name = "tabMain";
		this.tabMain.SelectedIndex = 0;
		this.tabMain.Size = new System.Drawing.Size(744, 399);
		this.tabMain.TabIndex = 0;
			this.tabMain.SelectedIndexChanged += new System.EventHandler(this.tabMain_SelectedIndexChanged);
		//
		// tabPage1
		//
		this.tabPage1.Controls.Add(this.linkNotesWarningsAndTasks);
		this.tabPage1.Controls.Add(this.linkViewConvertedProjectFolder);
		this.tabPage1.Controls.Add(this.linkCompare);
		this.tabPage1.Controls.Add(this.lblOriginalMessages);
		this.tabPage1.Controls.Add(this.lblConversionHistory);
		this.tabPage1.Controls.Add(this.lsvProjects);
		this.tabPage1.Controls.Add(this.linkConvertedProject);
		this.tabPage1.Controls.Add(this.cmdConvertProject);
		this.tabPage1.Controls.Add(this.txtCSharpProjectFile);
		this.tabPage1.Controls.Add(this.txtVBProjectDirectory);
		this.tabPage1.Controls.Add(this.lblStatus);
		this.tabPage1.Controls.Add(this.lblProgress);
		this.tabPage1.Controls.Add(this.cmdVBTargetDirectory);
		this.tabPage1.Controls.Add(this.cmdCSharpProjectFile);
		this.tabPage1.Controls.Add(this.prgConvertProgress);
		this.tabPage1.Controls.Add(this.label1);
		this.tabPage1.Controls.Add(this.label4);
		this.tabPage1.Location = new System.Drawing.Point(4, 22);
		this.tabPage1.Name = "tabPage1";
		this.tabPage1.Size = new System.Drawing.Size(736, 373);
		this.tabPage1.TabIndex = 0;
		this.tabPage1.Text = "Project Converter";
		this.tabPage1.UseVisualStyleBackColor = true;
		//
		// linkNotesWarningsAndTasks
		//
		this.linkNotesWarningsAndTasks.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
		this.linkNotesWarningsAndTasks.BackColor = System.Drawing.Color.Transparent;
		this.linkNotesWarningsAndTasks.Enabled = false;
		this.linkNotesWarningsAndTasks.Location = new System.Drawing.Point(580, 132);
		this.linkNotesWarningsAndTasks.Name = "linkNotesWarningsAndTasks";
		this.linkNotesWarningsAndTasks.Size = new System.Drawing.Size(148, 20);
		this.linkNotesWarningsAndTasks.TabIndex = 10;
		this.linkNotesWarningsAndTasks.TabStop = true;
		this.linkNotesWarningsAndTasks.Text = "Notes, warnings, && tasks";
		this.linkNotesWarningsAndTasks.TextAlign = System.Drawing.ContentAlignment.TopRight;
		this.linkNotesWarningsAndTasks.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.linkNotesWarningsAndTasks_LinkClicked);
		//
		// linkViewConvertedProjectFolder
		//
		this.linkViewConvertedProjectFolder.BackColor = System.Drawing.Color.Transparent;
		this.linkViewConvertedProjectFolder.Enabled = false;
		this.linkViewConvertedProjectFolder.Location = new System.Drawing.Point(8, 132);
		this.linkViewConvertedProjectFolder.Name = "linkViewConvertedProjectFolder";
		this.linkViewConvertedProjectFolder.Size = new System.Drawing.Size(168, 20);
		this.linkViewConvertedProjectFolder.TabIndex = 8;
		this.linkViewConvertedProjectFolder.TabStop = true;
		this.linkViewConvertedProjectFolder.Text = "View converted project folder";
		this.linkViewConvertedProjectFolder.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.linkViewConvertedProjectFolder_LinkClicked);
		//
		// linkCompare
		//
		this.linkCompare.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
		this.linkCompare.BackColor = System.Drawing.Color.Transparent;
		this.linkCompare.Enabled = false;
		this.linkCompare.Location = new System.Drawing.Point(500, 112);
		this.linkCompare.Name = "linkCompare";
		this.linkCompare.Size = new System.Drawing.Size(228, 20);
		this.linkCompare.TabIndex = 9;
		this.linkCompare.TabStop = true;
		this.linkCompare.Text = "Compare converted code to original code";
		this.linkCompare.TextAlign = System.Drawing.ContentAlignment.TopRight;
		this.linkCompare.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.linkCompare_LinkClicked);
		//
		// lblOriginalMessages
		//
		this.lblOriginalMessages.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
		this.lblOriginalMessages.ForeColor = System.Drawing.SystemColors.ControlText;
		this.lblOriginalMessages.Location = new System.Drawing.Point(504, 160);
		this.lblOriginalMessages.Name = "lblOriginalMessages";
		this.lblOriginalMessages.Size = new System.Drawing.Size(224, 16);
		this.lblOriginalMessages.TabIndex = 12;
		this.lblOriginalMessages.Text = "Original Instant VB conversion messages:";
		this.lblOriginalMessages.TextAlign = System.Drawing.ContentAlignment.TopRight;
		//
		// lblConversionHistory
		//
		this.lblConversionHistory.ForeColor = System.Drawing.SystemColors.ControlText;
		this.lblConversionHistory.Location = new System.Drawing.Point(8, 160);
		this.lblConversionHistory.Name = "lblConversionHistory";
		this.lblConversionHistory.Size = new System.Drawing.Size(120, 16);
		this.lblConversionHistory.TabIndex = 11;
		this.lblConversionHistory.Text = "Conversion history:";
		//
		// lsvProjects
		//
		this.lsvProjects.Anchor = (System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
			| System.Windows.Forms.AnchorStyles.Left) 
			| System.Windows.Forms.AnchorStyles.Right);
		this.lsvProjects.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader1,
            this.columnHeader2,
            this.columnHeader3,
            this.columnHeader4});
		this.lsvProjects.ContextMenuStrip = this.contextMenuStrip1;
		this.lsvProjects.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
		this.lsvProjects.Location = new System.Drawing.Point(8, 176);
		this.lsvProjects.MultiSelect = false;
		this.lsvProjects.Name = "lsvProjects";
		this.lsvProjects.Size = new System.Drawing.Size(720, 187);
		this.lsvProjects.Sorting = System.Windows.Forms.SortOrder.Ascending;
		this.lsvProjects.TabIndex = 13;
		this.lsvProjects.UseCompatibleStateImageBehavior = false;
		this.lsvProjects.View = System.Windows.Forms.View.Details;
		//
		// columnHeader1
		//
		this.columnHeader1.Text = "Project";
		this.columnHeader1.Width = 490;
		//
		// columnHeader2
		//
		this.columnHeader2.Text = "Notes";
		this.columnHeader2.Width = 66;
		//
		// columnHeader3
		//
		this.columnHeader3.Text = "Warnings";
		this.columnHeader3.Width = 72;
		//
		// columnHeader4
		//
		this.columnHeader4.Text = "To Do Tasks";
		this.columnHeader4.Width = 81;
		//
		// contextMenuStrip1
		//
		this.contextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuLaunchProject,
            this.mnuViewProjectFolder,
            this.mnuNotesWarningsAndTasks,
            this.mnuProjectDeleteFromList,
            this.mnuClearEntireList});
		this.contextMenuStrip1.Name = "contextMenuStrip1";
		this.contextMenuStrip1.Size = new System.Drawing.Size(275, 114);
			this.contextMenuStrip1.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStrip1_Opening);
		//
		// mnuLaunchProject
		//
		this.mnuLaunchProject.Name = "mnuLaunchProject";
		this.mnuLaunchProject.Size = new System.Drawing.Size(274, 22);
		this.mnuLaunchProject.Text = "&Launch Project";
			this.mnuLaunchProject.Click += new System.EventHandler(this.mnuLaunchProject_Click);
		//
		// mnuViewProjectFolder
		//
		this.mnuViewProjectFolder.Name = "mnuViewProjectFolder";
		this.mnuViewProjectFolder.Size = new System.Drawing.Size(274, 22);
		this.mnuViewProjectFolder.Text = "&View Project Folder...";
			this.mnuViewProjectFolder.Click += new System.EventHandler(this.mnuViewProjectFolder_Click);
		//
		// mnuNotesWarningsAndTasks
		//
		this.mnuNotesWarningsAndTasks.Name = "mnuNotesWarningsAndTasks";
		this.mnuNotesWarningsAndTasks.Size = new System.Drawing.Size(274, 22);
		this.mnuNotesWarningsAndTasks.Text = "&Instant VB Notes, Warnings, && Tasks...";
		this.mnuNotesWarningsAndTasks.Click += new System.EventHandler(this.mnuInstantVBNotesWarningsAndTasks_Click);
		//
		// mnuProjectDeleteFromList
		//
		this.mnuProjectDeleteFromList.Name = "mnuProjectDeleteFromList";
		this.mnuProjectDeleteFromList.Size = new System.Drawing.Size(274, 22);
		this.mnuProjectDeleteFromList.Text = "&Remove from this List";
		this.mnuProjectDeleteFromList.Click += new System.EventHandler(this.mnuProjectDeleteFromList_Click);
		//
		// mnuClearEntireList
		//
		this.mnuClearEntireList.Name = "mnuClearEntireList";
		this.mnuClearEntireList.Size = new System.Drawing.Size(274, 22);
		this.mnuClearEntireList.Text = "&Clear Entire List";
		this.mnuClearEntireList.Click += new System.EventHandler(this.mnuClearEntireList_Click);
		//
		// linkConvertedProject
		//
		this.linkConvertedProject.BackColor = System.Drawing.Color.Transparent;
		this.linkConvertedProject.Enabled = false;
		this.linkConvertedProject.Location = new System.Drawing.Point(8, 112);
		this.linkConvertedProject.Name = "linkConvertedProject";
		this.linkConvertedProject.Size = new System.Drawing.Size(148, 20);
		this.linkConvertedProject.TabIndex = 7;
		this.linkConvertedProject.TabStop = true;
		this.linkConvertedProject.Text = "Launch converted project";
		this.linkConvertedProject.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.linkConvertedProject_LinkClicked);
		//
		// cmdConvertProject
		//
		this.cmdConvertProject.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
		this.cmdConvertProject.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.cmdConvertProject.Location = new System.Drawing.Point(664, 64);
		this.cmdConvertProject.Name = "cmdConvertProject";
		this.cmdConvertProject.Size = new System.Drawing.Size(64, 22);
		this.cmdConvertProject.TabIndex = 6;
		this.cmdConvertProject.Text = "Con&vert";
		this.cmdConvertProject.Click += new System.EventHandler(this.cmdConvertProject_Click);
		//
		// txtCSharpProjectFile
		//
		this.txtCSharpProjectFile.Anchor = (System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
			| System.Windows.Forms.AnchorStyles.Right));
		this.txtCSharpProjectFile.Location = new System.Drawing.Point(126, 8);
		this.txtCSharpProjectFile.Name = "txtCSharpProjectFile";
		this.txtCSharpProjectFile.Size = new System.Drawing.Size(530, 20);
		this.txtCSharpProjectFile.TabIndex = 1;
		this.txtCSharpProjectFile.Enter += new System.EventHandler(this.txtCSharpProjectFile_Enter);
		//
		// txtVBProjectDirectory
		//
		this.txtVBProjectDirectory.Anchor = (System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
			| System.Windows.Forms.AnchorStyles.Right));
		this.txtVBProjectDirectory.Location = new System.Drawing.Point(126, 36);
		this.txtVBProjectDirectory.Name = "txtVBProjectDirectory";
		this.txtVBProjectDirectory.Size = new System.Drawing.Size(530, 20);
		this.txtVBProjectDirectory.TabIndex = 4;
			this.txtVBProjectDirectory.DoubleClick += new System.EventHandler(this.txtVBProjectDirectory_Enter);
		this.txtVBProjectDirectory.Enter += new System.EventHandler(this.txtVBProjectDirectory_Enter);
		//
		// lblStatus
		//
		this.lblStatus.Anchor = (System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
			| System.Windows.Forms.AnchorStyles.Right));
		this.lblStatus.Location = new System.Drawing.Point(8, 92);
		this.lblStatus.Name = "lblStatus";
		this.lblStatus.Size = new System.Drawing.Size(720, 16);
		this.lblStatus.TabIndex = 9;
		//
		// lblProgress
		//
		this.lblProgress.Location = new System.Drawing.Point(8, 68);
		this.lblProgress.Name = "lblProgress";
		this.lblProgress.Size = new System.Drawing.Size(108, 20);
		this.lblProgress.TabIndex = 7;
		this.lblProgress.Text = "Progress:";
		//
		// cmdVBTargetDirectory
		//
		this.cmdVBTargetDirectory.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
		this.cmdVBTargetDirectory.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.cmdVBTargetDirectory.Location = new System.Drawing.Point(664, 36);
		this.cmdVBTargetDirectory.Name = "cmdVBTargetDirectory";
		this.cmdVBTargetDirectory.Size = new System.Drawing.Size(64, 22);
		this.cmdVBTargetDirectory.TabIndex = 5;
		this.cmdVBTargetDirectory.Text = "B&rowse...";
		this.cmdVBTargetDirectory.Click += new System.EventHandler(this.cmdVBTargetDirectory_Click);
		//
		// cmdCSharpProjectFile
		//
		this.cmdCSharpProjectFile.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
		this.cmdCSharpProjectFile.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.cmdCSharpProjectFile.Location = new System.Drawing.Point(664, 8);
		this.cmdCSharpProjectFile.Name = "cmdCSharpProjectFile";
		this.cmdCSharpProjectFile.Size = new System.Drawing.Size(64, 22);
		this.cmdCSharpProjectFile.TabIndex = 2;
		this.cmdCSharpProjectFile.Text = "&Browse...";
		this.cmdCSharpProjectFile.Click += new System.EventHandler(this.cmdCSharpProjectFile_Click);
		//
		// prgConvertProgress
		//
		this.prgConvertProgress.Anchor = (System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
			| System.Windows.Forms.AnchorStyles.Right));
		this.prgConvertProgress.Location = new System.Drawing.Point(126, 64);
		this.prgConvertProgress.Name = "prgConvertProgress";
		this.prgConvertProgress.Size = new System.Drawing.Size(530, 22);
		this.prgConvertProgress.TabIndex = 8;
		//
		// label1
		//
		this.label1.Location = new System.Drawing.Point(8, 40);
		this.label1.Name = "label1";
		this.label1.Size = new System.Drawing.Size(112, 20);
		this.label1.TabIndex = 3;
		this.label1.Text = "VB target &directory:";
		//
		// label4
		//
		this.label4.Location = new System.Drawing.Point(8, 12);
		this.label4.Name = "label4";
		this.label4.Size = new System.Drawing.Size(120, 20);
		this.label4.TabIndex = 0;
		this.label4.Text = "C# &project or solution:";
		//
		// tabPage2
		//
		this.tabPage2.Controls.Add(this.txtVBTarget);
		this.tabPage2.Controls.Add(this.splitter1);
		this.tabPage2.Controls.Add(this.txtCSharpSource);
		this.tabPage2.Location = new System.Drawing.Point(4, 22);
		this.tabPage2.Name = "tabPage2";
		this.tabPage2.Size = new System.Drawing.Size(736, 373);
		this.tabPage2.TabIndex = 1;
		this.tabPage2.Text = "Snippet Converter";
		this.tabPage2.Visible = false;
		//
		// txtVBTarget
		//
		this.txtVBTarget.BackColor = System.Drawing.Color.White;
		this.txtVBTarget.ContextMenuStrip = this.ctxTargetRightClickMenu;
		this.txtVBTarget.Cursor = System.Windows.Forms.Cursors.IBeam;
		this.txtVBTarget.DetectUrls = false;
		this.txtVBTarget.Dock = System.Windows.Forms.DockStyle.Fill;
		this.txtVBTarget.Font = new System.Drawing.Font("Courier New", 10F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.txtVBTarget.HideSelection = false;
		this.txtVBTarget.Location = new System.Drawing.Point(364, 0);
		this.txtVBTarget.MaxLength = 2000000;
		this.txtVBTarget.Name = "txtVBTarget";
		this.txtVBTarget.ReadOnly = true;
		this.txtVBTarget.Size = new System.Drawing.Size(372, 373);
		this.txtVBTarget.TabIndex = 36;
		this.txtVBTarget.Text = "";
		this.txtVBTarget.WordWrap = false;
		this.txtVBTarget.Enter += new System.EventHandler(this.txtVBTarget_Enter);
		//
		// ctxTargetRightClickMenu
		//
		this.ctxTargetRightClickMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuTargetSelectAndCopyAllRichText,
            this.mnuTargetSelectAndCopyAllPlainText,
            this.toolStripSeparator1,
            this.mnuTargetClear,
            this.mnuTargetCopy,
            this.mnuTargetCopyPlain,
            this.toolStripSeparator2,
            this.mnuTargetSave,
            this.toolStripSeparator3,
            this.mnuTargetFind,
            this.mnuCompareToOriginal});
		this.ctxTargetRightClickMenu.Name = "contextMenuStrip1";
		this.ctxTargetRightClickMenu.Size = new System.Drawing.Size(315, 198);
		//
		// mnuTargetSelectAndCopyAllRichText
		//
		this.mnuTargetSelectAndCopyAllRichText.Image = ((System.Drawing.Image)(resources.GetObject("mnuTargetSelectAndCopyAllRichText.Image")));
		this.mnuTargetSelectAndCopyAllRichText.Name = "mnuTargetSelectAndCopyAllRichText";
		this.mnuTargetSelectAndCopyAllRichText.Size = new System.Drawing.Size(314, 22);
		this.mnuTargetSelectAndCopyAllRichText.Text = "Select && Copy All &Rich Text";
		this.mnuTargetSelectAndCopyAllRichText.Click += new System.EventHandler(this.mnuTargetSelectAndCopyAllRichText_Click);
		//
		// mnuTargetSelectAndCopyAllPlainText
		//
		this.mnuTargetSelectAndCopyAllPlainText.Name = "mnuTargetSelectAndCopyAllPlainText";
		this.mnuTargetSelectAndCopyAllPlainText.Size = new System.Drawing.Size(314, 22);
		this.mnuTargetSelectAndCopyAllPlainText.Text = "Select && Copy All Plain Text";
		this.mnuTargetSelectAndCopyAllPlainText.Click += new System.EventHandler(this.mnuTargetSelectAndCopyAllPlainText_Click);
		//
		// toolStripSeparator1
		//
		this.toolStripSeparator1.Name = "toolStripSeparator1";
		this.toolStripSeparator1.Size = new System.Drawing.Size(311, 6);
		//
		// mnuTargetClear
		//
		this.mnuTargetClear.Name = "mnuTargetClear";
		this.mnuTargetClear.Size = new System.Drawing.Size(314, 22);
			this.mnuTargetClear.Text = "C&lear";
			this.mnuTargetClear.Click += new System.EventHandler(this.mnuTargetClear_Click);
		//
		// mnuTargetCopy
		//
		this.mnuTargetCopy.Name = "mnuTargetCopy";
		this.mnuTargetCopy.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.C | System.Windows.Forms.Keys.Control));
		this.mnuTargetCopy.Size = new System.Drawing.Size(314, 22);
		this.mnuTargetCopy.Text = "&Copy Selected Rich Text";
		this.mnuTargetCopy.Click += new System.EventHandler(this.mnuTargetCopy_Click);
		//
		// mnuTargetCopyPlain
		//
		this.mnuTargetCopyPlain.Name = "mnuTargetCopyPlain";
		this.mnuTargetCopyPlain.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.P | System.Windows.Forms.Keys.Control));
		this.mnuTargetCopyPlain.Size = new System.Drawing.Size(314, 22);
		this.mnuTargetCopyPlain.Text = "Copy Selected Plain &Text";
		this.mnuTargetCopyPlain.Click += new System.EventHandler(this.mnuTargetCopyPlain_Click);
		//
		// toolStripSeparator2
		//
		this.toolStripSeparator2.Name = "toolStripSeparator2";
		this.toolStripSeparator2.Size = new System.Drawing.Size(311, 6);
		//
		// mnuTargetSave
		//
		this.mnuTargetSave.Image = ((System.Drawing.Image)(resources.GetObject("mnuTargetSave.Image")));
		this.mnuTargetSave.Name = "mnuTargetSave";
		this.mnuTargetSave.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.S | System.Windows.Forms.Keys.Control));
		this.mnuTargetSave.Size = new System.Drawing.Size(314, 22);
		this.mnuTargetSave.Text = "&Save...";
			this.mnuTargetSave.Click += new System.EventHandler(this.mnuTargetSave_Click);
		//
		// toolStripSeparator3
		//
		this.toolStripSeparator3.Name = "toolStripSeparator3";
		this.toolStripSeparator3.Size = new System.Drawing.Size(311, 6);
		//
		// mnuTargetFind
		//
		this.mnuTargetFind.Image = ((System.Drawing.Image)(resources.GetObject("mnuTargetFind.Image")));
		this.mnuTargetFind.Name = "mnuTargetFind";
		this.mnuTargetFind.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.F | System.Windows.Forms.Keys.Control));
		this.mnuTargetFind.Size = new System.Drawing.Size(314, 22);
		this.mnuTargetFind.Text = "&Find...";
		this.mnuTargetFind.Click += new System.EventHandler(this.mnuTargetFind_Click);
		//
		// mnuCompareToOriginal
		//
		this.mnuCompareToOriginal.Name = "mnuCompareToOriginal";
		this.mnuCompareToOriginal.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.O | System.Windows.Forms.Keys.Control));
		this.mnuCompareToOriginal.Size = new System.Drawing.Size(314, 22);
		this.mnuCompareToOriginal.Text = "Scroll &Original Code to Same Position";
		this.mnuCompareToOriginal.Click += new System.EventHandler(this.mnuCompareToOriginal_Click);
		//
		// splitter1
		//
		this.splitter1.BackColor = System.Drawing.SystemColors.Control;
		this.splitter1.Location = new System.Drawing.Point(360, 0);
		this.splitter1.Name = "splitter1";
		this.splitter1.Size = new System.Drawing.Size(4, 373);
		this.splitter1.TabIndex = 35;
		this.splitter1.TabStop = false;
		//
		// txtCSharpSource
		//
		this.txtCSharpSource.AcceptsTab = true;
		this.txtCSharpSource.BackColor = System.Drawing.Color.White;
		this.txtCSharpSource.ContextMenuStrip = this.ctxSourceRightClickMenu;
		this.txtCSharpSource.DetectUrls = false;
		this.txtCSharpSource.Dock = System.Windows.Forms.DockStyle.Left;
		this.txtCSharpSource.Font = new System.Drawing.Font("Courier New", 10F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.txtCSharpSource.HideSelection = false;
		this.txtCSharpSource.Location = new System.Drawing.Point(0, 0);
		this.txtCSharpSource.MaxLength = 2000000;
		this.txtCSharpSource.Name = "txtCSharpSource";
		this.txtCSharpSource.Size = new System.Drawing.Size(360, 373);
		this.txtCSharpSource.TabIndex = 34;
		this.txtCSharpSource.Text = "";
		this.txtCSharpSource.WordWrap = false;
		this.txtCSharpSource.Enter += new System.EventHandler(this.txtCSharpSource_Enter);
		//
		// ctxSourceRightClickMenu
		//
		this.ctxSourceRightClickMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuSourceConvert,
            this.mnuSourceInsertFile,
            this.toolStripSeparator12,
            this.mnuSourceSelectAll,
            this.mnuSourceClear,
            this.toolStripSeparator13,
            this.samplesToolStripMenuItem,
            this.toolStripSeparator14,
            this.mnuSourceFind,
            this.toolStripSeparator21,
            this.mnuSourceCut,
            this.mnuSourceCopy,
            this.mnuSourcePaste,
            this.mnuPasteAndConvert,
            this.mnuSourceUndo});
		this.ctxSourceRightClickMenu.Name = "ctxSourceRightClickMenu";
		this.ctxSourceRightClickMenu.Size = new System.Drawing.Size(200, 270);
		//
		// mnuSourceConvert
		//
		this.mnuSourceConvert.Image = ((System.Drawing.Image)(resources.GetObject("mnuSourceConvert.Image")));
		this.mnuSourceConvert.Name = "mnuSourceConvert";
		this.mnuSourceConvert.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.S | System.Windows.Forms.Keys.Control));
		this.mnuSourceConvert.Size = new System.Drawing.Size(199, 22);
		this.mnuSourceConvert.Text = "Con&vert Snippet";
		this.mnuSourceConvert.Click += new System.EventHandler(this.mnuConvertSnippet_Click);
		//
		// mnuSourceInsertFile
		//
		this.mnuSourceInsertFile.Image = ((System.Drawing.Image)(resources.GetObject("mnuSourceInsertFile.Image")));
		this.mnuSourceInsertFile.Name = "mnuSourceInsertFile";
		this.mnuSourceInsertFile.Size = new System.Drawing.Size(199, 22);
		this.mnuSourceInsertFile.Text = "&Insert File...";
		this.mnuSourceInsertFile.Click += new System.EventHandler(this.mnuInsertFile_Click);
		//
		// toolStripSeparator12
		//
		this.toolStripSeparator12.Name = "toolStripSeparator12";
		this.toolStripSeparator12.Size = new System.Drawing.Size(196, 6);
		//
		// mnuSourceSelectAll
		//
		this.mnuSourceSelectAll.Name = "mnuSourceSelectAll";
		this.mnuSourceSelectAll.Size = new System.Drawing.Size(199, 22);
		this.mnuSourceSelectAll.Text = "Select && Copy &All";
		this.mnuSourceSelectAll.Click += new System.EventHandler(this.mnuSourceSelectAll_Click);
		//
		// mnuSourceClear
		//
		this.mnuSourceClear.Name = "mnuSourceClear";
		this.mnuSourceClear.Size = new System.Drawing.Size(199, 22);
		this.mnuSourceClear.Text = "C&lear";
			this.mnuSourceClear.Click += new System.EventHandler(this.mnuSourceClear_Click);
		//
		// toolStripSeparator13
		//
		this.toolStripSeparator13.Name = "toolStripSeparator13";
		this.toolStripSeparator13.Size = new System.Drawing.Size(196, 6);
		//
		// samplesToolStripMenuItem
		//
		this.samplesToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuSampleHidden,
            this.mnuSampleArrays,
            this.conditionalStatementsToolStripMenuItem,
            this.mnuSampleGenericClasses,
            this.mnuSampleGenericMethods,
            this.mnuSampleInheritanceKeywords,
            this.mnuSampleInterfaces,
            this.mnuSampleLogicalExpressions,
            this.loopsToolStripMenuItem,
            this.miscToolStripMenuItem,
            this.mnuSampleOperatorOverloading,
            this.mnuSampleProperties,
            this.mnuSampleVariableDeclarations});
		this.samplesToolStripMenuItem.Name = "samplesToolStripMenuItem";
		this.samplesToolStripMenuItem.Size = new System.Drawing.Size(199, 22);
		this.samplesToolStripMenuItem.Text = "&Samples";
		//
		// mnuSampleHidden
		//
		this.mnuSampleHidden.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuSampleHiddenArrays,
            this.mnuSampleBlocks,
            this.mnuSampleHiddenCasting,
            this.mnuSampleComments,
            this.mnuSampleCompoundLines,
            this.mnuSampleHiddenConditionalCompilation,
            this.mnuSampleConditionalToIfElse,
            this.mnuSampleConditionalToIIf,
            this.mnuHiddenDefaultAccessModsOnTypes,
            this.mnuSampleHiddenEnums,
            this.mnuSampleHiddenEventsAndDelegates,
            this.mnuSampleAssignmentsWithinExpressions,
            this.mnuSampleFracturedLines,
            this.mnuSampleCSharp3Test,
            this.mnuSampleHiddenGeneric,
            this.mnuSampleHiddenInterfaces,
            this.mnuSampleHiddenLogical,
            this.mnuSampleHiddenLoops,
            this.mnuSampleMethodHeaders,
            this.mnuSampleHiddenMisc,
            this.mnuSampleNestedClasses,
            this.mnuSampleNullableTypes,
            this.mnuSampleHiddenOO,
            this.mnuSampleHiddenOverloads,
            this.mnuSampleRefTypeComparisons,
            this.mnuSampleHiddenStringLiterals,
            this.mnuSampleStructures,
            this.mnuSampleHiddenSwitch,
            this.mnuSampleHiddenUnsafeCode,
            this.mnuSampleHiddenUnsignedTypes});
		this.mnuSampleHidden.Name = "mnuSampleHidden";
		this.mnuSampleHidden.Size = new System.Drawing.Size(198, 22);
		this.mnuSampleHidden.Text = "Hidden";
		//
		// mnuSampleHiddenArrays
		//
		this.mnuSampleHiddenArrays.Name = "mnuSampleHiddenArrays";
		this.mnuSampleHiddenArrays.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleHiddenArrays.Text = "Arrays";
		this.mnuSampleHiddenArrays.Click += new System.EventHandler(this.mnuSampleHiddenArrays_Click);
		//
		// mnuSampleBlocks
		//
		this.mnuSampleBlocks.Name = "mnuSampleBlocks";
		this.mnuSampleBlocks.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleBlocks.Text = "Blocks";
		this.mnuSampleBlocks.Click += new System.EventHandler(this.mnuSampleBlocks_Click);
		//
		// mnuSampleHiddenCasting
		//
		this.mnuSampleHiddenCasting.Name = "mnuSampleHiddenCasting";
		this.mnuSampleHiddenCasting.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleHiddenCasting.Text = "Casting";
		this.mnuSampleHiddenCasting.Click += new System.EventHandler(this.mnuSampleHiddenCasting_Click);
		//
		// mnuSampleComments
		//
		this.mnuSampleComments.Name = "mnuSampleComments";
		this.mnuSampleComments.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleComments.Text = "Comments";
		this.mnuSampleComments.Click += new System.EventHandler(this.mnuSampleComments_Click);
		//
		// mnuSampleCompoundLines
		//
		this.mnuSampleCompoundLines.Name = "mnuSampleCompoundLines";
		this.mnuSampleCompoundLines.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleCompoundLines.Text = "Compound Lines";
		this.mnuSampleCompoundLines.Click += new System.EventHandler(this.mnuSampleCompoundLines_Click);
		//
		// mnuSampleHiddenConditionalCompilation
		//
		this.mnuSampleHiddenConditionalCompilation.Name = "mnuSampleHiddenConditionalCompilation";
		this.mnuSampleHiddenConditionalCompilation.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleHiddenConditionalCompilation.Text = "Conditional Compilation";
		this.mnuSampleHiddenConditionalCompilation.Click += new System.EventHandler(this.mnuSampleHiddenConditionalCompilation_Click);
		//
		// mnuSampleConditionalToIfElse
		//
		this.mnuSampleConditionalToIfElse.Name = "mnuSampleConditionalToIfElse";
		this.mnuSampleConditionalToIfElse.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleConditionalToIfElse.Text = "Conditional to IfElse";
		this.mnuSampleConditionalToIfElse.Click += new System.EventHandler(this.mnuSampleConditionalToIfElse_Click);
		//
		// mnuSampleConditionalToIIf
		//
		this.mnuSampleConditionalToIIf.Name = "mnuSampleConditionalToIIf";
		this.mnuSampleConditionalToIIf.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleConditionalToIIf.Text = "Conditional to IIf";
		this.mnuSampleConditionalToIIf.Click += new System.EventHandler(this.mnuSampleConditionalToIIf_Click);
		//
		// mnuHiddenDefaultAccessModsOnTypes
		//
		this.mnuHiddenDefaultAccessModsOnTypes.Name = "mnuHiddenDefaultAccessModsOnTypes";
		this.mnuHiddenDefaultAccessModsOnTypes.Size = new System.Drawing.Size(255, 22);
		this.mnuHiddenDefaultAccessModsOnTypes.Text = "Default Access Modifiers on Types";
		this.mnuHiddenDefaultAccessModsOnTypes.Click += new System.EventHandler(this.mnuHiddenDefaultAccessModsOnTypes_Click);
		//
		// mnuSampleHiddenEnums
		//
		this.mnuSampleHiddenEnums.Name = "mnuSampleHiddenEnums";
		this.mnuSampleHiddenEnums.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleHiddenEnums.Text = "Enums";
		this.mnuSampleHiddenEnums.Click += new System.EventHandler(this.mnuSampleHiddenEnums_Click);
		//
		// mnuSampleHiddenEventsAndDelegates
		//
		this.mnuSampleHiddenEventsAndDelegates.Name = "mnuSampleHiddenEventsAndDelegates";
		this.mnuSampleHiddenEventsAndDelegates.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleHiddenEventsAndDelegates.Text = "Events && Delegates";
		this.mnuSampleHiddenEventsAndDelegates.Click += new System.EventHandler(this.mnuSampleHiddenEventsAndDelegates_Click);
		//
		// mnuSampleAssignmentsWithinExpressions
		//
		this.mnuSampleAssignmentsWithinExpressions.Name = "mnuSampleAssignmentsWithinExpressions";
		this.mnuSampleAssignmentsWithinExpressions.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleAssignmentsWithinExpressions.Text = "Assignments within Expressions";
		this.mnuSampleAssignmentsWithinExpressions.Click += new System.EventHandler(this.mnuSampleAssignmentsWithinExpressions_Click);
		//
		// mnuSampleFracturedLines
		//
		this.mnuSampleFracturedLines.Name = "mnuSampleFracturedLines";
		this.mnuSampleFracturedLines.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleFracturedLines.Text = "Fractured Lines";
		this.mnuSampleFracturedLines.Click += new System.EventHandler(this.mnuSampleFracturedLines_Click);
		//
		// mnuSampleCSharp3Test
		//
		this.mnuSampleCSharp3Test.Name = "mnuSampleCSharp3Test";
		this.mnuSampleCSharp3Test.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleCSharp3Test.Text = "C#3";
		this.mnuSampleCSharp3Test.Click += new System.EventHandler(this.mnuSampleCSharp3Test_Click);
		//
		// mnuSampleHiddenGeneric
		//
		this.mnuSampleHiddenGeneric.Name = "mnuSampleHiddenGeneric";
		this.mnuSampleHiddenGeneric.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleHiddenGeneric.Text = "Generic Misc";
		this.mnuSampleHiddenGeneric.Click += new System.EventHandler(this.mnuSampleHiddenGeneric_Click);
		//
		// mnuSampleHiddenInterfaces
		//
		this.mnuSampleHiddenInterfaces.Name = "mnuSampleHiddenInterfaces";
		this.mnuSampleHiddenInterfaces.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleHiddenInterfaces.Text = "Interfaces";
		this.mnuSampleHiddenInterfaces.Click += new System.EventHandler(this.mnuSampleHiddenInterfaces_Click);
		//
		// mnuSampleHiddenLogical
		//
		this.mnuSampleHiddenLogical.Name = "mnuSampleHiddenLogical";
		this.mnuSampleHiddenLogical.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleHiddenLogical.Text = "Logical";
		this.mnuSampleHiddenLogical.Click += new System.EventHandler(this.mnuSampleHiddenLogical_Click);
		//
		// mnuSampleHiddenLoops
		//
		this.mnuSampleHiddenLoops.Name = "mnuSampleHiddenLoops";
		this.mnuSampleHiddenLoops.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleHiddenLoops.Text = "Loops";
		this.mnuSampleHiddenLoops.Click += new System.EventHandler(this.mnuSampleHiddenLoops_Click);
		//
		// mnuSampleMethodHeaders
		//
		this.mnuSampleMethodHeaders.Name = "mnuSampleMethodHeaders";
		this.mnuSampleMethodHeaders.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleMethodHeaders.Text = "Method Headers";
		this.mnuSampleMethodHeaders.Click += new System.EventHandler(this.mnuSampleHiddenFor_Click);
		//
		// mnuSampleHiddenMisc
		//
		this.mnuSampleHiddenMisc.Name = "mnuSampleHiddenMisc";
		this.mnuSampleHiddenMisc.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleHiddenMisc.Text = "Misc";
		this.mnuSampleHiddenMisc.Click += new System.EventHandler(this.mnuSampleHiddenMisc_Click);
		//
		// mnuSampleNestedClasses
		//
		this.mnuSampleNestedClasses.Name = "mnuSampleNestedClasses";
		this.mnuSampleNestedClasses.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleNestedClasses.Text = "Nested Classes";
		this.mnuSampleNestedClasses.Click += new System.EventHandler(this.mnuSampleNestedClasses_Click);
		//
		// mnuSampleNullableTypes
		//
		this.mnuSampleNullableTypes.Name = "mnuSampleNullableTypes";
		this.mnuSampleNullableTypes.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleNullableTypes.Text = "Nullable Types";
		this.mnuSampleNullableTypes.Click += new System.EventHandler(this.mnuSampleNullableTypes_Click);
		//
		// mnuSampleHiddenOO
		//
		this.mnuSampleHiddenOO.Name = "mnuSampleHiddenOO";
		this.mnuSampleHiddenOO.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleHiddenOO.Text = "OO";
		this.mnuSampleHiddenOO.Click += new System.EventHandler(this.mnuSampleHiddenOO_Click);
		//
		// mnuSampleHiddenOverloads
		//
		this.mnuSampleHiddenOverloads.Name = "mnuSampleHiddenOverloads";
		this.mnuSampleHiddenOverloads.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleHiddenOverloads.Text = "Overloads";
		this.mnuSampleHiddenOverloads.Click += new System.EventHandler(this.mnuSampleHiddenOverloads_Click);
		//
		// mnuSampleRefTypeComparisons
		//
		this.mnuSampleRefTypeComparisons.Name = "mnuSampleRefTypeComparisons";
		this.mnuSampleRefTypeComparisons.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleRefTypeComparisons.Text = "Reference Type Comparisons";
		this.mnuSampleRefTypeComparisons.Click += new System.EventHandler(this.mnuSampleRefTypeComparisons_Click);
		//
		// mnuSampleHiddenStringLiterals
		//
		this.mnuSampleHiddenStringLiterals.Name = "mnuSampleHiddenStringLiterals";
		this.mnuSampleHiddenStringLiterals.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleHiddenStringLiterals.Text = "String Literals";
		this.mnuSampleHiddenStringLiterals.Click += new System.EventHandler(this.mnuSampleHiddenStringLiterals_Click);
		//
		// mnuSampleStructures
		//
		this.mnuSampleStructures.Name = "mnuSampleStructures";
		this.mnuSampleStructures.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleStructures.Text = "Structures";
		this.mnuSampleStructures.Click += new System.EventHandler(this.mnuSampleStructures_Click);
		//
		// mnuSampleHiddenSwitch
		//
		this.mnuSampleHiddenSwitch.Name = "mnuSampleHiddenSwitch";
		this.mnuSampleHiddenSwitch.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleHiddenSwitch.Text = "Switch";
		this.mnuSampleHiddenSwitch.Click += new System.EventHandler(this.mnuSampleHiddenSwitch_Click);
		//
		// mnuSampleHiddenUnsafeCode
		//
		this.mnuSampleHiddenUnsafeCode.Name = "mnuSampleHiddenUnsafeCode";
		this.mnuSampleHiddenUnsafeCode.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleHiddenUnsafeCode.Text = "Unsafe Code";
		this.mnuSampleHiddenUnsafeCode.Click += new System.EventHandler(this.mnuSampleHiddenUnsafeCode_Click);
		//
		// mnuSampleHiddenUnsignedTypes
		//
		this.mnuSampleHiddenUnsignedTypes.Name = "mnuSampleHiddenUnsignedTypes";
		this.mnuSampleHiddenUnsignedTypes.Size = new System.Drawing.Size(255, 22);
		this.mnuSampleHiddenUnsignedTypes.Text = "Unsigned Types";
		this.mnuSampleHiddenUnsignedTypes.Click += new System.EventHandler(this.mnuSampleHiddenUnsignedTypes_Click);
		//
		// mnuSampleArrays
		//
		this.mnuSampleArrays.Name = "mnuSampleArrays";
		this.mnuSampleArrays.Size = new System.Drawing.Size(198, 22);
		this.mnuSampleArrays.Text = "&Arrays";
		this.mnuSampleArrays.Click += new System.EventHandler(this.mnuSampleArrays_Click);
		//
		// conditionalStatementsToolStripMenuItem
		//
		this.conditionalStatementsToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuSampleConditionalCompilationOne,
            this.mnuSampleConditionalOperator,
            this.mnuSampleSwitch});
		this.conditionalStatementsToolStripMenuItem.Name = "conditionalStatementsToolStripMenuItem";
		this.conditionalStatementsToolStripMenuItem.Size = new System.Drawing.Size(198, 22);
		this.conditionalStatementsToolStripMenuItem.Text = "&Conditional Statements";
		//
		// mnuSampleConditionalCompilationOne
		//
		this.mnuSampleConditionalCompilationOne.Name = "mnuSampleConditionalCompilationOne";
		this.mnuSampleConditionalCompilationOne.Size = new System.Drawing.Size(205, 22);
		this.mnuSampleConditionalCompilationOne.Text = "&Conditional Compilation";
		this.mnuSampleConditionalCompilationOne.Click += new System.EventHandler(this.mnuSampleConditionalCompilation_Click);
		//
		// mnuSampleConditionalOperator
		//
		this.mnuSampleConditionalOperator.Name = "mnuSampleConditionalOperator";
		this.mnuSampleConditionalOperator.Size = new System.Drawing.Size(205, 22);
		this.mnuSampleConditionalOperator.Text = "Conditional &Operator";
		this.mnuSampleConditionalOperator.Click += new System.EventHandler(this.mnuSampleConditionalOperator_Click);
		//
		// mnuSampleSwitch
		//
		this.mnuSampleSwitch.Name = "mnuSampleSwitch";
		this.mnuSampleSwitch.Size = new System.Drawing.Size(205, 22);
		this.mnuSampleSwitch.Text = "&Switch";
		this.mnuSampleSwitch.Click += new System.EventHandler(this.mnuSampleSwitch_Click);
		//
		// mnuSampleGenericClasses
		//
		this.mnuSampleGenericClasses.Name = "mnuSampleGenericClasses";
		this.mnuSampleGenericClasses.Size = new System.Drawing.Size(198, 22);
		this.mnuSampleGenericClasses.Text = "&Generic Classes";
		this.mnuSampleGenericClasses.Click += new System.EventHandler(this.mnuSampleGenericClasses_Click);
		//
		// mnuSampleGenericMethods
		//
		this.mnuSampleGenericMethods.Name = "mnuSampleGenericMethods";
		this.mnuSampleGenericMethods.Size = new System.Drawing.Size(198, 22);
		this.mnuSampleGenericMethods.Text = "Generic Methods";
		this.mnuSampleGenericMethods.Click += new System.EventHandler(this.mnuSampleGenericMethods_Click);
		//
		// mnuSampleInheritanceKeywords
		//
		this.mnuSampleInheritanceKeywords.Name = "mnuSampleInheritanceKeywords";
		this.mnuSampleInheritanceKeywords.Size = new System.Drawing.Size(198, 22);
		this.mnuSampleInheritanceKeywords.Text = "&Inheritance";
		this.mnuSampleInheritanceKeywords.Click += new System.EventHandler(this.mnuSampleInheritanceKeywords_Click);
		//
		// mnuSampleInterfaces
		//
		this.mnuSampleInterfaces.Name = "mnuSampleInterfaces";
		this.mnuSampleInterfaces.Size = new System.Drawing.Size(198, 22);
		this.mnuSampleInterfaces.Text = "Inter&faces";
		this.mnuSampleInterfaces.Click += new System.EventHandler(this.mnuSampleInterfaces_Click);
		//
		// mnuSampleLogicalExpressions
		//
		this.mnuSampleLogicalExpressions.Name = "mnuSampleLogicalExpressions";
		this.mnuSampleLogicalExpressions.Size = new System.Drawing.Size(198, 22);
		this.mnuSampleLogicalExpressions.Text = "Logical &Expressions";
		this.mnuSampleLogicalExpressions.Click += new System.EventHandler(this.mnuSampleLogicalExpressions_Click);
		//
		// loopsToolStripMenuItem
		//
		this.loopsToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuSampleForLoops,
            this.mnuSampleWhileLoops});
		this.loopsToolStripMenuItem.Name = "loopsToolStripMenuItem";
		this.loopsToolStripMenuItem.Size = new System.Drawing.Size(198, 22);
		this.loopsToolStripMenuItem.Text = "&Loops";
		//
		// mnuSampleForLoops
		//
		this.mnuSampleForLoops.Name = "mnuSampleForLoops";
		this.mnuSampleForLoops.Size = new System.Drawing.Size(139, 22);
		this.mnuSampleForLoops.Text = "&For Loops";
		this.mnuSampleForLoops.Click += new System.EventHandler(this.mnuSampleForLoops_Click);
		//
		// mnuSampleWhileLoops
		//
		this.mnuSampleWhileLoops.Name = "mnuSampleWhileLoops";
		this.mnuSampleWhileLoops.Size = new System.Drawing.Size(139, 22);
		this.mnuSampleWhileLoops.Text = "&While Loops";
		this.mnuSampleWhileLoops.Click += new System.EventHandler(this.mnuSampleWhileLoops_Click);
		//
		// miscToolStripMenuItem
		//
		this.miscToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuSampleAPIFunctions,
            this.mnuSampleAttributes,
            this.mnuSampleCasting,
            this.mnuSampleConditionalCompilationTwo,
            this.mnuSampleEnums,
            this.mnuSampleEventsAndDelegates,
            this.mnuSampleStringLiterals,
            this.mnuSampleTryCatch});
		this.miscToolStripMenuItem.Name = "miscToolStripMenuItem";
		this.miscToolStripMenuItem.Size = new System.Drawing.Size(198, 22);
		this.miscToolStripMenuItem.Text = "&Misc";
		//
		// mnuSampleAPIFunctions
		//
		this.mnuSampleAPIFunctions.Name = "mnuSampleAPIFunctions";
		this.mnuSampleAPIFunctions.Size = new System.Drawing.Size(205, 22);
		this.mnuSampleAPIFunctions.Text = "API &Functions";
		this.mnuSampleAPIFunctions.Click += new System.EventHandler(this.mnuSampleAPIFunctions_Click);
		//
		// mnuSampleAttributes
		//
		this.mnuSampleAttributes.Name = "mnuSampleAttributes";
		this.mnuSampleAttributes.Size = new System.Drawing.Size(205, 22);
		this.mnuSampleAttributes.Text = "&Attributes";
		this.mnuSampleAttributes.Click += new System.EventHandler(this.mnuSampleAttributes_Click);
		//
		// mnuSampleCasting
		//
		this.mnuSampleCasting.Name = "mnuSampleCasting";
		this.mnuSampleCasting.Size = new System.Drawing.Size(205, 22);
		this.mnuSampleCasting.Text = "&Casting";
		this.mnuSampleCasting.Click += new System.EventHandler(this.mnuSampleCasting_Click);
		//
		// mnuSampleConditionalCompilationTwo
		//
		this.mnuSampleConditionalCompilationTwo.Name = "mnuSampleConditionalCompilationTwo";
		this.mnuSampleConditionalCompilationTwo.Size = new System.Drawing.Size(205, 22);
		this.mnuSampleConditionalCompilationTwo.Text = "C&onditional Compilation";
		this.mnuSampleConditionalCompilationTwo.Click += new System.EventHandler(this.mnuSampleConditionalCompilationTwo_Click);
		//
		// mnuSampleEnums
		//
		this.mnuSampleEnums.Name = "mnuSampleEnums";
		this.mnuSampleEnums.Size = new System.Drawing.Size(205, 22);
		this.mnuSampleEnums.Text = "&Enums";
		this.mnuSampleEnums.Click += new System.EventHandler(this.mnuSampleEnums_Click);
		//
		// mnuSampleEventsAndDelegates
		//
		this.mnuSampleEventsAndDelegates.Name = "mnuSampleEventsAndDelegates";
		this.mnuSampleEventsAndDelegates.Size = new System.Drawing.Size(205, 22);
		this.mnuSampleEventsAndDelegates.Text = "E&vents && Delegates";
		this.mnuSampleEventsAndDelegates.Click += new System.EventHandler(this.mnuSampleEventsAndDelegates_Click);
		//
		// mnuSampleStringLiterals
		//
		this.mnuSampleStringLiterals.Name = "mnuSampleStringLiterals";
		this.mnuSampleStringLiterals.Size = new System.Drawing.Size(205, 22);
		this.mnuSampleStringLiterals.Text = "&Strings Literals";
		this.mnuSampleStringLiterals.Click += new System.EventHandler(this.mnuSampleStringLiterals_Click);
		//
		// mnuSampleTryCatch
		//
		this.mnuSampleTryCatch.Name = "mnuSampleTryCatch";
		this.mnuSampleTryCatch.Size = new System.Drawing.Size(205, 22);
		this.mnuSampleTryCatch.Text = "&Try-Catch-Finally";
		this.mnuSampleTryCatch.Click += new System.EventHandler(this.mnuSampleTryCatch_Click);
		//
		// mnuSampleOperatorOverloading
		//
		this.mnuSampleOperatorOverloading.Name = "mnuSampleOperatorOverloading";
		this.mnuSampleOperatorOverloading.Size = new System.Drawing.Size(198, 22);
		this.mnuSampleOperatorOverloading.Text = "&Operator Overloading";
		this.mnuSampleOperatorOverloading.Click += new System.EventHandler(this.mnuSampleOperatorOverloading_Click);
		//
		// mnuSampleProperties
		//
		this.mnuSampleProperties.Name = "mnuSampleProperties";
		this.mnuSampleProperties.Size = new System.Drawing.Size(198, 22);
		this.mnuSampleProperties.Text = "&Properties";
		this.mnuSampleProperties.Click += new System.EventHandler(this.mnuSampleProperties_Click);
		//
		// mnuSampleVariableDeclarations
		//
		this.mnuSampleVariableDeclarations.Name = "mnuSampleVariableDeclarations";
		this.mnuSampleVariableDeclarations.Size = new System.Drawing.Size(198, 22);
		this.mnuSampleVariableDeclarations.Text = "&Variable Declarations";
		this.mnuSampleVariableDeclarations.Click += new System.EventHandler(this.mnuSampleVariableDeclarations_Click);
		//
		// toolStripSeparator14
		//
		this.toolStripSeparator14.Name = "toolStripSeparator14";
		this.toolStripSeparator14.Size = new System.Drawing.Size(196, 6);
		//
		// mnuSourceFind
		//
		this.mnuSourceFind.Image = ((System.Drawing.Image)(resources.GetObject("mnuSourceFind.Image")));
		this.mnuSourceFind.Name = "mnuSourceFind";
		this.mnuSourceFind.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.F | System.Windows.Forms.Keys.Control));
		this.mnuSourceFind.Size = new System.Drawing.Size(199, 22);
		this.mnuSourceFind.Text = "&Find...";
		this.mnuSourceFind.Click += new System.EventHandler(this.mnuSourceFind_Click);
		//
		// toolStripSeparator21
		//
		this.toolStripSeparator21.Name = "toolStripSeparator21";
		this.toolStripSeparator21.Size = new System.Drawing.Size(196, 6);
		//
		// mnuSourceCut
		//
		this.mnuSourceCut.Name = "mnuSourceCut";
		this.mnuSourceCut.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.X | System.Windows.Forms.Keys.Control));
		this.mnuSourceCut.Size = new System.Drawing.Size(199, 22);
		this.mnuSourceCut.Text = "Cu&t";
			this.mnuSourceCut.Click += new System.EventHandler(this.mnuSourceCut_Click);
		//
		// mnuSourceCopy
		//
		this.mnuSourceCopy.Name = "mnuSourceCopy";
		this.mnuSourceCopy.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.C | System.Windows.Forms.Keys.Control));
		this.mnuSourceCopy.Size = new System.Drawing.Size(199, 22);
		this.mnuSourceCopy.Text = "&Copy";
			this.mnuSourceCopy.Click += new System.EventHandler(this.mnuSourceCopy_Click);
		//
		// mnuSourcePaste
		//
		this.mnuSourcePaste.Name = "mnuSourcePaste";
		this.mnuSourcePaste.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.V | System.Windows.Forms.Keys.Control));
		this.mnuSourcePaste.Size = new System.Drawing.Size(199, 22);
		this.mnuSourcePaste.Text = "&Paste";
		this.mnuSourcePaste.Click += new System.EventHandler(this.mnuSourcePaste_Click);
		//
		// mnuPasteAndConvert
		//
		this.mnuPasteAndConvert.Name = "mnuPasteAndConvert";
		this.mnuPasteAndConvert.ShortcutKeys = System.Windows.Forms.Keys.F5;
		this.mnuPasteAndConvert.Size = new System.Drawing.Size(199, 22);
		this.mnuPasteAndConvert.Text = "Paste && Co&nvert";
		this.mnuPasteAndConvert.Click += new System.EventHandler(this.mnuPasteAndConvert_Click);
		//
		// mnuSourceUndo
		//
		this.mnuSourceUndo.Name = "mnuSourceUndo";
		this.mnuSourceUndo.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Z | System.Windows.Forms.Keys.Control));
		this.mnuSourceUndo.Size = new System.Drawing.Size(199, 22);
		this.mnuSourceUndo.Text = "&Undo";
			this.mnuSourceUndo.Click += new System.EventHandler(this.mnuSourceUndo_Click);
		//
		// tabPage4
		//
		this.tabPage4.Controls.Add(this.linkFolderNotesWarningsAndTasks);
		this.tabPage4.Controls.Add(this.linkViewTargetFolder);
		this.tabPage4.Controls.Add(this.lblFolderOriginalMessages);
		this.tabPage4.Controls.Add(this.lblFolderConversionHistory);
		this.tabPage4.Controls.Add(this.lsvFolders);
		this.tabPage4.Controls.Add(this.lblFolderStatus);
		this.tabPage4.Controls.Add(this.cmdConvertFolder);
		this.tabPage4.Controls.Add(this.txtSourceFolder);
		this.tabPage4.Controls.Add(this.txtTargetFolder);
		this.tabPage4.Controls.Add(this.lblFolderProgress);
		this.tabPage4.Controls.Add(this.cmdTargetFolder);
		this.tabPage4.Controls.Add(this.cmdSourceFolder);
		this.tabPage4.Controls.Add(this.prgFolderProgress);
		this.tabPage4.Controls.Add(this.label8);
		this.tabPage4.Controls.Add(this.label9);
		this.tabPage4.Location = new System.Drawing.Point(4, 22);
		this.tabPage4.Name = "tabFolder";
		this.tabPage4.Size = new System.Drawing.Size(736, 373);
		this.tabPage4.TabIndex = 3;
		this.tabPage4.Text = "Folder Converter";
		this.tabPage4.UseVisualStyleBackColor = true;
		//
		// linkFolderNotesWarningsAndTasks
		//
		this.linkFolderNotesWarningsAndTasks.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
		this.linkFolderNotesWarningsAndTasks.BackColor = System.Drawing.Color.Transparent;
		this.linkFolderNotesWarningsAndTasks.Enabled = false;
		this.linkFolderNotesWarningsAndTasks.Location = new System.Drawing.Point(580, 112);
		this.linkFolderNotesWarningsAndTasks.Name = "linkFolderNotesWarningsAndTasks";
		this.linkFolderNotesWarningsAndTasks.Size = new System.Drawing.Size(148, 20);
		this.linkFolderNotesWarningsAndTasks.TabIndex = 47;
		this.linkFolderNotesWarningsAndTasks.TabStop = true;
		this.linkFolderNotesWarningsAndTasks.Text = "Notes, warnings, && tasks";
		this.linkFolderNotesWarningsAndTasks.TextAlign = System.Drawing.ContentAlignment.TopRight;
		this.linkFolderNotesWarningsAndTasks.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.linkFolderNotesWarningsAndTasks_LinkClicked);
		//
		// linkViewTargetFolder
		//
		this.linkViewTargetFolder.BackColor = System.Drawing.Color.Transparent;
		this.linkViewTargetFolder.Enabled = false;
		this.linkViewTargetFolder.Location = new System.Drawing.Point(8, 112);
		this.linkViewTargetFolder.Name = "linkViewTargetFolder";
		this.linkViewTargetFolder.Size = new System.Drawing.Size(120, 20);
		this.linkViewTargetFolder.TabIndex = 46;
		this.linkViewTargetFolder.TabStop = true;
		this.linkViewTargetFolder.Text = "View target folder";
		this.linkViewTargetFolder.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.linkViewTargetFolder_LinkClicked);
		//
		// lblFolderOriginalMessages
		//
		this.lblFolderOriginalMessages.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
		this.lblFolderOriginalMessages.ForeColor = System.Drawing.SystemColors.ControlText;
		this.lblFolderOriginalMessages.Location = new System.Drawing.Point(504, 136);
		this.lblFolderOriginalMessages.Name = "lblFolderOriginalMessages";
		this.lblFolderOriginalMessages.Size = new System.Drawing.Size(224, 16);
		this.lblFolderOriginalMessages.TabIndex = 41;
		this.lblFolderOriginalMessages.Text = "Original Instant VB conversion messages:";
		this.lblFolderOriginalMessages.TextAlign = System.Drawing.ContentAlignment.TopRight;
		//
		// lblFolderConversionHistory
		//
		this.lblFolderConversionHistory.ForeColor = System.Drawing.SystemColors.ControlText;
		this.lblFolderConversionHistory.Location = new System.Drawing.Point(8, 136);
		this.lblFolderConversionHistory.Name = "lblFolderConversionHistory";
		this.lblFolderConversionHistory.Size = new System.Drawing.Size(120, 16);
		this.lblFolderConversionHistory.TabIndex = 40;
		this.lblFolderConversionHistory.Text = "Conversion history:";
		//
		// lsvFolders
		//
		this.lsvFolders.Anchor = (System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
			| System.Windows.Forms.AnchorStyles.Left) 
			| System.Windows.Forms.AnchorStyles.Right);
		this.lsvFolders.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader5,
            this.columnHeader6,
            this.columnHeader7,
            this.columnHeader8});
		this.lsvFolders.ContextMenuStrip = this.contextMenuStrip2;
		this.lsvFolders.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
		this.lsvFolders.Location = new System.Drawing.Point(8, 152);
		this.lsvFolders.MultiSelect = false;
		this.lsvFolders.Name = "lsvFolders";
		this.lsvFolders.Size = new System.Drawing.Size(720, 211);
		this.lsvFolders.Sorting = System.Windows.Forms.SortOrder.Ascending;
		this.lsvFolders.TabIndex = 39;
		this.lsvFolders.UseCompatibleStateImageBehavior = false;
		this.lsvFolders.View = System.Windows.Forms.View.Details;
		//
		// columnHeader5
		//
		this.columnHeader5.Text = "Target Folder";
		this.columnHeader5.Width = 490;
		//
		// columnHeader6
		//
		this.columnHeader6.Text = "Notes";
		this.columnHeader6.Width = 66;
		//
		// columnHeader7
		//
		this.columnHeader7.Text = "Warnings";
		this.columnHeader7.Width = 72;
		//
		// columnHeader8
		//
		this.columnHeader8.Text = "To Do Tasks";
		this.columnHeader8.Width = 81;
		//
		// contextMenuStrip2
		//
		this.contextMenuStrip2.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuViewFolder,
            this.mnuFolderNotesWarningsAndTasks,
            this.mnuFolderDeleteFromList,
            this.mnuFolderClearEntireList});
		this.contextMenuStrip2.Name = "contextMenuStrip1";
		this.contextMenuStrip2.Size = new System.Drawing.Size(275, 92);
			this.contextMenuStrip2.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStrip2_Opening);
		//
		// mnuViewFolder
		//
		this.mnuViewFolder.Name = "mnuViewFolder";
		this.mnuViewFolder.Size = new System.Drawing.Size(274, 22);
		this.mnuViewFolder.Text = "&View Folder...";
			this.mnuViewFolder.Click += new System.EventHandler(this.mnuViewFolder_Click);
		//
		// mnuFolderNotesWarningsAndTasks
		//
		this.mnuFolderNotesWarningsAndTasks.Name = "mnuFolderNotesWarningsAndTasks";
		this.mnuFolderNotesWarningsAndTasks.Size = new System.Drawing.Size(274, 22);
		this.mnuFolderNotesWarningsAndTasks.Text = "&Instant VB Notes, Warnings, && Tasks...";
		this.mnuFolderNotesWarningsAndTasks.Click += new System.EventHandler(this.mnuFolderNotesWarningsAndTasks_Click);
		//
		// mnuFolderDeleteFromList
		//
		this.mnuFolderDeleteFromList.Name = "mnuFolderDeleteFromList";
		this.mnuFolderDeleteFromList.Size = new System.Drawing.Size(274, 22);
		this.mnuFolderDeleteFromList.Text = "&Remove from this List";
		this.mnuFolderDeleteFromList.Click += new System.EventHandler(this.mnuFolderDeleteFromList_Click);
		//
		// mnuFolderClearEntireList
		//
		this.mnuFolderClearEntireList.Name = "mnuFolderClearEntireList";
		this.mnuFolderClearEntireList.Size = new System.Drawing.Size(274, 22);
		this.mnuFolderClearEntireList.Text = "&Clear Entire List";
		this.mnuFolderClearEntireList.Click += new System.EventHandler(this.mnuFolderClearEntireList_Click);
		//
		// lblFolderStatus
		//
		this.lblFolderStatus.Anchor = (System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
			| System.Windows.Forms.AnchorStyles.Right));
		this.lblFolderStatus.Location = new System.Drawing.Point(8, 92);
		this.lblFolderStatus.Name = "lblFolderStatus";
		this.lblFolderStatus.Size = new System.Drawing.Size(720, 16);
		this.lblFolderStatus.TabIndex = 35;
		this.lblFolderStatus.Visible = false;
		//
		// cmdConvertFolder
		//
		this.cmdConvertFolder.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
		this.cmdConvertFolder.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.cmdConvertFolder.Location = new System.Drawing.Point(664, 64);
		this.cmdConvertFolder.Name = "cmdConvertFolder";
		this.cmdConvertFolder.Size = new System.Drawing.Size(64, 22);
		this.cmdConvertFolder.TabIndex = 34;
		this.cmdConvertFolder.Text = "Con&vert";
		this.cmdConvertFolder.Click += new System.EventHandler(this.cmdConvertFolder_Click);
		//
		// txtSourceFolder
		//
		this.txtSourceFolder.Anchor = (System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
			| System.Windows.Forms.AnchorStyles.Right));
		this.txtSourceFolder.Location = new System.Drawing.Point(126, 8);
		this.txtSourceFolder.Name = "txtSourceFolder";
		this.txtSourceFolder.Size = new System.Drawing.Size(530, 20);
		this.txtSourceFolder.TabIndex = 27;
			this.txtSourceFolder.Enter += new System.EventHandler(this.txtSourceFolder_Enter);
		//
		// txtTargetFolder
		//
		this.txtTargetFolder.Anchor = (System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
			| System.Windows.Forms.AnchorStyles.Right));
		this.txtTargetFolder.Location = new System.Drawing.Point(126, 36);
		this.txtTargetFolder.Name = "txtTargetFolder";
		this.txtTargetFolder.Size = new System.Drawing.Size(530, 20);
		this.txtTargetFolder.TabIndex = 30;
			this.txtTargetFolder.DoubleClick += new System.EventHandler(this.txtTargetFolder_Enter);
		this.txtTargetFolder.Enter += new System.EventHandler(this.txtTargetFolder_Enter);
		//
		// lblFolderProgress
		//
		this.lblFolderProgress.Location = new System.Drawing.Point(8, 68);
		this.lblFolderProgress.Name = "lblFolderProgress";
		this.lblFolderProgress.Size = new System.Drawing.Size(108, 20);
		this.lblFolderProgress.TabIndex = 32;
		this.lblFolderProgress.Text = "Progress:";
		//
		// cmdTargetFolder
		//
		this.cmdTargetFolder.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
		this.cmdTargetFolder.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.cmdTargetFolder.Location = new System.Drawing.Point(664, 36);
		this.cmdTargetFolder.Name = "cmdTargetFolder";
		this.cmdTargetFolder.Size = new System.Drawing.Size(64, 22);
		this.cmdTargetFolder.TabIndex = 31;
		this.cmdTargetFolder.Text = "B&rowse...";
		this.cmdTargetFolder.Click += new System.EventHandler(this.cmdTargetFolder_Click);
		//
		// cmdSourceFolder
		//
		this.cmdSourceFolder.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
		this.cmdSourceFolder.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.cmdSourceFolder.Location = new System.Drawing.Point(664, 8);
		this.cmdSourceFolder.Name = "cmdSourceFolder";
		this.cmdSourceFolder.Size = new System.Drawing.Size(64, 22);
		this.cmdSourceFolder.TabIndex = 28;
		this.cmdSourceFolder.Text = "&Browse...";
		this.cmdSourceFolder.Click += new System.EventHandler(this.cmdSourceFolder_Click);
		//
		// prgFolderProgress
		//
		this.prgFolderProgress.Anchor = (System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
			| System.Windows.Forms.AnchorStyles.Right));
		this.prgFolderProgress.Location = new System.Drawing.Point(126, 64);
		this.prgFolderProgress.Name = "prgFolderProgress";
		this.prgFolderProgress.Size = new System.Drawing.Size(530, 22);
		this.prgFolderProgress.TabIndex = 33;
		//
		// label8
		//
		this.label8.Location = new System.Drawing.Point(8, 40);
		this.label8.Name = "label8";
		this.label8.Size = new System.Drawing.Size(112, 20);
		this.label8.TabIndex = 29;
		this.label8.Text = "Target &directory:";
		//
		// label9
		//
		this.label9.Location = new System.Drawing.Point(8, 12);
		this.label9.Name = "label9";
		this.label9.Size = new System.Drawing.Size(112, 20);
		this.label9.TabIndex = 26;
		this.label9.Text = "&Source directory:";
		//
		// tabPage3
		//
		this.tabPage3.Controls.Add(this.txtASPTarget);
		this.tabPage3.Controls.Add(this.splitter2);
		this.tabPage3.Controls.Add(this.txtASPSource);
		this.tabPage3.Location = new System.Drawing.Point(4, 22);
		this.tabPage3.Name = "tabPage3";
		this.tabPage3.Size = new System.Drawing.Size(736, 373);
		this.tabPage3.TabIndex = 2;
		this.tabPage3.Text = "ASP.NET Snippets";
		//
		// txtASPTarget
		//
		this.txtASPTarget.BackColor = System.Drawing.Color.White;
		this.txtASPTarget.ContextMenuStrip = this.ctxASPTargetRightClickMenu;
		this.txtASPTarget.DetectUrls = false;
		this.txtASPTarget.Dock = System.Windows.Forms.DockStyle.Fill;
		this.txtASPTarget.Font = new System.Drawing.Font("Courier New", 10F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.txtASPTarget.HideSelection = false;
		this.txtASPTarget.Location = new System.Drawing.Point(364, 0);
		this.txtASPTarget.MaxLength = 2000000;
		this.txtASPTarget.Name = "txtASPTarget";
		this.txtASPTarget.ReadOnly = true;
		this.txtASPTarget.Size = new System.Drawing.Size(372, 373);
		this.txtASPTarget.TabIndex = 38;
		this.txtASPTarget.Text = "";
		this.txtASPTarget.WordWrap = false;
		this.txtASPTarget.Enter += new System.EventHandler(this.txtASPTarget_Enter);
		//
		// ctxASPTargetRightClickMenu
		//
		this.ctxASPTargetRightClickMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuASPTargetSelectAll,
            this.toolStripSeparator23,
            this.mnuASPTargetClear,
            this.mnuASPTargetCopy,
            this.toolStripSeparator24,
            this.mnuASPTargetFind});
		this.ctxASPTargetRightClickMenu.Name = "ctxASPTargetRightClickMenu";
		this.ctxASPTargetRightClickMenu.Size = new System.Drawing.Size(217, 104);
		//
		// mnuASPTargetSelectAll
		//
		this.mnuASPTargetSelectAll.Image = ((System.Drawing.Image)(resources.GetObject("mnuASPTargetSelectAll.Image")));
		this.mnuASPTargetSelectAll.Name = "mnuASPTargetSelectAll";
		this.mnuASPTargetSelectAll.Size = new System.Drawing.Size(216, 22);
		this.mnuASPTargetSelectAll.Text = "Select && Copy &All";
		this.mnuASPTargetSelectAll.Click += new System.EventHandler(this.mnuASPTargetSelectAll_Click);
		//
		// toolStripSeparator23
		//
		this.toolStripSeparator23.Name = "toolStripSeparator23";
		this.toolStripSeparator23.Size = new System.Drawing.Size(213, 6);
		//
		// mnuASPTargetClear
		//
		this.mnuASPTargetClear.Name = "mnuASPTargetClear";
		this.mnuASPTargetClear.Size = new System.Drawing.Size(216, 22);
		this.mnuASPTargetClear.Text = "C&lear";
		this.mnuASPTargetClear.Click += new System.EventHandler(this.mnuASPTargetClear_Click);
		//
		// mnuASPTargetCopy
		//
		this.mnuASPTargetCopy.Name = "mnuASPTargetCopy";
		this.mnuASPTargetCopy.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.C | System.Windows.Forms.Keys.Control));
		this.mnuASPTargetCopy.Size = new System.Drawing.Size(216, 22);
		this.mnuASPTargetCopy.Text = "&Copy Selected Text";
		this.mnuASPTargetCopy.Click += new System.EventHandler(this.mnuASPTargetCopy_Click);
		//
		// toolStripSeparator24
		//
		this.toolStripSeparator24.Name = "toolStripSeparator24";
		this.toolStripSeparator24.Size = new System.Drawing.Size(213, 6);
		//
		// mnuASPTargetFind
		//
		this.mnuASPTargetFind.Image = ((System.Drawing.Image)(resources.GetObject("mnuASPTargetFind.Image")));
		this.mnuASPTargetFind.Name = "mnuASPTargetFind";
		this.mnuASPTargetFind.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.F | System.Windows.Forms.Keys.Control));
		this.mnuASPTargetFind.Size = new System.Drawing.Size(216, 22);
		this.mnuASPTargetFind.Text = "&Find...";
		this.mnuASPTargetFind.Click += new System.EventHandler(this.mnuASPTargetFind_Click);
		//
		// splitter2
		//
		this.splitter2.BackColor = System.Drawing.SystemColors.Control;
		this.splitter2.Location = new System.Drawing.Point(360, 0);
		this.splitter2.Name = "splitter2";
		this.splitter2.Size = new System.Drawing.Size(4, 373);
		this.splitter2.TabIndex = 39;
		this.splitter2.TabStop = false;
		//
		// txtASPSource
		//
		this.txtASPSource.AcceptsTab = true;
		this.txtASPSource.BackColor = System.Drawing.Color.White;
		this.txtASPSource.ContextMenuStrip = this.ctxASPSourceRightClickMenu;
		this.txtASPSource.DetectUrls = false;
		this.txtASPSource.Dock = System.Windows.Forms.DockStyle.Left;
		this.txtASPSource.Font = new System.Drawing.Font("Courier New", 10F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.txtASPSource.HideSelection = false;
		this.txtASPSource.Location = new System.Drawing.Point(0, 0);
		this.txtASPSource.MaxLength = 2000000;
		this.txtASPSource.Name = "txtASPSource";
		this.txtASPSource.Size = new System.Drawing.Size(360, 373);
		this.txtASPSource.TabIndex = 37;
		this.txtASPSource.Text = "";
		this.txtASPSource.WordWrap = false;
		this.txtASPSource.Enter += new System.EventHandler(this.txtASPSource_Enter);
		//
		// ctxASPSourceRightClickMenu
		//
		this.ctxASPSourceRightClickMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuASPSourceConvert,
            this.mnuASPSourceInsertFile,
            this.toolStripSeparator17,
            this.mnuASPSourceSelectAll,
            this.mnuASPSourceClear,
            this.toolStripSeparator18,
            this.mnuASPSourceFind,
            this.toolStripSeparator22,
            this.mnuASPSourceCut,
            this.mnuASPSourceCopy,
            this.mnuASPSourcePaste,
            this.mnuASPPasteAndConvert,
            this.mnuASPSourceUndo});
		this.ctxASPSourceRightClickMenu.Name = "ctxASPSourceRightClickMenu";
		this.ctxASPSourceRightClickMenu.Size = new System.Drawing.Size(180, 242);
		//
		// mnuASPSourceConvert
		//
		this.mnuASPSourceConvert.Image = ((System.Drawing.Image)(resources.GetObject("mnuASPSourceConvert.Image")));
		this.mnuASPSourceConvert.Name = "mnuASPSourceConvert";
		this.mnuASPSourceConvert.Size = new System.Drawing.Size(179, 22);
		this.mnuASPSourceConvert.Text = "Con&vert";
		this.mnuASPSourceConvert.Click += new System.EventHandler(this.mnuASPSourceConvert_Click);
		//
		// mnuASPSourceInsertFile
		//
		this.mnuASPSourceInsertFile.Image = ((System.Drawing.Image)(resources.GetObject("mnuASPSourceInsertFile.Image")));
		this.mnuASPSourceInsertFile.Name = "mnuASPSourceInsertFile";
		this.mnuASPSourceInsertFile.Size = new System.Drawing.Size(179, 22);
		this.mnuASPSourceInsertFile.Text = "&Insert File...";
		this.mnuASPSourceInsertFile.Click += new System.EventHandler(this.mnuASPSourceInsertFile_Click);
		//
		// toolStripSeparator17
		//
		this.toolStripSeparator17.Name = "toolStripSeparator17";
		this.toolStripSeparator17.Size = new System.Drawing.Size(176, 6);
		//
		// mnuASPSourceSelectAll
		//
		this.mnuASPSourceSelectAll.Name = "mnuASPSourceSelectAll";
		this.mnuASPSourceSelectAll.Size = new System.Drawing.Size(179, 22);
		this.mnuASPSourceSelectAll.Text = "Select && Copy &All";
		this.mnuASPSourceSelectAll.Click += new System.EventHandler(this.mnuASPSourceSelectAll_Click);
		//
		// mnuASPSourceClear
		//
		this.mnuASPSourceClear.Name = "mnuASPSourceClear";
		this.mnuASPSourceClear.Size = new System.Drawing.Size(179, 22);
		this.mnuASPSourceClear.Text = "C&lear";
		this.mnuASPSourceClear.Click += new System.EventHandler(this.mnuASPSourceClear_Click);
		//
		// toolStripSeparator18
		//
		this.toolStripSeparator18.Name = "toolStripSeparator18";
		this.toolStripSeparator18.Size = new System.Drawing.Size(176, 6);
		//
		// mnuASPSourceFind
		//
		this.mnuASPSourceFind.Image = ((System.Drawing.Image)(resources.GetObject("mnuASPSourceFind.Image")));
		this.mnuASPSourceFind.Name = "mnuASPSourceFind";
		this.mnuASPSourceFind.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.F | System.Windows.Forms.Keys.Control));
		this.mnuASPSourceFind.Size = new System.Drawing.Size(179, 22);
		this.mnuASPSourceFind.Text = "&Find...";
		this.mnuASPSourceFind.Click += new System.EventHandler(this.mnuASPSourceFind_Click);
		//
		// toolStripSeparator22
		//
		this.toolStripSeparator22.Name = "toolStripSeparator22";
		this.toolStripSeparator22.Size = new System.Drawing.Size(176, 6);
		//
		// mnuASPSourceCut
		//
		this.mnuASPSourceCut.Name = "mnuASPSourceCut";
		this.mnuASPSourceCut.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.X | System.Windows.Forms.Keys.Control));
		this.mnuASPSourceCut.Size = new System.Drawing.Size(179, 22);
		this.mnuASPSourceCut.Text = "Cu&t";
		this.mnuASPSourceCut.Click += new System.EventHandler(this.mnuASPSourceCut_Click);
		//
		// mnuASPSourceCopy
		//
		this.mnuASPSourceCopy.Name = "mnuASPSourceCopy";
		this.mnuASPSourceCopy.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.C | System.Windows.Forms.Keys.Control));
		this.mnuASPSourceCopy.Size = new System.Drawing.Size(179, 22);
		this.mnuASPSourceCopy.Text = "&Copy";
		this.mnuASPSourceCopy.Click += new System.EventHandler(this.mnuASPSourceCopy_Click);
		//
		// mnuASPSourcePaste
		//
		this.mnuASPSourcePaste.Name = "mnuASPSourcePaste";
		this.mnuASPSourcePaste.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.V | System.Windows.Forms.Keys.Control));
		this.mnuASPSourcePaste.Size = new System.Drawing.Size(179, 22);
		this.mnuASPSourcePaste.Text = "&Paste";
		this.mnuASPSourcePaste.Click += new System.EventHandler(this.mnuASPSourcePaste_Click);
		//
		// mnuASPPasteAndConvert
		//
		this.mnuASPPasteAndConvert.Name = "mnuASPPasteAndConvert";
		this.mnuASPPasteAndConvert.ShortcutKeys = System.Windows.Forms.Keys.F5;
		this.mnuASPPasteAndConvert.Size = new System.Drawing.Size(179, 22);
		this.mnuASPPasteAndConvert.Text = "Paste && Co&nvert";
		this.mnuASPPasteAndConvert.Click += new System.EventHandler(this.mnuASPPasteAndConvert_Click);
		//
		// mnuASPSourceUndo
		//
		this.mnuASPSourceUndo.Name = "mnuASPSourceUndo";
		this.mnuASPSourceUndo.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Z | System.Windows.Forms.Keys.Control));
		this.mnuASPSourceUndo.Size = new System.Drawing.Size(179, 22);
		this.mnuASPSourceUndo.Text = "&Undo";
		this.mnuASPSourceUndo.Click += new System.EventHandler(this.mnuASPSourceUndo_Click);
		//
		// HelpProvider1
		//
		this.HelpProvider1.HelpNamespace = "Instant VB Help.chm";
		//
		// menuStrip1
		//
		this.menuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripMenuItem1,
            this.toolStripMenuItem2,
            this.toolStripMenuItem3,
            this.convertToolStripMenuItem,
            this.helpToolStripMenuItem});
		this.menuStrip1.Location = new System.Drawing.Point(0, 0);
		this.menuStrip1.Name = "menuStrip1";
		this.menuStrip1.Size = new System.Drawing.Size(760, 24);
		this.menuStrip1.TabIndex = 29;
		this.menuStrip1.Text = "menuStrip1";
		//
		// toolStripMenuItem1
		//
		this.toolStripMenuItem1.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuMainMenuSave,
            this.toolStripSeparator8,
            this.mnuExit});
		this.toolStripMenuItem1.Name = "toolStripMenuItem1";
		this.toolStripMenuItem1.Size = new System.Drawing.Size(37, 20);
		this.toolStripMenuItem1.Text = "&File";
		//
		// mnuMainMenuSave
		//
		this.mnuMainMenuSave.Image = ((System.Drawing.Image)(resources.GetObject("mnuMainMenuSave.Image")));
		this.mnuMainMenuSave.Name = "mnuMainMenuSave";
		this.mnuMainMenuSave.Size = new System.Drawing.Size(167, 22);
		this.mnuMainMenuSave.Text = "&Save VB Snippet...";
		this.mnuMainMenuSave.Click += new System.EventHandler(this.mnuMainMenuSave_Click);
		//
		// toolStripSeparator8
		//
		this.toolStripSeparator8.Name = "toolStripSeparator8";
		this.toolStripSeparator8.Size = new System.Drawing.Size(164, 6);
		//
		// mnuExit
		//
		this.mnuExit.Name = "mnuExit";
		this.mnuExit.Size = new System.Drawing.Size(167, 22);
		this.mnuExit.Text = "E&xit";
		this.mnuExit.Click += new System.EventHandler(this.mnuExit_Click);
		//
		// toolStripMenuItem2
		//
		this.toolStripMenuItem2.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuCut,
            this.mnuCopy,
            this.mnuPaste,
            this.mnuUndo,
            this.toolStripSeparator9,
            this.mnuClear,
            this.mnuSelectVB,
            this.toolStripSeparator10,
            this.mnuMainMenuInsertFile,
            this.toolStripSeparator20,
            this.mnuMainMenuFind,
            this.mnuMainMenuFindAgain});
		this.toolStripMenuItem2.Name = "toolStripMenuItem2";
		this.toolStripMenuItem2.Size = new System.Drawing.Size(39, 20);
		this.toolStripMenuItem2.Text = "&Edit";
		//
		// mnuCut
		//
		this.mnuCut.Name = "mnuCut";
		this.mnuCut.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.X | System.Windows.Forms.Keys.Control));
		this.mnuCut.Size = new System.Drawing.Size(255, 22);
		this.mnuCut.Text = "Cu&t";
			this.mnuCut.Click += new System.EventHandler(this.mnuCut_Click);
		//
		// mnuCopy
		//
		this.mnuCopy.Name = "mnuCopy";
		this.mnuCopy.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.C | System.Windows.Forms.Keys.Control));
		this.mnuCopy.Size = new System.Drawing.Size(255, 22);
		this.mnuCopy.Text = "&Copy";
			this.mnuCopy.Click += new System.EventHandler(this.mnuCopy_Click);
		//
		// mnuPaste
		//
		this.mnuPaste.Name = "mnuPaste";
		this.mnuPaste.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.V | System.Windows.Forms.Keys.Control));
		this.mnuPaste.Size = new System.Drawing.Size(255, 22);
		this.mnuPaste.Text = "&Paste";
		this.mnuPaste.Click += new System.EventHandler(this.mnuPaste_Click);
		//
		// mnuUndo
		//
		this.mnuUndo.Name = "mnuUndo";
		this.mnuUndo.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Z | System.Windows.Forms.Keys.Control));
		this.mnuUndo.Size = new System.Drawing.Size(255, 22);
		this.mnuUndo.Text = "&Undo";
			this.mnuUndo.Click += new System.EventHandler(this.mnuUndo_Click);
		//
		// toolStripSeparator9
		//
		this.toolStripSeparator9.Name = "toolStripSeparator9";
		this.toolStripSeparator9.Size = new System.Drawing.Size(252, 6);
		//
		// mnuClear
		//
		this.mnuClear.Image = ((System.Drawing.Image)(resources.GetObject("mnuClear.Image")));
		this.mnuClear.Name = "mnuClear";
		this.mnuClear.Size = new System.Drawing.Size(255, 22);
		this.mnuClear.Text = "C&lear all Text";
		this.mnuClear.Click += new System.EventHandler(this.mnuClear_Click);
		//
		// mnuSelectVB
		//
		this.mnuSelectVB.Image = ((System.Drawing.Image)(resources.GetObject("mnuSelectVB.Image")));
		this.mnuSelectVB.Name = "mnuSelectVB";
		this.mnuSelectVB.Size = new System.Drawing.Size(255, 22);
		this.mnuSelectVB.Text = "Select && Copy &All Converted Code";
		this.mnuSelectVB.Click += new System.EventHandler(this.mnuTargetSelectAndCopyAllRichText_Click);
		//
		// toolStripSeparator10
		//
		this.toolStripSeparator10.Name = "toolStripSeparator10";
		this.toolStripSeparator10.Size = new System.Drawing.Size(252, 6);
		//
		// mnuMainMenuInsertFile
		//
		this.mnuMainMenuInsertFile.Image = ((System.Drawing.Image)(resources.GetObject("mnuMainMenuInsertFile.Image")));
		this.mnuMainMenuInsertFile.Name = "mnuMainMenuInsertFile";
		this.mnuMainMenuInsertFile.Size = new System.Drawing.Size(255, 22);
		this.mnuMainMenuInsertFile.Text = "&Insert File...";
		this.mnuMainMenuInsertFile.Click += new System.EventHandler(this.mnuInsertFile_Click);
		//
		// toolStripSeparator20
		//
		this.toolStripSeparator20.Name = "toolStripSeparator20";
		this.toolStripSeparator20.Size = new System.Drawing.Size(252, 6);
		//
		// mnuMainMenuFind
		//
		this.mnuMainMenuFind.Image = ((System.Drawing.Image)(resources.GetObject("mnuMainMenuFind.Image")));
		this.mnuMainMenuFind.Name = "mnuMainMenuFind";
		this.mnuMainMenuFind.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.F | System.Windows.Forms.Keys.Control));
		this.mnuMainMenuFind.Size = new System.Drawing.Size(255, 22);
		this.mnuMainMenuFind.Text = "&Find...";
		this.mnuMainMenuFind.Click += new System.EventHandler(this.mnuMainMenuFind_Click);
		//
		// mnuMainMenuFindAgain
		//
		this.mnuMainMenuFindAgain.Name = "mnuMainMenuFindAgain";
		this.mnuMainMenuFindAgain.ShortcutKeys = System.Windows.Forms.Keys.F3;
		this.mnuMainMenuFindAgain.Size = new System.Drawing.Size(255, 22);
		this.mnuMainMenuFindAgain.Text = "Find Again";
		this.mnuMainMenuFindAgain.Click += new System.EventHandler(this.mnuMainMenuFindAgain_Click);
		//
		// toolStripMenuItem3
		//
		this.toolStripMenuItem3.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuConversionGroups,
            this.mnuOptions});
		this.toolStripMenuItem3.Name = "toolStripMenuItem3";
		this.toolStripMenuItem3.Size = new System.Drawing.Size(48, 20);
		this.toolStripMenuItem3.Text = "&Tools";
		//
		// mnuConversionGroups
		//
		this.mnuConversionGroups.Image = ((System.Drawing.Image)(resources.GetObject("mnuConversionGroups.Image")));
		this.mnuConversionGroups.Name = "mnuConversionGroups";
		this.mnuConversionGroups.Size = new System.Drawing.Size(184, 22);
		this.mnuConversionGroups.Text = "&Conversion Groups...";
		this.mnuConversionGroups.Click += new System.EventHandler(this.mnuConversionGroups_Click);
		//
		// mnuOptions
		//
		this.mnuOptions.Image = ((System.Drawing.Image)(resources.GetObject("mnuOptions.Image")));
		this.mnuOptions.Name = "mnuOptions";
		this.mnuOptions.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.O | System.Windows.Forms.Keys.Control));
		this.mnuOptions.Size = new System.Drawing.Size(184, 22);
		this.mnuOptions.Text = "&Options...";
		this.mnuOptions.Click += new System.EventHandler(this.mnuOptions_Click);
		//
		// convertToolStripMenuItem
		//
		this.convertToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuConvertProject,
            this.mnuConvertSnippet,
            this.mnuConvertFolder,
            this.mnuConvertASPSnippet,
            this.mnuConvertGroup,
            this.mnuTests});
		this.convertToolStripMenuItem.Name = "convertToolStripMenuItem";
		this.convertToolStripMenuItem.Size = new System.Drawing.Size(61, 20);
		this.convertToolStripMenuItem.Text = "&Convert";
		//
		// mnuConvertProject
		//
		this.mnuConvertProject.Name = "mnuConvertProject";
		this.mnuConvertProject.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.P | System.Windows.Forms.Keys.Control));
		this.mnuConvertProject.Size = new System.Drawing.Size(258, 22);
		this.mnuConvertProject.Text = "Convert &Project or Solution";
		this.mnuConvertProject.Click += new System.EventHandler(this.mnuConvertProject_Click);
		//
		// mnuConvertSnippet
		//
		this.mnuConvertSnippet.Name = "mnuConvertSnippet";
		this.mnuConvertSnippet.ShortcutKeys = (System.Windows.Forms.Keys)((System.Windows.Forms.Keys.S | System.Windows.Forms.Keys.Control));
		this.mnuConvertSnippet.Size = new System.Drawing.Size(258, 22);
		this.mnuConvertSnippet.Text = "Convert &Snippet";
		this.mnuConvertSnippet.Click += new System.EventHandler(this.mnuConvertSnippet_Click);
		//
		// mnuConvertFolder
		//
		this.mnuConvertFolder.Name = "mnuConvertFolder";
		this.mnuConvertFolder.Size = new System.Drawing.Size(258, 22);
		this.mnuConvertFolder.Text = "Convert &Folder";
		this.mnuConvertFolder.Click += new System.EventHandler(this.mnuConvertFolder_Click);
		//
		// mnuConvertASPSnippet
		//
		this.mnuConvertASPSnippet.Name = "mnuConvertASPSnippet";
		this.mnuConvertASPSnippet.Size = new System.Drawing.Size(258, 22);
		this.mnuConvertASPSnippet.Text = "Convert &ASP.NET Snippet";
		this.mnuConvertASPSnippet.Click += new System.EventHandler(this.mnuConvertASPSnippet_Click);
		//
		// mnuConvertGroup
		//
		this.mnuConvertGroup.Name = "mnuConvertGroup";
		this.mnuConvertGroup.Size = new System.Drawing.Size(258, 22);
		this.mnuConvertGroup.Text = "Convert &Group";
		//
		// mnuTests
		//
		this.mnuTests.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuInternalTests,
            this.toolStripSeparator4,
            this.mnuASPSamples,
            this.mnuRJTest,
            this.toolStripSeparator6,
            this.mnuAllProjects,
            this.toolStripSeparator16,
            this.mnuLINQProject,
            this.toolStripSeparator25,
            this.mnu2005BaseClassLibrary,
            this.mnu2005DataAccess,
            this.mnu2005WindowsForms,
            this.toolStripSeparator5,
            this.mnuHtmlEditorControl,
            this.mnuProjectsVSSamples,
            this.mnuProjectsSDKSamples,
            this.toolStripSeparator7,
            this.mnuProjectsAdvanced,
            this.mnuProjectsDataAccess,
            this.mnuProjectsFileAndFramework,
            this.mnuProjectsLanguageFrameworkAndSecurity,
            this.mnuProjectsWinForms,
            this.toolStripSeparator15,
            this.mnuProjectsInstantCSharp});
		this.mnuTests.Name = "mnuTests";
		this.mnuTests.Size = new System.Drawing.Size(258, 22);
		this.mnuTests.Text = "Tests";
		//
		// mnuInternalTests
		//
		this.mnuInternalTests.Name = "mnuInternalTests";
		this.mnuInternalTests.Size = new System.Drawing.Size(246, 22);
		this.mnuInternalTests.Text = "Internal Tests";
		this.mnuInternalTests.Click += new System.EventHandler(this.mnuInternalTests_Click);
		//
		// toolStripSeparator4
		//
		this.toolStripSeparator4.Name = "toolStripSeparator4";
		this.toolStripSeparator4.Size = new System.Drawing.Size(243, 6);
		//
		// mnuASPSamples
		//
		this.mnuASPSamples.Name = "mnuASPSamples";
		this.mnuASPSamples.Size = new System.Drawing.Size(246, 22);
		this.mnuASPSamples.Text = "ASP Samples";
		this.mnuASPSamples.Click += new System.EventHandler(this.mnuASPSamples_Click);
		//
		// mnuRJTest
		//
		this.mnuRJTest.Name = "mnuRJTest";
		this.mnuRJTest.Size = new System.Drawing.Size(246, 22);
		this.mnuRJTest.Text = "RJ Test";
		this.mnuRJTest.Click += new System.EventHandler(this.mnuRJTest_Click);
		//
		// toolStripSeparator6
		//
		this.toolStripSeparator6.Name = "toolStripSeparator6";
		this.toolStripSeparator6.Size = new System.Drawing.Size(243, 6);
		//
		// mnuAllProjects
		//
		this.mnuAllProjects.Name = "mnuAllProjects";
		this.mnuAllProjects.Size = new System.Drawing.Size(246, 22);
		this.mnuAllProjects.Text = "***** All Projects *****";
		this.mnuAllProjects.Click += new System.EventHandler(this.mnuAllProjects_Click);
		//
		// toolStripSeparator16
		//
		this.toolStripSeparator16.Name = "toolStripSeparator16";
		this.toolStripSeparator16.Size = new System.Drawing.Size(243, 6);
		//
		// mnuLINQProject
		//
		this.mnuLINQProject.Name = "mnuLINQProject";
		this.mnuLINQProject.Size = new System.Drawing.Size(246, 22);
		this.mnuLINQProject.Text = "LINQ";
		this.mnuLINQProject.Click += new System.EventHandler(this.mnuLINQProject_Click);
		//
		// toolStripSeparator25
		//
		this.toolStripSeparator25.Name = "toolStripSeparator25";
		this.toolStripSeparator25.Size = new System.Drawing.Size(243, 6);
		//
		// mnu2005BaseClassLibrary
		//
		this.mnu2005BaseClassLibrary.Name = "mnu2005BaseClassLibrary";
		this.mnu2005BaseClassLibrary.Size = new System.Drawing.Size(246, 22);
		this.mnu2005BaseClassLibrary.Text = "2005 Base Class Library";
		this.mnu2005BaseClassLibrary.Click += new System.EventHandler(this.mnu2005BaseClassLibrary_Click);
		//
		// mnu2005DataAccess
		//
		this.mnu2005DataAccess.Name = "mnu2005DataAccess";
		this.mnu2005DataAccess.Size = new System.Drawing.Size(246, 22);
		this.mnu2005DataAccess.Text = "2005 Data Access";
		this.mnu2005DataAccess.Click += new System.EventHandler(this.mnu2005DataAccess_Click);
		//
		// mnu2005WindowsForms
		//
		this.mnu2005WindowsForms.Name = "mnu2005WindowsForms";
		this.mnu2005WindowsForms.Size = new System.Drawing.Size(246, 22);
		this.mnu2005WindowsForms.Text = "2005 Windows Forms";
		this.mnu2005WindowsForms.Click += new System.EventHandler(this.mnu2005WindowsForms_Click);
		//
		// toolStripSeparator5
		//
		this.toolStripSeparator5.Name = "toolStripSeparator5";
		this.toolStripSeparator5.Size = new System.Drawing.Size(243, 6);
		//
		// mnuHtmlEditorControl
		//
		this.mnuHtmlEditorControl.Name = "mnuHtmlEditorControl";
		this.mnuHtmlEditorControl.Size = new System.Drawing.Size(246, 22);
		this.mnuHtmlEditorControl.Text = "Html Editor Control";
		this.mnuHtmlEditorControl.Click += new System.EventHandler(this.mnuHtmlEditorControl_Click);
		//
		// mnuProjectsVSSamples
		//
		this.mnuProjectsVSSamples.Name = "mnuProjectsVSSamples";
		this.mnuProjectsVSSamples.Size = new System.Drawing.Size(246, 22);
		this.mnuProjectsVSSamples.Text = "VS Samples";
		this.mnuProjectsVSSamples.Click += new System.EventHandler(this.mnuProjectsVSSamples_Click);
		//
		// mnuProjectsSDKSamples
		//
		this.mnuProjectsSDKSamples.Name = "mnuProjectsSDKSamples";
		this.mnuProjectsSDKSamples.Size = new System.Drawing.Size(246, 22);
		this.mnuProjectsSDKSamples.Text = "SDK Samples";
		this.mnuProjectsSDKSamples.Click += new System.EventHandler(this.mnuProjectsSDKSamples_Click);
		//
		// toolStripSeparator7
		//
		this.toolStripSeparator7.Name = "toolStripSeparator7";
		this.toolStripSeparator7.Size = new System.Drawing.Size(243, 6);
		//
		// mnuProjectsAdvanced
		//
		this.mnuProjectsAdvanced.Name = "mnuProjectsAdvanced";
		this.mnuProjectsAdvanced.Size = new System.Drawing.Size(246, 22);
		this.mnuProjectsAdvanced.Text = "Advanced";
		this.mnuProjectsAdvanced.Click += new System.EventHandler(this.mnuProjectsAdvanced_Click);
		//
		// mnuProjectsDataAccess
		//
		this.mnuProjectsDataAccess.Name = "mnuProjectsDataAccess";
		this.mnuProjectsDataAccess.Size = new System.Drawing.Size(246, 22);
		this.mnuProjectsDataAccess.Text = "Data Access";
		this.mnuProjectsDataAccess.Click += new System.EventHandler(this.mnuProjectsDataAccess_Click);
		//
		// mnuProjectsFileAndFramework
		//
		this.mnuProjectsFileAndFramework.Name = "mnuProjectsFileAndFramework";
		this.mnuProjectsFileAndFramework.Size = new System.Drawing.Size(246, 22);
		this.mnuProjectsFileAndFramework.Text = "File && Framework";
		this.mnuProjectsFileAndFramework.Click += new System.EventHandler(this.mnuProjectsFileAndFramework_Click);
		//
		// mnuProjectsLanguageFrameworkAndSecurity
		//
		this.mnuProjectsLanguageFrameworkAndSecurity.Name = "mnuProjectsLanguageFrameworkAndSecurity";
		this.mnuProjectsLanguageFrameworkAndSecurity.Size = new System.Drawing.Size(246, 22);
		this.mnuProjectsLanguageFrameworkAndSecurity.Text = "Language Framework && Security";
		this.mnuProjectsLanguageFrameworkAndSecurity.Click += new System.EventHandler(this.mnuProjectsLanguageFrameworkAndSecurity_Click);
		//
		// mnuProjectsWinForms
		//
		this.mnuProjectsWinForms.Name = "mnuProjectsWinForms";
		this.mnuProjectsWinForms.Size = new System.Drawing.Size(246, 22);
		this.mnuProjectsWinForms.Text = "Win Forms";
		this.mnuProjectsWinForms.Click += new System.EventHandler(this.mnuProjectsWinForms_Click);
		//
		// toolStripSeparator15
		//
		this.toolStripSeparator15.Name = "toolStripSeparator15";
		this.toolStripSeparator15.Size = new System.Drawing.Size(243, 6);
		//
		// mnuProjectsInstantCSharp
		//
		this.mnuProjectsInstantCSharp.Name = "mnuProjectsInstantCSharp";
		this.mnuProjectsInstantCSharp.Size = new System.Drawing.Size(246, 22);
		this.mnuProjectsInstantCSharp.Text = "Instant C#";
		this.mnuProjectsInstantCSharp.Click += new System.EventHandler(this.mnuProjectsInstantCSharp_Click);
		//
		// helpToolStripMenuItem
		//
		this.helpToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuHelpContents,
            this.mnuSeparatorBeforeUpdates,
            this.mnuUpdates,
            this.toolStripSeparator11,
            this.mnuAbout});
		this.helpToolStripMenuItem.Name = "helpToolStripMenuItem";
		this.helpToolStripMenuItem.Size = new System.Drawing.Size(44, 20);
		this.helpToolStripMenuItem.Text = "&Help";
		//
		// mnuHelpContents
		//
		this.mnuHelpContents.Image = ((System.Drawing.Image)(resources.GetObject("mnuHelpContents.Image")));
		this.mnuHelpContents.Name = "mnuHelpContents";
		this.mnuHelpContents.ShortcutKeys = System.Windows.Forms.Keys.F1;
		this.mnuHelpContents.Size = new System.Drawing.Size(178, 22);
		this.mnuHelpContents.Text = "Help &Contents...";
		this.mnuHelpContents.Click += new System.EventHandler(this.mnuHelpContents_Click);
		//
		// mnuSeparatorBeforeUpdates
		//
		this.mnuSeparatorBeforeUpdates.Name = "mnuSeparatorBeforeUpdates";
		this.mnuSeparatorBeforeUpdates.Size = new System.Drawing.Size(175, 6);
		//
		// mnuUpdates
		//
		this.mnuUpdates.Name = "mnuUpdates";
		this.mnuUpdates.Size = new System.Drawing.Size(178, 22);
		this.mnuUpdates.Text = "&Updates...";
		this.mnuUpdates.Click += new System.EventHandler(this.mnuUpdates_Click);
		//
		// toolStripSeparator11
		//
		this.toolStripSeparator11.Name = "toolStripSeparator11";
		this.toolStripSeparator11.Size = new System.Drawing.Size(175, 6);
		//
		// mnuAbout
		//
		this.mnuAbout.Name = "mnuAbout";
		this.mnuAbout.Size = new System.Drawing.Size(178, 22);
		this.mnuAbout.Text = "&About Instant VB...";
		this.mnuAbout.Click += new System.EventHandler(this.mnuAbout_Click);
		//
		// toolStrip1
		//
		this.toolStrip1.AllowMerge = false;
		this.toolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
		this.toolStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tbConvert,
            this.tbClear,
            this.tbGroups,
            this.tbInsertFile,
            this.tbSelectAll,
            this.tbSave,
            this.tbFind,
            this.toolStripSeparator19,
            this.tbOptions,
            this.tbHelp});
		this.toolStrip1.Location = new System.Drawing.Point(0, 24);
		this.toolStrip1.Name = "toolStrip1";
		this.toolStrip1.Size = new System.Drawing.Size(760, 25);
		this.toolStrip1.TabIndex = 30;
		this.toolStrip1.Text = "toolStrip1";
		this.toolStrip1.DoubleClick += new System.EventHandler(this.toolStrip1_DoubleClick);
			this.toolStrip1.ItemClicked += new System.Windows.Forms.ToolStripItemClickedEventHandler(this.toolStrip1_ItemClicked);
		//
		// tbConvert
		//
		this.tbConvert.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
		this.tbConvert.Image = ((System.Drawing.Image)(resources.GetObject("tbConvert.Image")));
		this.tbConvert.ImageTransparentColor = System.Drawing.Color.Magenta;
		this.tbConvert.Name = "tbConvert";
		this.tbConvert.Size = new System.Drawing.Size(23, 22);
		this.tbConvert.ToolTipText = "Convert C# Code";
		//
		// tbClear
		//
		this.tbClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
		this.tbClear.Image = ((System.Drawing.Image)(resources.GetObject("tbClear.Image")));
		this.tbClear.ImageTransparentColor = System.Drawing.Color.Magenta;
		this.tbClear.Name = "tbClear";
		this.tbClear.Size = new System.Drawing.Size(23, 22);
		this.tbClear.ToolTipText = "Clear all Text";
		//
		// tbGroups
		//
		this.tbGroups.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
		this.tbGroups.Image = ((System.Drawing.Image)(resources.GetObject("tbGroups.Image")));
		this.tbGroups.ImageTransparentColor = System.Drawing.Color.Magenta;
		this.tbGroups.Name = "tbGroups";
		this.tbGroups.Size = new System.Drawing.Size(23, 22);
		this.tbGroups.ToolTipText = "Conversion Groups";
		//
		// tbInsertFile
		//
		this.tbInsertFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
		this.tbInsertFile.Image = ((System.Drawing.Image)(resources.GetObject("tbInsertFile.Image")));
		this.tbInsertFile.ImageTransparentColor = System.Drawing.Color.Magenta;
		this.tbInsertFile.Name = "tbInsertFile";
		this.tbInsertFile.Size = new System.Drawing.Size(23, 22);
		this.tbInsertFile.ToolTipText = "Insert File";
		//
		// tbSelectAll
		//
		this.tbSelectAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
		this.tbSelectAll.Image = ((System.Drawing.Image)(resources.GetObject("tbSelectAll.Image")));
		this.tbSelectAll.ImageTransparentColor = System.Drawing.Color.Magenta;
		this.tbSelectAll.Name = "tbSelectAll";
		this.tbSelectAll.Size = new System.Drawing.Size(23, 22);
		this.tbSelectAll.ToolTipText = "Select and Copy All Converted Code";
		//
		// tbSave
		//
		this.tbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
		this.tbSave.Image = ((System.Drawing.Image)(resources.GetObject("tbSave.Image")));
		this.tbSave.ImageTransparentColor = System.Drawing.Color.Magenta;
		this.tbSave.Name = "tbSave";
		this.tbSave.Size = new System.Drawing.Size(23, 22);
		this.tbSave.ToolTipText = "Save VB Snippet";
		//
		// tbFind
		//
		this.tbFind.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
		this.tbFind.Image = ((System.Drawing.Image)(resources.GetObject("tbFind.Image")));
		this.tbFind.ImageTransparentColor = System.Drawing.Color.Magenta;
		this.tbFind.Name = "tbFind";
		this.tbFind.Size = new System.Drawing.Size(23, 22);
		this.tbFind.ToolTipText = "Find";
		//
		// toolStripSeparator19
		//
		this.toolStripSeparator19.Name = "toolStripSeparator19";
		this.toolStripSeparator19.Size = new System.Drawing.Size(6, 25);
		//
		// tbOptions
		//
		this.tbOptions.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
		this.tbOptions.Image = ((System.Drawing.Image)(resources.GetObject("tbOptions.Image")));
		this.tbOptions.ImageTransparentColor = System.Drawing.Color.Magenta;
		this.tbOptions.Name = "tbOptions";
		this.tbOptions.Size = new System.Drawing.Size(23, 22);
		this.tbOptions.ToolTipText = "Conversion Options";
		//
		// tbHelp
		//
		this.tbHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
		this.tbHelp.Image = ((System.Drawing.Image)(resources.GetObject("tbHelp.Image")));
		this.tbHelp.ImageTransparentColor = System.Drawing.Color.Magenta;
		this.tbHelp.Name = "tbHelp";
		this.tbHelp.Size = new System.Drawing.Size(23, 22);
		this.tbHelp.ToolTipText = "Help for the Current Tab";
		//
		// frmMain
		//
		this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
		this.BackColor = System.Drawing.SystemColors.Control;
		this.ClientSize = new System.Drawing.Size(760, 473);
		this.Controls.Add(this.toolStrip1);
		this.Controls.Add(this.menuStrip1);
		this.Controls.Add(this.tabMain);
		this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
		this.MainMenuStrip = this.menuStrip1;
		this.Name = "frmMain";
		this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
		this.Text = "Instant VB";
		this.Load += new System.EventHandler(this.frmMain_Load);
			this.Closing += new System.ComponentModel.CancelEventHandler(this.frmMain_Closing);
			this.tabMain.ResumeLayout(false);
			this.tabPage1.ResumeLayout(false);
			this.tabPage1.PerformLayout();
			this.contextMenuStrip1.ResumeLayout(false);
			this.tabPage2.ResumeLayout(false);
			this.ctxTargetRightClickMenu.ResumeLayout(false);
			this.ctxSourceRightClickMenu.ResumeLayout(false);
			this.tabPage4.ResumeLayout(false);
			this.tabPage4.PerformLayout();
			this.contextMenuStrip2.ResumeLayout(false);
			this.tabPage3.ResumeLayout(false);
			this.ctxASPTargetRightClickMenu.ResumeLayout(false);
			this.ctxASPSourceRightClickMenu.ResumeLayout(false);
			this.menuStrip1.ResumeLayout(false);
			this.menuStrip1.PerformLayout();
			this.toolStrip1.ResumeLayout(false);
			this.toolStrip1.PerformLayout();
			this.ResumeLayout(false);
			this.PerformLayout();

	}

}
#pragma warning restore 1591
