/*
 * The application's main window: it builds its controls, restores the saved options and the
 * histories of converted projects and folders, and fills the Convert Group menu while a splash
 * form stays on screen. Each group menu item is created with the group name as its text, and one
 * shared click handler reads that text back and converts the group's projects one after another.
 * History edits go through RecentHistory and then reload the list view from stored history, so the
 * view always shows what is saved. The Paste handler sends its work to the snippet pane or the ASP
 * pane according to the selected tab. InsertFileHeaders adds the configured header text to the top
 * of every converted .vb file in a folder tree.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.Win32;
using System.Threading;

internal partial class frmMain: System.Windows.Forms.Form {

    #region Constants
    const string RegSection = "Instant VB GUI";
    const string RegMainWindowState = "Main Window State";
    const string RegMainWindowLeft = "Main Window Left";
    const string RegMainWindowTop = "Main Window Top";
    const string RegMainWindowWidth = "Main Window Width";
    const string RegMainWindowHeight = "Main Window Height";
    const string RegCSharpPaneWidth = "C# Pane Width";
    const string RegStandardRegCode = "Standard Reg Code";
    const string RegBuildDateOnRegCodeEntry = "Build Date on Reg Code Entry";
    #endregion Constants

    #region Static Fields
    static string z_b9;
    static long lastTickCount;
    /// <summary>
    /// Starts as an empty array rather than null, so code that checks its length or loops over it
    /// works before any arguments have been stored.
    /// </summary>
    static string[] g_sArguments = new string[0];
    // Log name the splash pads; kept for the run.
    internal static string ms_LogName = "";
    #endregion Static Fields

    #region Fields
    private string currentPath;
    private System.Windows.Forms.TabControl tabMain;
    private System.Windows.Forms.TabPage tabPage1;
    private System.Windows.Forms.LinkLabel linkNotesWarningsAndTasks;
    private System.Windows.Forms.LinkLabel linkViewConvertedProjectFolder;
    private System.Windows.Forms.LinkLabel linkCompare;
    private System.Windows.Forms.Label lblOriginalMessages;
    private System.Windows.Forms.Label lblConversionHistory;
    private System.Windows.Forms.ListView lsvProjects;
    private System.Windows.Forms.ColumnHeader columnHeader1;
    private System.Windows.Forms.ColumnHeader columnHeader2;
    private System.Windows.Forms.ColumnHeader columnHeader3;
    private System.Windows.Forms.ColumnHeader columnHeader4;
    private System.Windows.Forms.ContextMenuStrip contextMenuStrip1;
    private System.Windows.Forms.ToolStripMenuItem mnuLaunchProject;
    private System.Windows.Forms.ToolStripMenuItem mnuViewProjectFolder;
    private System.Windows.Forms.ToolStripMenuItem mnuNotesWarningsAndTasks;
    private System.Windows.Forms.ToolStripMenuItem mnuProjectDeleteFromList;
    private System.Windows.Forms.ToolStripMenuItem mnuClearEntireList;
    private System.Windows.Forms.LinkLabel linkConvertedProject;
    private System.Windows.Forms.Button cmdConvertProject;
    private System.Windows.Forms.TextBox txtCSharpProjectFile;
    private System.Windows.Forms.TextBox txtVBProjectDirectory;
    private System.Windows.Forms.Label lblStatus;
    private System.Windows.Forms.Label lblProgress;
    private System.Windows.Forms.Button cmdVBTargetDirectory;
    private System.Windows.Forms.Button cmdCSharpProjectFile;
    private System.Windows.Forms.ProgressBar prgConvertProgress;
    private System.Windows.Forms.Label label1;
    private System.Windows.Forms.Label label4;
    private System.Windows.Forms.TabPage tabPage2;
    private System.Windows.Forms.RichTextBox txtVBTarget;
    private System.Windows.Forms.ContextMenuStrip ctxTargetRightClickMenu;
    private System.Windows.Forms.ToolStripMenuItem mnuTargetSelectAndCopyAllRichText;
    private System.Windows.Forms.ToolStripMenuItem mnuTargetSelectAndCopyAllPlainText;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
    private System.Windows.Forms.ToolStripMenuItem mnuTargetClear;
    private System.Windows.Forms.ToolStripMenuItem mnuTargetCopy;
    private System.Windows.Forms.ToolStripMenuItem mnuTargetCopyPlain;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
    private System.Windows.Forms.ToolStripMenuItem mnuTargetSave;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator3;
    private System.Windows.Forms.ToolStripMenuItem mnuTargetFind;
    private System.Windows.Forms.ToolStripMenuItem mnuCompareToOriginal;
    private System.Windows.Forms.Splitter splitter1;
    private System.Windows.Forms.RichTextBox txtCSharpSource;
    private System.Windows.Forms.ContextMenuStrip ctxSourceRightClickMenu;
    private System.Windows.Forms.ToolStripMenuItem mnuSourceConvert;
    private System.Windows.Forms.ToolStripMenuItem mnuSourceInsertFile;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator12;
    private System.Windows.Forms.ToolStripMenuItem mnuSourceSelectAll;
    private System.Windows.Forms.ToolStripMenuItem mnuSourceClear;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator13;
    private System.Windows.Forms.ToolStripMenuItem samplesToolStripMenuItem;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleHidden;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleHiddenArrays;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleBlocks;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleHiddenCasting;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleComments;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleCompoundLines;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleHiddenConditionalCompilation;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleConditionalToIfElse;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleConditionalToIIf;
    private System.Windows.Forms.ToolStripMenuItem mnuHiddenDefaultAccessModsOnTypes;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleHiddenEnums;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleHiddenEventsAndDelegates;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleAssignmentsWithinExpressions;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleFracturedLines;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleCSharp3Test;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleHiddenGeneric;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleHiddenInterfaces;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleHiddenLogical;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleHiddenLoops;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleMethodHeaders;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleHiddenMisc;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleNestedClasses;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleNullableTypes;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleHiddenOO;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleHiddenOverloads;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleRefTypeComparisons;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleHiddenStringLiterals;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleStructures;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleHiddenSwitch;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleHiddenUnsafeCode;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleHiddenUnsignedTypes;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleArrays;
    private System.Windows.Forms.ToolStripMenuItem conditionalStatementsToolStripMenuItem;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleConditionalCompilationOne;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleConditionalOperator;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleSwitch;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleGenericClasses;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleGenericMethods;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleInheritanceKeywords;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleInterfaces;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleLogicalExpressions;
    private System.Windows.Forms.ToolStripMenuItem loopsToolStripMenuItem;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleForLoops;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleWhileLoops;
    private System.Windows.Forms.ToolStripMenuItem miscToolStripMenuItem;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleAPIFunctions;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleAttributes;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleCasting;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleConditionalCompilationTwo;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleEnums;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleEventsAndDelegates;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleStringLiterals;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleTryCatch;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleOperatorOverloading;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleProperties;
    private System.Windows.Forms.ToolStripMenuItem mnuSampleVariableDeclarations;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator14;
    private System.Windows.Forms.ToolStripMenuItem mnuSourceFind;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator21;
    private System.Windows.Forms.ToolStripMenuItem mnuSourceCut;
    private System.Windows.Forms.ToolStripMenuItem mnuSourceCopy;
    private System.Windows.Forms.ToolStripMenuItem mnuSourcePaste;
    private System.Windows.Forms.ToolStripMenuItem mnuPasteAndConvert;
    private System.Windows.Forms.ToolStripMenuItem mnuSourceUndo;
    private System.Windows.Forms.TabPage tabPage4;
    private System.Windows.Forms.LinkLabel linkFolderNotesWarningsAndTasks;
    private System.Windows.Forms.LinkLabel linkViewTargetFolder;
    private System.Windows.Forms.Label lblFolderOriginalMessages;
    private System.Windows.Forms.Label lblFolderConversionHistory;
    private System.Windows.Forms.ListView lsvFolders;
    private System.Windows.Forms.ColumnHeader columnHeader5;
    private System.Windows.Forms.ColumnHeader columnHeader6;
    private System.Windows.Forms.ColumnHeader columnHeader7;
    private System.Windows.Forms.ColumnHeader columnHeader8;
    private System.Windows.Forms.ContextMenuStrip contextMenuStrip2;
    private System.Windows.Forms.ToolStripMenuItem mnuViewFolder;
    private System.Windows.Forms.ToolStripMenuItem mnuFolderNotesWarningsAndTasks;
    private System.Windows.Forms.ToolStripMenuItem mnuFolderDeleteFromList;
    private System.Windows.Forms.ToolStripMenuItem mnuFolderClearEntireList;
    private System.Windows.Forms.Label lblFolderStatus;
    private System.Windows.Forms.Button cmdConvertFolder;
    private System.Windows.Forms.TextBox txtSourceFolder;
    private System.Windows.Forms.TextBox txtTargetFolder;
    private System.Windows.Forms.Label lblFolderProgress;
    private System.Windows.Forms.Button cmdTargetFolder;
    private System.Windows.Forms.Button cmdSourceFolder;
    private System.Windows.Forms.ProgressBar prgFolderProgress;
    private System.Windows.Forms.Label label8;
    private System.Windows.Forms.Label label9;
    private System.Windows.Forms.TabPage tabPage3;
    private System.Windows.Forms.RichTextBox txtASPTarget;
    private System.Windows.Forms.ContextMenuStrip ctxASPTargetRightClickMenu;
    private System.Windows.Forms.ToolStripMenuItem mnuASPTargetSelectAll;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator23;
    private System.Windows.Forms.ToolStripMenuItem mnuASPTargetClear;
    private System.Windows.Forms.ToolStripMenuItem mnuASPTargetCopy;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator24;
    private System.Windows.Forms.ToolStripMenuItem mnuASPTargetFind;
    private System.Windows.Forms.Splitter splitter2;
    private System.Windows.Forms.RichTextBox txtASPSource;
    private System.Windows.Forms.ContextMenuStrip ctxASPSourceRightClickMenu;
    private System.Windows.Forms.ToolStripMenuItem mnuASPSourceConvert;
    private System.Windows.Forms.ToolStripMenuItem mnuASPSourceInsertFile;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator17;
    private System.Windows.Forms.ToolStripMenuItem mnuASPSourceSelectAll;
    private System.Windows.Forms.ToolStripMenuItem mnuASPSourceClear;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator18;
    private System.Windows.Forms.ToolStripMenuItem mnuASPSourceFind;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator22;
    private System.Windows.Forms.ToolStripMenuItem mnuASPSourceCut;
    private System.Windows.Forms.ToolStripMenuItem mnuASPSourceCopy;
    private System.Windows.Forms.ToolStripMenuItem mnuASPSourcePaste;
    private System.Windows.Forms.ToolStripMenuItem mnuASPPasteAndConvert;
    private System.Windows.Forms.ToolStripMenuItem mnuASPSourceUndo;
    private System.Windows.Forms.HelpProvider HelpProvider1;
    private System.Windows.Forms.MenuStrip menuStrip1;
    private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem1;
    private System.Windows.Forms.ToolStripMenuItem mnuMainMenuSave;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator8;
    private System.Windows.Forms.ToolStripMenuItem mnuExit;
    private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem2;
    private System.Windows.Forms.ToolStripMenuItem mnuCut;
    private System.Windows.Forms.ToolStripMenuItem mnuCopy;
    private System.Windows.Forms.ToolStripMenuItem mnuPaste;
    private System.Windows.Forms.ToolStripMenuItem mnuUndo;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator9;
    private System.Windows.Forms.ToolStripMenuItem mnuClear;
    private System.Windows.Forms.ToolStripMenuItem mnuSelectVB;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator10;
    private System.Windows.Forms.ToolStripMenuItem mnuMainMenuInsertFile;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator20;
    private System.Windows.Forms.ToolStripMenuItem mnuMainMenuFind;
    private System.Windows.Forms.ToolStripMenuItem mnuMainMenuFindAgain;
    private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem3;
    private System.Windows.Forms.ToolStripMenuItem mnuConversionGroups;
    private System.Windows.Forms.ToolStripMenuItem mnuOptions;
    private System.Windows.Forms.ToolStripMenuItem convertToolStripMenuItem;
    private System.Windows.Forms.ToolStripMenuItem mnuConvertProject;
    private System.Windows.Forms.ToolStripMenuItem mnuConvertSnippet;
    private System.Windows.Forms.ToolStripMenuItem mnuConvertFolder;
    private System.Windows.Forms.ToolStripMenuItem mnuConvertASPSnippet;
    private System.Windows.Forms.ToolStripMenuItem mnuConvertGroup;
    private System.Windows.Forms.ToolStripMenuItem mnuTests;
    private System.Windows.Forms.ToolStripMenuItem mnuInternalTests;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator4;
    private System.Windows.Forms.ToolStripMenuItem mnuASPSamples;
    private System.Windows.Forms.ToolStripMenuItem mnuRJTest;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator6;
    private System.Windows.Forms.ToolStripMenuItem mnuAllProjects;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator16;
    private System.Windows.Forms.ToolStripMenuItem mnuLINQProject;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator25;
    private System.Windows.Forms.ToolStripMenuItem mnu2005BaseClassLibrary;
    private System.Windows.Forms.ToolStripMenuItem mnu2005DataAccess;
    private System.Windows.Forms.ToolStripMenuItem mnu2005WindowsForms;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator5;
    private System.Windows.Forms.ToolStripMenuItem mnuHtmlEditorControl;
    private System.Windows.Forms.ToolStripMenuItem mnuProjectsVSSamples;
    private System.Windows.Forms.ToolStripMenuItem mnuProjectsSDKSamples;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator7;
    private System.Windows.Forms.ToolStripMenuItem mnuProjectsAdvanced;
    private System.Windows.Forms.ToolStripMenuItem mnuProjectsDataAccess;
    private System.Windows.Forms.ToolStripMenuItem mnuProjectsFileAndFramework;
    private System.Windows.Forms.ToolStripMenuItem mnuProjectsLanguageFrameworkAndSecurity;
    private System.Windows.Forms.ToolStripMenuItem mnuProjectsWinForms;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator15;
    private System.Windows.Forms.ToolStripMenuItem mnuProjectsInstantCSharp;
    private System.Windows.Forms.ToolStripMenuItem helpToolStripMenuItem;
    private System.Windows.Forms.ToolStripMenuItem mnuHelpContents;
    private System.Windows.Forms.ToolStripSeparator mnuSeparatorBeforeUpdates;
    private System.Windows.Forms.ToolStripMenuItem mnuUpdates;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator11;
    private System.Windows.Forms.ToolStripMenuItem mnuAbout;
    private System.Windows.Forms.ToolStrip toolStrip1;
    private System.Windows.Forms.ToolStripButton tbConvert;
    private System.Windows.Forms.ToolStripButton tbClear;
    private System.Windows.Forms.ToolStripButton tbGroups;
    private System.Windows.Forms.ToolStripButton tbInsertFile;
    private System.Windows.Forms.ToolStripButton tbSelectAll;
    private System.Windows.Forms.ToolStripButton tbSave;
    private System.Windows.Forms.ToolStripButton tbFind;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator19;
    private System.Windows.Forms.ToolStripButton tbOptions;
    private System.Windows.Forms.ToolStripButton tbHelp;
    /// <summary>
    /// Designer container for non-control components; Dispose releases it only when it is not null.
    /// </summary>
    private IContainer components;
    private bool isConverting;
    private bool isCancelled;
    private System.Windows.Forms.RichTextBox activeTextBox;
    private bool isLoaded;
    /// <summary>
    /// Both pending lists start empty rather than null, so they can be added to or counted without
    /// a null check.
    /// </summary>
    private List<string> pendingFiles = new List<string>();
    private List<string> pendingFolders = new List<string>();
    /// <summary>
    /// Starts as an empty string rather than null.
    /// </summary>
    private string lastFolder = "";
    #endregion Fields

    #region Constructors
    /// <summary>
    /// The window is set up on the calling thread while the splash is up, and only then is the
    /// splash closed. The title depends on the conversion mode. Demo is checked first, so it wins
    /// even when ModeSet is also true. Otherwise ModeSet gives the evaluation title, and if neither
    /// applies the plain product name is used.
    /// </summary>
    internal frmMain()
    {
        // Must run first: every later line touches controls that InitializeComponent creates.
        this.InitializeComponent();
        // The splash is created before the slower loading steps below, so it is already showing
        // while settings and menus load.
        frmSplash close_ = new frmSplash(this, false, z_b9);
        TextHelper.InitializeHelp(this.HelpProvider1, this);
        // The status, progress bar and progress labels on the project and folder tabs start
        // hidden, so nothing shows until a conversion has something to report.
        this.lblStatus.Visible = false;
        this.prgConvertProgress.Visible = false;
        this.lblProgress.Visible = false;
        this.lblFolderStatus.Visible = false;
        this.prgFolderProgress.Visible = false;
        this.lblFolderProgress.Visible = false;
        // Fills both history list views before their column widths are set on the next two lines.
        this.LoadSettings();
        ProjectsLvi.SetProjectColWidth(this.lsvProjects);
        ProjectsLvi.SetRepColWidth(this.lsvFolders);
        this.RefreshProjectGroupsMenu();
        // Blocks this thread for 1.5 seconds, so the splash stays up for at least that long on top
        // of the loading time, even when loading is instant.
        System.Threading.Thread.Sleep(1500);
        close_.Close();
        // The Tests menu and the hidden samples menu are never shown to the user; the constructor
        // hides them every time.
        this.mnuTests.Visible = false;
        this.mnuSampleHidden.Visible = false;
        if (Conversion.Mode == Conversion.eMode.Demo) {
            this.Text = "Instant VB (Demo Edition)";
        }
        else if (Conversion.ModeSet) {
            this.Text = "Instant VB (Evaluation Copy)";
        }
        else {
            this.Text = "Instant VB";
        }
    }
    #endregion Constructors

    #region Methods

    #region Public Methods
    /// <summary>
    /// Standard dispose pattern: managed components are released only on an explicit dispose
    /// (disposing true), and the base form is always disposed as well.
    /// </summary>
    protected override void Dispose(bool disposing)
    {
        if (disposing && (this.components != null)) {
            this.components.Dispose();
        }
        base.Dispose(disposing);
    }
    #endregion Public Methods

    #region Non-Public Methods
    /// <summary>
    /// Clears the Convert Group submenu before adding items, so repeated calls after the groups
    /// dialog leave no duplicates. Each group gets one item, in the order SortedGroups returns, and
    /// all items share one click handler. For example, three saved groups give three items and an
    /// enabled menu. With no groups the submenu stays empty and is disabled.
    /// </summary>
    void RefreshProjectGroupsMenu()
    {
        bool any = false;
        this.mnuConvertGroup.DropDownItems.Clear();
        System.Collections.ArrayList names = ProjectGroups.SortedGroups;
        for (int i = 0; i < names.Count; i++) {
            // The item's text is the group name, and ProjectGroupMenuItem_Click depends on that
            // text to find the group, so the text must not be changed or decorated.
            this.mnuConvertGroup.DropDownItems.Add(names[i].ToString(), null, this.ProjectGroupMenuItem_Click);
            any = true;
        }
        this.mnuConvertGroup.Enabled = any;
    }
    void ProjectGroupMenuItem_Click(object sender, System.EventArgs e)
    {
        // Recovers the group name from the item's text, as set in RefreshProjectGroupsMenu.
        string groupname = ((ToolStripMenuItem)sender).Text;
        // Passes false, so the window stays open and a completion message is shown when the group
        // finishes.
        this.UpgradeProjectGroup(groupname, false);
    }
    /// <summary>
    /// Converts every project of a group one at a time, in list order. The C# project file list and
    /// the VB folder list are read as parallel lists by the same index, so entry i of one pairs
    /// with entry i of the other. The loop is driven by the number of C# project files.
    /// </summary>
    void UpgradeProjectGroup(string groupName, bool exitWhenDone)
    {
        ProjectGroups.ProjectPaths paths = ProjectGroups.GroupProjects(groupName);
        int n = paths.oCSharpProjectFiles.Count;
        // An empty group shows only the information message and returns. Application.Exit is not
        // reached on this path, even when exitWhenDone is true.
        if (n == 0) {
            MessageBox.Show(this, "The project group " + groupName + " has no projects.",
                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
            return;
        }
        for (int i = 0; i < n; i++) {
            string csharpfile = paths.oCSharpProjectFiles[i];
            string vbfolder = paths.oVBFolders[i];
            // Each call finishes before the next index starts, because the project conversions run
            // one after another on this thread. exitWhenDone is passed through to every
            // conversion.
            this.ProjectFileConversion(csharpfile, vbfolder, true, exitWhenDone);
        }
        // When the caller asked to exit, the application closes after the last project and no
        // completion message is shown; otherwise the user is told the group is done.
        if(exitWhenDone){
            Application.Exit();
        }
        else{
            MessageBox.Show(this, "The conversion of the project group " + groupName + " is complete.",
                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
        }
    }
    /// <summary>
    /// Loads the saved options and the two conversion histories.
    /// </summary>
    void LoadSettings()
    {
        // Must run before the next line, which reads t_iTabIndent from the wizard's settings.
        frmConversionWizard.Initialize();
        // Builds the indent string as t_iTabIndent spaces. For example, 4 gives four spaces, and 0
        // gives an empty string.
        TextHelper.IndentString = "".PadLeft(frmConversionWizard.t_iTabIndent, ' ');
        // Projects and folders are kept in separate histories, each loaded into its own list view.
        RecentHistory.LoadRecentlyConvertedListFromRegistry(this.lsvProjects);
        RecentHistory.LoadRecentlyConvertedFoldersFromRegistry(this.lsvFolders);
    }

    /// <summary>
    /// Tools > Conversion Groups and the toolbar's Groups button: the groups dialog, then the
    /// Convert Group menu rebuilt from the groups it saved.
    /// </summary>
    void ShowConversionGroups()
    {
        new frmVBProjectGroups(this);
        // Runs after the dialog's constructor returns, so the menu reflects the groups as they
        // stand at that point.
        this.RefreshProjectGroupsMenu();
    }

    void mnuConversionGroups_Click(object sender, System.EventArgs e)
    {
        this.ShowConversionGroups();
    }

    /// <summary>
    /// Only the first selected row is removed, even when several are selected. With no selection
    /// nothing happens. After removing the row, the list is rebuilt from stored history and the
    /// quick links are then loaded into the same list view.
    /// </summary>
    void mnuProjectDeleteFromList_Click(object sender, System.EventArgs e)
    {
        if (this.lsvProjects.SelectedItems.Count > 0) {
            RecentHistory.RemoveFromHistory(this.lsvProjects.SelectedItems[0].Text);
            RecentHistory.LoadRecentlyConvertedListFromRegistry(this.lsvProjects);
            RecentHistory.LoadQuickLinksFromRegistry(this.lsvProjects);
        }
    }

    /// <summary>
    /// Removes every row's entry from history by its text, and only then reloads the view. The view
    /// is not changed during the loop, so the indices stay valid while it runs. The busy cursor
    /// covers the whole loop and the reload.
    /// </summary>
    void mnuClearEntireList_Click(object sender, System.EventArgs e)
    {
        BusyCursor.Add();
        for (int i = 0; i < this.lsvProjects.Items.Count; i++) {
            RecentHistory.RemoveFromHistory(this.lsvProjects.Items[i].Text);
        }
        RecentHistory.LoadRecentlyConvertedListFromRegistry(this.lsvProjects);
        BusyCursor.Remove();
    }

    /// <summary>
    /// Context-menu paste for the C# snippet pane; it always pastes there, whatever tab is
    /// selected.
    /// </summary>
    void mnuSourcePaste_Click(object sender, System.EventArgs e)
    {
        this.PasteSnippetSource();
    }

    void mnuASPSourcePaste_Click(object sender, System.EventArgs e)
    {
        this.PasteASPSource();
    }

    /// <summary>
    /// Edit &gt; Paste picks its target by tab index. Index 1 pastes into the C# snippet pane and
    /// index 3 into the ASP pane. Any other tab, such as 0 or 2, does nothing.
    /// </summary>
    void mnuPaste_Click(object sender, System.EventArgs e)
    {
        if (this.tabMain.SelectedIndex == 1) {
            this.PasteSnippetSource();
        }
        else if (this.tabMain.SelectedIndex == 3) {
            this.PasteASPSource();
        }
    }

    // The Tests menu (hidden by the constructor) converts the developers' own project sets,
    // none of which ships with the program; its items do nothing here.
    void mnuInternalTests_Click(object sender, System.EventArgs e) { }
    void mnuASPSamples_Click(object sender, System.EventArgs e) { }
    void mnuRJTest_Click(object sender, System.EventArgs e) { }
    void mnuAllProjects_Click(object sender, System.EventArgs e) { }
    void mnuLINQProject_Click(object sender, System.EventArgs e) { }
    void mnu2005BaseClassLibrary_Click(object sender, System.EventArgs e) { }
    void mnu2005DataAccess_Click(object sender, System.EventArgs e) { }
    void mnu2005WindowsForms_Click(object sender, System.EventArgs e) { }
    void mnuHtmlEditorControl_Click(object sender, System.EventArgs e) { }
    void mnuProjectsVSSamples_Click(object sender, System.EventArgs e) { }
    void mnuProjectsSDKSamples_Click(object sender, System.EventArgs e) { }
    void mnuProjectsAdvanced_Click(object sender, System.EventArgs e) { }
    void mnuProjectsDataAccess_Click(object sender, System.EventArgs e) { }
    void mnuProjectsFileAndFramework_Click(object sender, System.EventArgs e) { }
    void mnuProjectsLanguageFrameworkAndSecurity_Click(object sender, System.EventArgs e) { }
    void mnuProjectsWinForms_Click(object sender, System.EventArgs e) { }
    void mnuProjectsInstantCSharp_Click(object sender, System.EventArgs e) { }

    /// <summary>
    /// Puts the header text of the options at the top of every converted VB file under the folder.
    /// </summary>
    static void InsertFileHeaders(string folder)
    {
        // Searches every subfolder for .vb files. Each file is rewritten in place, so calling this
        // twice on the same folder adds the header twice.
        foreach (string file in System.IO.Directory.GetFiles(folder, "*.vb", System.IO.SearchOption.AllDirectories)) {
            // The file is read and written back with the same encoding, Encoding.Default, the
            // system's default code page, so the existing text keeps its encoding through the
            // round trip.
            string text = System.IO.File.ReadAllText(file, System.Text.Encoding.Default);
            // The new content is the header text, then one newline, then the file's original text
            // unchanged.
            System.IO.File.WriteAllText(file, frmConversionWizard.FileHeaderText + strings_CS.NewLine + text, System.Text.Encoding.Default);
        }
    }
    #endregion Non-Public Methods

    #endregion Methods
}
