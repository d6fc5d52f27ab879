/*
 * The main window of a C++ to C# converter. Main checks branding, installs an exception handler,
 * stores the command-line arguments and runs the form. The constructor builds the controls, wires
 * menu, toolbar and snippet events to handlers, and hands the controls to ConverterPublicMethods.
 * Most actions branch on the selected tab: index 0 is the folder converter and index 1 is the file
 * and snippet converter. The extension list, the excluded-file list and _gsFileNotFoundAsk are
 * shared by the conversion, compare and link handlers.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Text;
using System.Windows.Forms;
using System.Threading;

class frmMain :Form
{
	/// <summary>
	/// Passed by ref into folder and command-line conversion so those calls can set it; the
	/// view-folder and notes links later read it.
	/// </summary>
	private string _gsFileNotFoundAsk;

	/// <summary>
	/// Static because Main fills it before the form exists, and frmMain_Load reads it later.
	/// </summary>
	private static string[] _gsCommandLineArgs;

	private List<string> _gsrFileExt = new List<string>();
	/// <summary>
	/// Passed to conversion and compare calls; FindTransferredItemsOrCreateNew also appends entries
	/// to it.
	/// </summary>
	private List<string> _gsrExcludedFiles = new List<string>();


	private HelpProvider _gctlHelpProvider1;
	private TabControl _gctlMainTabCode;
	private TabPage _gctlMainTabFolderConvert;
	private LinkLabel _gctlMainLinkCompare;
	private LinkLabel _gctlMainLinkViewConvertedFolder;
	private LinkLabel _gctlMainLinkFolderNotesWarningsAndTasks;
	private TabPage _gctlMainTabRunSnippet;
	private ctlBrowseConvertProgress _gctlBrowseConvertProgress;
	private ctlFolderHistoryList _gctlFolderHistoryList;
	private ctlMenuAndToolbar _gctlMenuAndToolbar;
	private ctlSnippetConverter _gctlSnippetConverter1;
	private System.ComponentModel.IContainer components;

	/// <summary>
	/// Designer layout with layout suspended while controls are added. The folder tab is added
	/// first, so it gets index 0, and the snippet tab gets index 1; every SelectedIndex check in
	/// this class relies on that order.
	/// </summary>
	private void InitializeComponent()
	{
		this.components = new System.ComponentModel.Container();
		System.ComponentModel.ComponentResourceManager localResources = new System.ComponentModel.ComponentResourceManager(typeof(frmMain));
		this._gctlHelpProvider1 = new HelpProvider();
		this._gctlMainTabCode = new TabControl();
		this._gctlMainTabFolderConvert = new TabPage();
		this._gctlFolderHistoryList = new ctlFolderHistoryList();
		this._gctlBrowseConvertProgress = new ctlBrowseConvertProgress();
		this._gctlMainLinkCompare = new LinkLabel();
		this._gctlMainLinkFolderNotesWarningsAndTasks = new LinkLabel();
		this._gctlMainLinkViewConvertedFolder = new LinkLabel();
		this._gctlMainTabRunSnippet = new TabPage();
		this._gctlSnippetConverter1 = new ctlSnippetConverter();
		this._gctlMenuAndToolbar = new ctlMenuAndToolbar();
		this._gctlMainTabCode.SuspendLayout();
		this._gctlMainTabFolderConvert.SuspendLayout();
		this._gctlMainTabRunSnippet.SuspendLayout();
		this.SuspendLayout();
		//
		// tabMain
		//
		this._gctlMainTabCode.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
		this._gctlMainTabCode.Controls.Add(this._gctlMainTabFolderConvert);
		this._gctlMainTabCode.Controls.Add(this._gctlMainTabRunSnippet);
		this._gctlMainTabCode.Location = new System.Drawing.Point(8, 63);
		this._gctlMainTabCode.Name = "tabMain";
		this._gctlMainTabCode.SelectedIndex = 0;
		this._gctlMainTabCode.Size = new System.Drawing.Size(744, 402);
		this._gctlMainTabCode.TabIndex = 50;
		this._gctlMainTabCode.SelectedIndexChanged += new System.EventHandler(this._gctlMainTabCode_SelectedIndexChanged);
		//
		// tabPage1
		//
		this._gctlMainTabFolderConvert.Controls.Add(this._gctlFolderHistoryList);
		this._gctlMainTabFolderConvert.Controls.Add(this._gctlBrowseConvertProgress);
		this._gctlMainTabFolderConvert.Controls.Add(this._gctlMainLinkCompare);
		this._gctlMainTabFolderConvert.Controls.Add(this._gctlMainLinkFolderNotesWarningsAndTasks);
		this._gctlMainTabFolderConvert.Controls.Add(this._gctlMainLinkViewConvertedFolder);
		this._gctlMainTabFolderConvert.Location = new System.Drawing.Point(4, 22);
		this._gctlMainTabFolderConvert.Name = "tabPage1";
		this._gctlMainTabFolderConvert.Size = new System.Drawing.Size(736, 376);
		this._gctlMainTabFolderConvert.TabIndex = 0;
		this._gctlMainTabFolderConvert.Text = "Folder Converter";
		this._gctlMainTabFolderConvert.UseVisualStyleBackColor = true;
		//
		// ctlFolderHistoryList
		//
		this._gctlFolderHistoryList.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
		this._gctlFolderHistoryList.Location = new System.Drawing.Point(5, 151);
		this._gctlFolderHistoryList.Name = "ctlFolderHistoryList";
		this._gctlFolderHistoryList.Size = new System.Drawing.Size(725, 221);
		this._gctlFolderHistoryList.TabIndex = 4;
		//
		// ctlBrowseConvertProgress
		//
		this._gctlBrowseConvertProgress.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
		this._gctlBrowseConvertProgress.ConvertStatus = PublicClickTypes.DisplayConvert;
		this._gctlBrowseConvertProgress.Location = new System.Drawing.Point(5, 7);
		this._gctlBrowseConvertProgress.Name = "ctlBrowseConvertProgress";
		this._gctlBrowseConvertProgress.Size = new System.Drawing.Size(725, 107);
		this._gctlBrowseConvertProgress.SourceFolder = "";
		this._gctlBrowseConvertProgress.TabIndex = 0;
		this._gctlBrowseConvertProgress.TargetFolder = "";
		this._gctlBrowseConvertProgress.ConvertClick += new ConvertClickDelegate(this._gctlBrowseConvertProgress_ConvertClick);
		//
		// linkCompare
		//
		this._gctlMainLinkCompare.BackColor = System.Drawing.Color.Transparent;
		this._gctlMainLinkCompare.Enabled = false;
		this._gctlMainLinkCompare.Location = new System.Drawing.Point(257, 116);
		this._gctlMainLinkCompare.Name = "linkCompare";
		this._gctlMainLinkCompare.Size = new System.Drawing.Size(228, 20);
		this._gctlMainLinkCompare.TabIndex = 2;
		this._gctlMainLinkCompare.TabStop = true;
		this._gctlMainLinkCompare.Text = "Compare converted code to original code";
		this._gctlMainLinkCompare.LinkClicked += new LinkLabelLinkClickedEventHandler(this._gctlMainLink_LinkClicked);
		//
		// linkFolderNotesWarningsAndTasks
		//
		this._gctlMainLinkFolderNotesWarningsAndTasks.Anchor = AnchorStyles.Top | AnchorStyles.Right;
		this._gctlMainLinkFolderNotesWarningsAndTasks.BackColor = System.Drawing.Color.Transparent;
		this._gctlMainLinkFolderNotesWarningsAndTasks.Enabled = false;
		this._gctlMainLinkFolderNotesWarningsAndTasks.Location = new System.Drawing.Point(580, 116);
		this._gctlMainLinkFolderNotesWarningsAndTasks.Name = "linkFolderNotesWarningsAndTasks";
		this._gctlMainLinkFolderNotesWarningsAndTasks.Size = new System.Drawing.Size(148, 20);
		this._gctlMainLinkFolderNotesWarningsAndTasks.TabIndex = 3;
		this._gctlMainLinkFolderNotesWarningsAndTasks.TabStop = true;
		this._gctlMainLinkFolderNotesWarningsAndTasks.Text = "Notes, warnings, && tasks";
		this._gctlMainLinkFolderNotesWarningsAndTasks.TextAlign = System.Drawing.ContentAlignment.TopRight;
		this._gctlMainLinkFolderNotesWarningsAndTasks.LinkClicked += new LinkLabelLinkClickedEventHandler(this._gctlMainLinkFolderNotesWarningsAndTasks_LinkClicked);
		//
		// linkViewTargetFolder
		//
		this._gctlMainLinkViewConvertedFolder.BackColor = System.Drawing.Color.Transparent;
		this._gctlMainLinkViewConvertedFolder.Enabled = false;
		this._gctlMainLinkViewConvertedFolder.Location = new System.Drawing.Point(8, 116);
		this._gctlMainLinkViewConvertedFolder.Name = "linkViewTargetFolder";
		this._gctlMainLinkViewConvertedFolder.Size = new System.Drawing.Size(120, 20);
		this._gctlMainLinkViewConvertedFolder.TabIndex = 1;
		this._gctlMainLinkViewConvertedFolder.TabStop = true;
		this._gctlMainLinkViewConvertedFolder.Text = "View target folder";
		this._gctlMainLinkViewConvertedFolder.LinkClicked += new LinkLabelLinkClickedEventHandler(this._gctlMainLinkViewConvertedFolder_LinkClicked);
		//
		// tabPage2
		//
		this._gctlMainTabRunSnippet.Controls.Add(this._gctlSnippetConverter1);
		this._gctlMainTabRunSnippet.Location = new System.Drawing.Point(4, 22);
		this._gctlMainTabRunSnippet.Name = "tabPage2";
		this._gctlMainTabRunSnippet.Size = new System.Drawing.Size(736, 376);
		this._gctlMainTabRunSnippet.TabIndex = 1;
		this._gctlMainTabRunSnippet.Text = "File && Snippet Converter";
		this._gctlMainTabRunSnippet.UseVisualStyleBackColor = true;
		//
		// ctlSnippetConverter1
		//
		this._gctlSnippetConverter1.Dock = DockStyle.Fill;
		this._gctlSnippetConverter1.Location = new System.Drawing.Point(0, 0);
		this._gctlSnippetConverter1.Name = "ctlSnippetConverter1";
		this._gctlSnippetConverter1.Size = new System.Drawing.Size(736, 376);
		this._gctlSnippetConverter1.TabIndex = 0;
		//
		// ctlMenuAndToolbar
		//
		this._gctlMenuAndToolbar.Dock = DockStyle.Top;
		this._gctlMenuAndToolbar.Location = new System.Drawing.Point(0, 0);
		this._gctlMenuAndToolbar.Name = "ctlMenuAndToolbar";
		this._gctlMenuAndToolbar.Size = new System.Drawing.Size(760, 48);
		this._gctlMenuAndToolbar.TabIndex = 51;
		//
		// frmMain
		//
		this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
		this.ClientSize = new System.Drawing.Size(760, 473);
		this.Controls.Add(this._gctlMenuAndToolbar);
		this.Controls.Add(this._gctlMainTabCode);
		this.Icon = (System.Drawing.Icon)localResources.GetObject("$this.Icon");
		this.Name = "frmMain";
		this.StartPosition = FormStartPosition.CenterScreen;
		this.Closing += new System.ComponentModel.CancelEventHandler(this.frmMain_Closing);
		this.Load += new System.EventHandler(this.frmMain_Load);
		this._gctlMainTabCode.ResumeLayout(false);
		this._gctlMainTabFolderConvert.ResumeLayout(false);
		this._gctlMainTabRunSnippet.ResumeLayout(false);
		this.ResumeLayout(false);
	}

	/// <summary>
	/// Windows Forms needs a single-threaded apartment on the UI thread.
	/// </summary>
	[STAThread]
	private static void Main(string[] args)
	{
		Thread.CurrentThread.Name = "main thread";

		Application.EnableVisualStyles();
		EnvironmentPublic.AppID = AccessLevel.Demo;

		// If the portable branding is out of date, the update form reports through inDemoMode;
		// false shows a stop message and returns before any window opens.
		bool check = PrimaryBrandingFacade.IsPortableBrandingCurrent();
		bool inDemoMode;
		if (!check)
		{
			inDemoMode = false;
			new frmUpdatePortableBranding(ref inDemoMode);
			if (inDemoMode)
			{
				PrimaryBrandingFacade.ApplyPortableUpdate();
			}
			else
			{
				Branding.ShowStopMessage(Branding.BrandingPortable + ". " + Branding.ProductName + Branding.UpgradeMessage);
				return;
			}
		}

		// Registered before Application.Run so exceptions thrown on the UI thread reach this
		// handler.
		ThreadExceptionHandler exceptionHandler = new ThreadExceptionHandler();
		Application.ThreadException += new ThreadExceptionEventHandler(exceptionHandler.Application_ThreadException);

		_gsCommandLineArgs = args;

		// Any argument counts as a command-line launch, which later skips saving settings on
		// close; only exactly two arguments start a conversion in frmMain_Load.
		EnvironmentPublic.IsCmdLineLaunch = _gsCommandLineArgs.Length > 0;
		Application.Run(new frmMain());
	}
	internal frmMain()
	{
		//
		// Required for Windows Form Designer support
		//
		InitializeComponent();

		// The menu is drawn first because the snippet control and ConverterPublicMethods.Init both
		// take this menu control.
		_gctlMenuAndToolbar.DrawMenu();
		_gctlBrowseConvertProgress.SetPropertiesAsMainMenu(SourceTypes.FolderSource, "C++ &source folder:", "C# tar&get folder:");
		_gctlFolderHistoryList.SetTargetForm(this, _gctlBrowseConvertProgress);
		_gctlSnippetConverter1.SetMenu(_gctlMenuAndToolbar);
		ConverterPublicMethods.Init(this, _gctlMenuAndToolbar, _gctlBrowseConvertProgress, _gctlSnippetConverter1);

		SetEventHandlers();
		SetSnippetEventHandlers();
		AddSampleMenuItems();

		Text = Application.ProductName;

		_gctlBrowseConvertProgress.MainBrowseLabel = "C++ &source folder:";

		string helpFile = "CPlus to CSharp Converter Help";
		_gctlHelpProvider1.HelpNamespace = helpFile + ".chm";

		// The splash opens before the folder view is shown and closes at the end of the
		// constructor.
		frmSplash formSplash = new frmSplash(this, false, EnvironmentPublic.Edition);
		FormHelper.SetHelp(_gctlHelpProvider1, this);
		ConverterPublicMethods.ShowFolderConverter();

		// Blocks the constructor for 1.5 seconds, so the splash stays up at least that long before
		// the ping and close.
		Thread.Sleep(1500);
		DorbevoSettings.Ping();

		formSplash.Close();
	}
	private void SetEventHandlers()
	{
		// Each menu and toolbar event maps to a handler; the update event goes straight to a
		// static ConverterPublicMethods method.
		_gctlMenuAndToolbar.MainHelpAbout += new MenuAndToolbarEvent(MainHelpAbout);
		_gctlMenuAndToolbar.MainCopy += new MenuAndToolbarEvent(MainCopy);
		_gctlMenuAndToolbar.MainConvertFolder += new MenuAndToolbarEvent(MainConvertFolder);
		_gctlMenuAndToolbar.MainConvertSnippetOrFile += new MenuAndToolbarEvent(MainConvertSnippetOrFile);
		_gctlMenuAndToolbar.MainConvert += new MenuAndToolbarEvent(MainConvert);
		_gctlMenuAndToolbar.MainExit += new MenuAndToolbarEvent(MainExit);
		_gctlMenuAndToolbar.MainHelp += new MenuAndToolbarEvent(MainHelp);
		_gctlMenuAndToolbar.MainHelpTopic += new MenuAndToolbarEvent(MainHelpFromMenu);
		_gctlMenuAndToolbar.MainHelpUpdate += new MenuAndToolbarEvent(ConverterPublicMethods.ShowUpdateForm);
		_gctlMenuAndToolbar.OpenSettingsBackupFile += new MenuAndToolbarEvent(OpenSettingsBackupFile);
		_gctlMenuAndToolbar.MainConvertFolderAndShowReport += new MenuAndToolbarEvent(MainConvertFolderAndShowReport);
		_gctlMenuAndToolbar.MainShowOptions += new MenuAndToolbarEvent(MainShowOptions);
	}
	private void SetSnippetEventHandlers()
	{
		// The snippet control's convert button uses the same handler as the menu's snippet-or-file
		// command.
		_gctlSnippetConverter1.ConvertClick += new SnippetConverterEvent(MainConvertSnippetOrFile);
		_gctlSnippetConverter1.MainHelpUpdate += new SnippetConverterEvent(ConverterPublicMethods.ShowUpdateForm);
		_gctlSnippetConverter1.SampleClickEvent += new SampleClickEvent(SampleMenuItemClick);
	}
	public void SampleMenuItemClick(Sample sampleCode)
	{
		ConverterPublicMethods.ConvertSnippetNow(true, sampleCode);
	}
	private void AddSampleMenuItems()
	{
		// AddMenuItem adds one sample entry; AddSubMenuType groups several under one heading. A
		// doubled ampersand in a label shows as a single "&" instead of marking an access key.
		_gctlSnippetConverter1.AddMenuItem("C++11", Sample.CPlus11);

		_gctlSnippetConverter1.AddMenuItem("Classic Arrays", Sample.ClassicArrays);
		_gctlSnippetConverter1.AddMenuItem("Classic Indexers", Sample.ClassicIndexers);
		_gctlSnippetConverter1.AddMenuItem("Classic Operators", Sample.ClassicOperators);
		_gctlSnippetConverter1.AddMenuItem("Classic Properties", Sample.ClassicProperties);

		_gctlSnippetConverter1.AddMenuItem("Default Parameter Values", Sample.DefaultParameterValues);

		_gctlSnippetConverter1.AddMenuItem("Defines", Sample.DefinesSample);

		_gctlSnippetConverter1.AddMenuItem("Inheritance", Sample.Inheritance);

		_gctlSnippetConverter1.AddSubMenuType("Methods", new Dictionary<string, Sample>
		{
			{"Abstract Methods", Sample.AbstractMethods},
			{"Constructors && Destructors", Sample.ConstructorsAndDestructors},
			{"Explicit Interface Declarations", Sample.ExplicitInterfaceMethods},
			{"Variable Number of Parameters", Sample.VariableParams}
		});

		_gctlSnippetConverter1.AddMenuItem("TypeDef", Sample.TypeDefSamples);

		_gctlSnippetConverter1.AddSubMenuType("C++/CLI Specific", new Dictionary<string, Sample>
		{
			{"Arrays", Sample.CLIArrays},
			{"Events && Delegates", Sample.CLIEventsAndDelegates},
			{"Explicit Events", Sample.CLIExplicitEvents},
			{"Generic Classes", Sample.CLIGenericClasses},
			{"Generic Methods", Sample.CLIGenericMethods},
			{"Interfaces", Sample.CLIInterfaces},
			{"Operators", Sample.CLIOperators},
			{"Properties && Indexers", Sample.CLIPropertiesAndIndexers}
		});

		_gctlSnippetConverter1.AddSubMenuType("Managed C++ (2003)", new Dictionary<string, Sample>
		{
			{"Arrays", Sample.Arrays2003},
			{"Interfaces", Sample.Interfaces2003},
			{"Operators", Sample.Operators2003},
			{"Properties && Indexers", Sample.PropertiesAndIndexers2003}
		});
	}
	/// <summary>
	/// Releases the designer container's components before the base form is disposed.
	/// </summary>
	protected override void Dispose(bool disposing)
	{
		if (disposing && (components != null))
		{
			components.Dispose();
		}
		base.Dispose(disposing);
	}


	private void MainShowOptions()
	{
		// Settings are imported from the backup file before the settings window opens.
		DorbevoSettings.ImportFromBackupFile();
		EnvironmentPublic.ShowWin10Settings(this);
	}
	internal void RefreshFolderHistoryList()
	{
		_gctlFolderHistoryList.RefreshFolderHistoryList();
	}
	internal void SnippetConvert(string results)
	{
		// Puts the converted code into the snippet control's output box, then refreshes that
		// control's menu items.
		FormHelper.SetCodeText(_gctlSnippetConverter1.ConvertedCodeTextBox, results, SyntaxLanguage.CSharp, SyntaxLanguage.CPlusPlus, "//", true);
		_gctlSnippetConverter1.RefreshMenuItems();
	}
	private void OpenSettingsBackupFile()
	{
		bool closeForm;
		// The backup form reports through closeForm; when true, an empty snippet window is opened.
		new frmBackup(out closeForm);
		if (closeForm)
		{
			ConverterPublicMethods.OpenSnippetWindowFileNotSaved("", "", false);
		}
	}
	private void MainExit()
	{
		Close();
	}
	/// <summary>
	/// Tab 1 opens the snippet window, tab 0 converts the folder without a report, and any other
	/// index does nothing.
	/// </summary>
	private void MainConvert()
	{
		if (_gctlMainTabCode.SelectedIndex == 1)
		{
			ConverterPublicMethods.OpenSnippetWindowFileNotSaved("", "", true);
		}
		else if (_gctlMainTabCode.SelectedIndex == 0)
		{
			ConvertFolder(false);
		}
	}
	private void MainCopy()
	{
		// On the snippet tab, the copy is followed by a menu refresh; on the folder tab, the copy
		// goes through the folder-progress control.
		if (_gctlMainTabCode.SelectedIndex == 1)
		{
			_gctlSnippetConverter1.CopyMethod();
			_gctlSnippetConverter1.RefreshMenuItems();
		}
		else if (_gctlMainTabCode.SelectedIndex == 0)
		{
			_gctlBrowseConvertProgress.CopyCodeAfterConvert();
		}
	}
	private void MainHelpAbout()
	{
		new frmSplash(this, true, EnvironmentPublic.Edition);
	}
	private void frmMain_Closing(object sender, System.ComponentModel.CancelEventArgs e)
	{
		// A command-line run returns before any window or converter settings are written.
		if (EnvironmentPublic.IsCmdLineLaunch)
		{
			return;
		}

		// Save Settings
		WindowSettings.Save(this);

		// Snippet settings are saved only from a normal window, matching frmMain_Load, which
		// restores them only when the window is not maximized.
		if (WindowState == FormWindowState.Normal)
		{
			_gctlSnippetConverter1.SaveSettings();
		}

		DorbevoSettings.SaveSettings();
	}
	private void frmMain_Load(System.Object sender, System.EventArgs e)
	{
		this._gctlSnippetConverter1.RefreshMenuItems();
		// The form is registered as the main form before window settings are restored.
		EnvironmentPublic.MainForm = this;

		WindowSettings.Restore(this);
		if (this.WindowState != FormWindowState.Maximized)
		{
			this._gctlSnippetConverter1.RestoreSettings();
		}

		// Two arguments start a conversion using the shared lists and file status.
		if (_gsCommandLineArgs.Length == 2)
		{
			ConverterPublicMethods.ConvertFromCommandLine(_gsCommandLineArgs, this._gsrFileExt, this._gsrExcludedFiles, ref this._gsFileNotFoundAsk);
		}
	}

	private void MainHelp()
	{
		Help.ShowHelp(this, this._gctlHelpProvider1.HelpNamespace);
	}
	private void MainHelpFromMenu()
	{
		// The help topic depends on the tab: 0 for the folder converter, 1 for the snippet
		// converter.
		if (_gctlMainTabCode.SelectedIndex == 0)
		{
			FormHelper.ShowHelpTopic(@"html\hs145.htm");
		}
		else if (_gctlMainTabCode.SelectedIndex == 1)
		{
			FormHelper.ShowHelpTopic(@"html\hs95.htm");
		}
	}
	/// <summary>
	/// Write-only; shows or hides all three folder links together.
	/// </summary>
	internal bool LinksVisibility
	{
		set
		{
			_gctlMainLinkCompare.Visible = value;
			_gctlMainLinkFolderNotesWarningsAndTasks.Visible = value;
			_gctlMainLinkViewConvertedFolder.Visible = value;
		}
	}
	/// <summary>
	/// Write-only; all three links start disabled in InitializeComponent, and this setter turns
	/// them on or off together.
	/// </summary>
	internal bool LinksEnabled
	{
		set
		{
			_gctlMainLinkCompare.Enabled = value;
			_gctlMainLinkFolderNotesWarningsAndTasks.Enabled = value;
			_gctlMainLinkViewConvertedFolder.Enabled = value;
		}
	}
	/// <summary>
	/// Every folder-conversion path in this class goes through here; only
	/// MainConvertFolderAndShowReport passes true.
	/// </summary>
	private void ConvertFolder(bool openReport)
	{
		ConverterPublicMethods.ConvertFolder(openReport, _gsrFileExt, _gsrExcludedFiles, ref _gsFileNotFoundAsk);
	}
	internal void FindTransferredItemsOrCreateNew(string sHistoryName, string sFolderToFind, string sCSharpFolder, string sFileTextEncodingHistory, Dictionary<string, Encoding> FileTextEncodingDict)
	{
		// Uses the encoding stored for the C# folder, or Encoding.Default when the dictionary has
		// no entry for it.
		Encoding TranslatedEncoding;
		if (FileTextEncodingDict.ContainsKey(sCSharpFolder))
		{
			TranslatedEncoding = FileTextEncodingDict[sCSharpFolder];
		}
		else
		{
			TranslatedEncoding = Encoding.Default;
		}

		// The parsed history entry goes through RemoveIfExist and is then added to the excluded
		// list before FolderConvert gets it with the chosen encoding.
		string sTemp = FolderConvertHistoryFile.ParseHistoryListItem(sCSharpFolder, sFolderToFind, sFileTextEncodingHistory, false, true, true);
		ListHelper.RemoveIfExist(ref sTemp, _gsrExcludedFiles);
		_gsrExcludedFiles.Add(sTemp);
		FolderConvert.FindTransferredItemsOrCreateNew(sTemp, sHistoryName, TranslatedEncoding);
	}
	private void MainConvertFolder()
	{
		ConvertFolder(false);
	}
	private void MainConvertSnippetOrFile()
	{
		ConverterPublicMethods.OpenSnippetWindowFileNotSaved("", "", true);
	}
	private void _gctlMainTabCode_SelectedIndexChanged(object sender, EventArgs e)
	{
		// Switching tabs switches the converter view that ConverterPublicMethods shows.
		if (_gctlMainTabCode.SelectedIndex == 1)
		{
			ConverterPublicMethods.ShowSnippetConverter();
		}
		else if (_gctlMainTabCode.SelectedIndex == 0)
		{
			ConverterPublicMethods.ShowFolderConverter();
		}
	}
	private void _gctlMainLinkViewConvertedFolder_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
	{
		// Marks the link as visited, then opens the target using the file status left by the last
		// conversion.
		_gctlMainLinkViewConvertedFolder.LinkVisited = true;
		FolderConvert.OpenFolderFile(_gsFileNotFoundAsk);
	}
	private void _gctlMainLink_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
	{
		_gctlMainLinkCompare.LinkVisited = true;

		// Opens the compare view with C# on the converted side, C++ on the original side, and "//"
		// comment markers.
		new CompareConvertToOriginalCode(this, _gsrFileExt, _gsrExcludedFiles, SyntaxLanguage.CSharpName, SyntaxLanguage.CSharp, "//", "//", SyntaxLanguage.CPlusPlusName, SyntaxLanguage.CPlusPlus, true, true);
	}
	private void _gctlMainLinkFolderNotesWarningsAndTasks_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
	{
		_gctlMainLinkFolderNotesWarningsAndTasks.LinkVisited = true;
		// Shows notes using the file status left by the last conversion.
		ConverterPublicMethods.ShowAllConversionNotes(_gsFileNotFoundAsk);
	}
	/// <summary>
	/// Public entry point that lets other code show notes for a given file status.
	/// </summary>
	public void ShowAllConversionNotes(string fileStatus)
	{
		ConverterPublicMethods.ShowAllConversionNotes(fileStatus);
	}
	private void MainConvertFolderAndShowReport()
	{
		ConvertFolder(true);
	}
	/// <summary>
	/// convertStatus is not read; every click converts the folder without a report.
	/// </summary>
	private void _gctlBrowseConvertProgress_ConvertClick(PublicClickTypes convertStatus)
	{
		ConvertFolder(false);
	}
}
