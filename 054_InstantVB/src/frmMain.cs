using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.Win32;
using System.Threading;

internal partial class frmMain: System.Windows.Forms.Form {

    #region Constants
    /// <summary>
    /// The names below identify saved settings values. Renaming one means values stored by earlier
    /// runs are no longer found under the new name.
    /// </summary>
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
    static string appTitle;
    static long lastTickCount;
    static string[] startupArgs;
    #endregion Static Fields

    #region Fields
    private string currentPath;
    private System.Windows.Forms.TabControl tabMain;
    private System.Windows.Forms.TabPage tabPage1;
    private System.Windows.Forms.TabPage tabPage2;
    private System.Windows.Forms.Splitter splitter1;
    private System.Windows.Forms.ProgressBar progressBar1;
    private System.Windows.Forms.Label label1;
    private System.Windows.Forms.Label label2;
    private System.Windows.Forms.Label label3;
    private System.Windows.Forms.Label label4;
    private System.Windows.Forms.TextBox textBox1;
    private System.Windows.Forms.TextBox textBox2;
    private System.Windows.Forms.Button button1;
    private System.Windows.Forms.Button button2;
    private System.Windows.Forms.RichTextBox richTextBox1;
    private System.Windows.Forms.RichTextBox richTextBox2;
    private System.Windows.Forms.TabPage tabPage3;
    private System.Windows.Forms.Splitter splitter2;
    private System.Windows.Forms.RichTextBox richTextBox3;
    private System.Windows.Forms.RichTextBox richTextBox4;
    private System.Windows.Forms.Button button3;
    private System.Windows.Forms.TabPage tabPage4;
    private System.Windows.Forms.Label label5;
    private System.Windows.Forms.Button button4;
    private System.Windows.Forms.TextBox textBox3;
    private System.Windows.Forms.TextBox textBox4;
    private System.Windows.Forms.Label label6;
    private System.Windows.Forms.Button button5;
    private System.Windows.Forms.Button button6;
    private System.Windows.Forms.ProgressBar progressBar2;
    private System.Windows.Forms.Label label7;
    private System.Windows.Forms.Label label8;
    private System.Windows.Forms.LinkLabel linkLabel1;
    private System.Windows.Forms.Label label9;
    private System.Windows.Forms.Label label10;
    private System.Windows.Forms.ListView listView1;
    private System.Windows.Forms.ColumnHeader columnHeader1;
    private System.Windows.Forms.ColumnHeader columnHeader2;
    private System.Windows.Forms.ColumnHeader columnHeader3;
    private System.Windows.Forms.ColumnHeader columnHeader4;
    private System.Windows.Forms.LinkLabel linkLabel2;
    private System.Windows.Forms.Label label11;
    private System.Windows.Forms.Label label12;
    private System.Windows.Forms.ListView listView2;
    private System.Windows.Forms.ColumnHeader columnHeader5;
    private System.Windows.Forms.ColumnHeader columnHeader6;
    private System.Windows.Forms.ColumnHeader columnHeader7;
    private System.Windows.Forms.ColumnHeader columnHeader8;
    private System.Windows.Forms.LinkLabel linkLabel3;
    private System.Windows.Forms.LinkLabel linkLabel4;
    private System.Windows.Forms.LinkLabel linkLabel5;
    private System.Windows.Forms.LinkLabel linkLabel6;
    private System.Windows.Forms.HelpProvider helpProvider1;
    private MenuStrip mainMenuStrip;
    private ToolStripMenuItem menuItem1;
    private ToolStripMenuItem menuItem2;
    private ToolStripSeparator menuSeparator1;
    private ToolStripMenuItem menuItem3;
    private ToolStripMenuItem menuItem4;
    private ToolStripMenuItem menuItem5;
    private ToolStripMenuItem menuItem6;
    private ToolStripMenuItem menuItem7;
    private ToolStripSeparator menuSeparator2;
    private ToolStripMenuItem menuItem8;
    private ToolStripMenuItem menuItem9;
    private ToolStripSeparator menuSeparator3;
    private ToolStripMenuItem menuItem10;
    private ToolStripMenuItem menuItem11;
    private ToolStripMenuItem menuItem12;
    private ToolStripMenuItem menuItem13;
    private ToolStripMenuItem menuItem14;
    private ToolStripMenuItem menuItem15;
    private ToolStripMenuItem menuItem16;
    private ToolStripMenuItem menuItem17;
    private ToolStripMenuItem menuItem18;
    private ToolStripMenuItem menuItem19;
    private ToolStripMenuItem checkProjectGroupsFileToolStripMenuItem;
    private ToolStripMenuItem menuItem20;
    private ToolStripMenuItem menuItem21;
    private ToolStripSeparator menuSeparator4;
    private ToolStripMenuItem menuItem22;
    private ToolStripMenuItem menuItem23;
    private ToolStripMenuItem menuItem24;
    private ToolStripSeparator menuSeparator5;
    private ToolStripMenuItem menuItem25;
    private ToolStripMenuItem menuItem26;
    private ToolStripSeparator menuSeparator6;
    private ToolStripMenuItem menuItem27;
    private ToolStripSeparator menuSeparator7;
    private ToolStripMenuItem menuItem28;
    private ToolStripMenuItem menuItem29;
    private ToolStripMenuItem menuItem30;
    private ToolStripSeparator menuSeparator8;
    private ToolStripMenuItem menuItem31;
    private ToolStripMenuItem menuItem32;
    private ToolStripMenuItem menuItem33;
    private ToolStripMenuItem menuItem34;
    private ToolStripMenuItem menuItem35;
    private ToolStripSeparator menuSeparator9;
    private ToolStripMenuItem menuItem36;
    private ToolStripMenuItem menuItem37;
    private ToolStripMenuItem menuItem38;
    private ToolStripSeparator menuSeparator10;
    private ToolStripMenuItem menuItem39;
    private ToolStrip mainToolStrip;
    private ToolStripButton toolOpenCSharpProj;
    private ToolStripButton toolUpgradeProj;
    private ToolStripButton toolCheckProjGroup;
    private ToolStripButton toolRunVBExe;
    private ToolStripButton toolCompileVBExe;
    private ToolStripButton toolMainOptions;
    private ToolStripButton toolRunInstantC;
    private ToolStripSeparator toolStripSeparator1;
    private ToolStripButton toolOpenProjFolder;
    private ToolStripButton toolHelp;
    private ContextMenuStrip contextMenu1;
    private ToolStripMenuItem menuItem40;
    private ToolStripMenuItem menuItem41;
    private ToolStripMenuItem menuItem42;
    private ToolStripMenuItem menuItem43;
    private ToolStripMenuItem menuItem44;
    private ContextMenuStrip contextMenu2;
    private ToolStripMenuItem menuItem45;
    private ToolStripMenuItem menuItem46;
    private ToolStripMenuItem menuItem47;
    private ToolStripMenuItem menuItem48;
    private ContextMenuStrip contextMenu3;
    private ToolStripMenuItem menuItem49;
    private ToolStripMenuItem menuItem50;
    private ToolStripSeparator menuSeparator11;
    private ToolStripMenuItem menuItem51;
    private ToolStripMenuItem menuItem52;
    private ToolStripSeparator menuSeparator12;
    private ToolStripMenuItem menuItem53;
    private ToolStripMenuItem menuItem54;
    private ToolStripMenuItem menuItem55;
    private ContextMenuStrip contextMenu4;
    private ToolStripMenuItem menuItem56;
    private ToolStripMenuItem menuItem57;
    private ToolStripMenuItem menuItem58;
    private ContextMenuStrip contextMenu5;
    private ToolStripMenuItem menuItem59;
    private ToolStripMenuItem menuItem60;
    private ToolStripSeparator menuSeparator13;
    private ToolStripMenuItem menuItem61;
    private ToolStripMenuItem menuItem62;
    private ToolStripMenuItem menuItem63;
    private ToolStripSeparator menuSeparator14;
    private ToolStripMenuItem menuItem64;
    private ToolStripSeparator menuSeparator15;
    private ToolStripMenuItem menuItem65;
    private ToolStripMenuItem menuItem66;
    private ContextMenuStrip contextMenu6;
    private ToolStripMenuItem menuItem67;
    private ToolStripMenuItem menuItem68;
    private ToolStripSeparator menuSeparator16;
    private ToolStripMenuItem menuItem69;
    private ToolStripMenuItem menuItem70;
    private ToolStripSeparator menuSeparator17;
    private ToolStripMenuItem menuItem71;
    private ToolStripSeparator menuSeparator18;
    private ToolStripMenuItem menuItem72;
    private ToolStripMenuItem menuItem73;
    private ToolStripMenuItem menuItem74;
    private ToolStripMenuItem menuItem75;
    private ToolStripMenuItem menuItem76;
    private ToolStripMenuItem menuItem77;
    private ToolStripMenuItem menuItem78;
    private ToolStripMenuItem menuItem79;
    private ToolStripMenuItem menuItem80;
    private ToolStripMenuItem menuItem81;
    private ToolStripMenuItem menuItem82;
    private ToolStripMenuItem menuItem83;
    private ToolStripMenuItem menuItem84;
    private ToolStripMenuItem menuItem85;
    private ToolStripMenuItem menuItem86;
    private ToolStripMenuItem menuItem87;
    private ToolStripMenuItem menuItem88;
    private ToolStripMenuItem menuItem89;
    private ToolStripMenuItem menuItem90;
    private ToolStripMenuItem menuItem91;
    private ToolStripMenuItem menuItem92;
    private ToolStripMenuItem menuItem93;
    private ToolStripMenuItem menuItem94;
    private ToolStripMenuItem menuItem95;
    private ToolStripMenuItem menuItem96;
    private ToolStripMenuItem menuItem97;
    private ToolStripMenuItem menuItem98;
    private ToolStripMenuItem menuItem99;
    private ToolStripMenuItem menuItem100;
    private ToolStripMenuItem menuItem101;
    private ToolStripMenuItem menuItem102;
    private ToolStripMenuItem menuItem103;
    private ToolStripMenuItem menuItem104;
    private ToolStripMenuItem menuItem105;
    private ToolStripMenuItem menuItem106;
    private ToolStripMenuItem menuItem107;
    private ToolStripMenuItem menuItem108;
    private ToolStripMenuItem menuItem109;
    private ToolStripMenuItem menuItem110;
    private ToolStripMenuItem menuItem111;
    private ToolStripMenuItem menuItem112;
    private ToolStripMenuItem menuItem113;
    private ToolStripMenuItem menuItem114;
    private ToolStripMenuItem menuItem115;
    private ToolStripMenuItem menuItem116;
    private ToolStripMenuItem menuItem117;
    private ToolStripMenuItem menuItem118;
    private ToolStripMenuItem menuItem119;
    private ToolStripMenuItem menuItem120;
    private ToolStripMenuItem menuItem121;
    private ToolStripMenuItem menuItem122;
    private ToolStripMenuItem menuItem123;
    private ToolStripMenuItem menuItem124;
    private ToolStripMenuItem menuItem125;
    private ToolStripMenuItem menuItem126;
    private ToolStripMenuItem menuItem127;
    private ToolStripMenuItem menuItem128;
    private ToolStripMenuItem menuItem129;
    private ToolStripMenuItem menuItem130;
    private ToolStripSeparator menuSeparator19;
    private ToolStripMenuItem menuItem131;
    private ToolStripMenuItem menuItem132;
    private ToolStripMenuItem menuItem133;
    private ToolStripMenuItem menuItem134;
    private ToolStripMenuItem menuItem135;
    private ToolStripMenuItem menuItem136;
    private ToolStripMenuItem menuItem137;
    private ToolStripSeparator menuSeparator20;
    private ToolStripMenuItem menuItem138;
    private ToolStripSeparator menuSeparator21;
    private ToolStripSeparator menuSeparator22;
    private ToolStripMenuItem menuItem139;
    private ToolStripSeparator menuSeparator23;
    private ToolStripSeparator menuSeparator24;
    private ToolStripMenuItem menuItem140;
    private ToolStripMenuItem menuItem141;
    private ToolStripSeparator menuSeparator25;
    private IContainer components;
    private bool isConverting;
    private bool isCancelled;
    private System.Windows.Forms.RichTextBox activeTextBox;
    private bool isLoaded;
    /// <summary>
    /// Both pending lists start empty rather than null, so callers can add to them or count them
    /// without checking.
    /// </summary>
    private List<string> pendingFiles = new List<string>();
    private List<string> pendingFolders = new List<string>();
    private string lastFolder = "";
    #endregion Fields

    #region Constructors
    internal frmMain()
    {
        this.InitializeComponent();
        // The splash is created before any settings or menus load, so it covers that work. It is
        // closed below once the pause ends.
        SplashForm close_ = new SplashForm(this, false, appTitle);
        HelpManager.SetHelp(this.helpProvider1, this);
        // The progress labels and bars start hidden. Nothing in the constructor shows them again.
        this.label1.Visible = false;
        this.progressBar1.Visible = false;
        this.label4.Visible = false;
        this.label6.Visible = false;
        this.progressBar2.Visible = false;
        this.label5.Visible = false;
        this.LoadSettings();
        ProjectsLvi.SetProjectColWidth(this.listView1);
        ProjectsLvi.SetRepColWidth(this.listView2);
        this.RefreshProjectGroupsMenu();
        // This blocks the UI thread for 1.5 seconds on top of the loading work above. The splash
        // therefore stays up at least that long, and the main window cannot respond until it ends.
        System.Threading.Thread.Sleep(1500);
        // The splash is closed before the title is set and before the two menu items are hidden.
        close_.Close();
        this.menuItem97.Visible = false;
        this.menuItem20.Visible = false;
        // The demo check runs first, so a demo build is titled as a demo even if EvalVersion is
        // also true.
        if (GlobalVars.RegVersion == GlobalVars.VERSION.DEMO) {
            this.Text = "Instant VB (Demo Edition)";
        }
        else if (GlobalVars.EvalVersion) {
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
    /// components stays null when no designer component needed a container, hence the null check
    /// before disposing it.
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
    /// Rebuilds the project-group submenu from ProjectGroups.SortedGroups. The submenu is left
    /// disabled when there are no groups.
    /// </summary>
    void RefreshProjectGroupsMenu()
    {
        bool any = false;
        // The submenu is cleared first so that calling this again after groups change does not add
        // duplicates.
        this.checkProjectGroupsFileToolStripMenuItem.DropDownItems.Clear();
        System.Collections.ArrayList names = ProjectGroups.SortedGroups;
        for (int i = 0; i < names.Count; i++) {
            // Every entry shares one click handler, which reads the group name back from the item
            // text. The display text must therefore be exactly the group name.
            this.checkProjectGroupsFileToolStripMenuItem.DropDownItems.Add(names[i].ToString(), null, this.ProjectGroupMenuItem_Click);
            any = true;
        }
        // With zero groups the parent item is disabled instead of opening an empty dropdown.
        this.checkProjectGroupsFileToolStripMenuItem.Enabled = any;
    }
    void ProjectGroupMenuItem_Click(object sender, System.EventArgs e)
    {
        // The sender is always one of the items added in RefreshProjectGroupsMenu, so the cast
        // holds. Its Text is the group name.
        string groupname = ((ToolStripMenuItem)sender).Text;
        // A menu click never exits the application; it ends with a completion message instead.
        this.UpgradeProjectGroup(groupname, false);
    }
    /// <summary>
    /// Upgrades every project in the named group, one after another on the calling thread. When
    /// exitWhenDone is true, the application exits after the last project instead of showing a
    /// completion message.
    /// </summary>
    void UpgradeProjectGroup(string groupName, bool exitWhenDone)
    {
        // The two lists in paths are read in parallel. Entry i of oVBFolders is the output folder
        // for entry i of oCSharpProjectFiles, so oVBFolders must have at least as many entries.
        ProjectGroups.ProjectPaths paths = ProjectGroups.GroupProjects(groupName);
        // The loop count comes only from the C# project list. Extra VB folders are ignored; too
        // few would make the indexer throw partway through the group.
        int n = paths.oCSharpProjectFiles.Count;
        // An empty group shows a message and returns even when exitWhenDone is true, so the
        // application stays open in that case.
        if (n == 0) {
            MessageBox.Show(this, "The project group " + groupName + " has no projects.",
                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
            return;
        }
        // Projects run in list order. A project that throws stops the rest of the group, and
        // neither the exit nor the completion message is reached.
        for (int i = 0; i < n; i++) {
            string csharpfile = paths.oCSharpProjectFiles[i];
            string vbfolder = paths.oVBFolders[i];
            // exitWhenDone is passed on to each project as well as being acted on below.
            this.UpgradeProject(csharpfile, vbfolder, true, exitWhenDone);
        }
        // The exit happens only after every project in the loop has returned.
        if(exitWhenDone){
            Application.Exit();
        }
        else{
            MessageBox.Show(this, "The conversion of the project group " + groupName + " is complete.",
                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
        }
    }
    #endregion Non-Public Methods

    #endregion Methods
}
