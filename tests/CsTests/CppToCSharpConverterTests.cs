/*
 * Drives the main window, frmMain from the assembly under the CppToCSharp alias, through its
 * private fields and handlers by reflection. The tests check files on disk, settings and the text
 * of the windows it opens. xUnit builds a new instance for each test, so the constructor sets up a
 * temporary folder holding two code files and a text file, and Dispose removes it. A call that
 * opens a modal window blocks, so WhenShown must be armed before that call; its timer then
 * inspects and closes the window from inside the modal loop.
 */
extern alias CppToCSharp;

using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;
using CppMainForm = CppToCSharp::frmMain;
using CppOptionsForm = CppToCSharp::frmOptions;
using CppSplashForm = CppToCSharp::frmSplash;
using frmBackup = CppToCSharp::frmBackup;
using CompareConvertToOriginalCode = CppToCSharp::CompareConvertToOriginalCode;
using DorbevoSettings = CppToCSharp::DorbevoSettings;
using ConversionOptions = CppToCSharp::ConversionOptions;
using EnvironmentPublic = CppToCSharp::EnvironmentPublic;
using PrimaryBrandingFacade = CppToCSharp::PrimaryBrandingFacade;
using ctlBrowseConvertProgress = CppToCSharp::ctlBrowseConvertProgress;
using ctlSnippetConverter = CppToCSharp::ctlSnippetConverter;
using ctlMenuAndToolbar = CppToCSharp::ctlMenuAndToolbar;
using Engine = CppToCSharp::Dorbevo.Engine;

namespace CsTests
{
    // 049 C++ to C# Converter. Main runs the branding check first (on a first start it asks
    // before going on), so the tests begin behind it: the main window is created directly, as
    // Main creates it. Settings and folder history go to a fresh folder for each test.
    public class CppToCSharpConverterTests : IDisposable
    {
        /// <summary>
        /// A new Guid, in "N" format with no hyphens, names this folder for each test, so test runs
        /// do not share files.
        /// </summary>
        readonly string dir;
        readonly string source;
        readonly string target;
        /// <summary>
        /// Not readonly because tests that restart the window store the new one here. Dispose
        /// closes whichever window is current.
        /// </summary>
        CppMainForm form;

        public CppToCSharpConverterTests()
        {
            dir = Path.Combine(Path.GetTempPath(), "cpp2cs" + Guid.NewGuid().ToString("N"));
            source = Path.Combine(dir, "source");
            target = Path.Combine(dir, "target");
            Directory.CreateDirectory(Path.Combine(source, "sub"));
            // The tests expect both code files to be converted, with the nested one going into
            // target/sub. The text file is expected to be skipped, which gives a count of 2 of 2.
            File.WriteAllText(Path.Combine(source, "shape.cpp"), "class Shape\n{\npublic:\n\tint sides;\n};\n");
            File.WriteAllText(Path.Combine(source, "sub", "util.h"), "int Twice(int x) { return x * 2; }\n");
            File.WriteAllText(Path.Combine(source, "notes.txt"), "not code");
            // SettingsFolder is set before Reset and before the window starts, so options and
            // folder history are read from and written to this test's folder.
            DorbevoSettings.SettingsFolder = Path.Combine(dir, "settings");
            DorbevoSettings.Reset();
            EnvironmentPublic.IsCmdLineLaunch = false;
            form = Start(new string[0]);
        }

        public void Dispose()
        {
            // Tests that exit, restart the window or launch from the command line may already have
            // closed the form.
            if (!form.IsDisposed)
            {
                form.Close();
                form.Dispose();
            }
            // A folder that cannot be deleted is left behind rather than failing the test.
            try { Directory.Delete(dir, true); } catch { }
            // The settings read later in this process are the defaults, not this test's.
            DorbevoSettings.Reset();
            EnvironmentPublic.IsCmdLineLaunch = false;
        }

        static CppMainForm Start(string[] args)
        {
            // The static argument field is filled before the window is built and shown, so startup
            // sees this test's arguments. An empty array means a plain start.
            typeof(CppMainForm).GetField("_gsCommandLineArgs", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, args);
            CppMainForm main = new CppMainForm();
            main.Show();
            // Runs the messages queued by Show, so the work done while the window loads is
            // finished before the test goes on.
            Application.DoEvents();
            return main;
        }

        T Get<T>(string name)
        {
            // Reads from the current form, so it follows a window that Start has replaced.
            return (T)typeof(CppMainForm).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form);
        }

        void Call(string name, params object[] args)
        {
            typeof(CppMainForm).GetMethod(name, BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance).Invoke(form, args);
        }

        // Runs inspect on the first modal window that opens (a form of the type asked for, or any
        // window but the main one) and closes it unless inspect did.
        static void WhenShown<T>(Action<T> inspect, Type besides = null) where T : Form
        {
            // A WinForms timer ticks on the UI thread, and the modal window's own message loop
            // keeps it ticking while the call that opened the window is still blocked. It polls
            // every 100 ms until a matching window shows.
            Timer timer = new Timer { Interval = 100 };
            timer.Tick += delegate
            {
                // besides skips one form type, so a WhenShown nested inside an options window
                // finds the message box and not the options window itself. Hidden forms are passed
                // over.
                T shown = Application.OpenForms.OfType<T>().FirstOrDefault(f => !(f is CppMainForm) && f.GetType() != besides && f.Visible);
                if (shown == null) return;
                // Stopped before inspect runs, so a slow inspect or a second window cannot trigger
                // it again.
                timer.Stop();
                timer.Dispose();
                inspect(shown);
                // inspect may close the window itself, for example by clicking OK or Cancel.
                if (!shown.IsDisposed && shown.Visible) shown.Close();
            };
            timer.Start();
        }

        // Mono's message box draws its text itself; it is held in one of the box's fields.
        static string MessageText(Form box)
        {
            // The values of all private string fields are joined with '|', and fields that are not
            // strings add empty parts. Assertions therefore use Contains on the result.
            return string.Join("|", box.GetType().GetFields(BindingFlags.NonPublic | BindingFlags.Instance).Select(f => f.GetValue(box) as string));
        }

        static Control Find(Control parent, string name)
        {
            // Searches every nested control; First throws when no control has the name.
            return parent.Controls.Find(name, true).First();
        }

        // The engine's first conversion in a process may open with its one-time notice line, so
        // results are compared by their end with a conversion of the same code.
        static string Lines(string text)
        {
            // Line ends are changed to LF and trailing whitespace is dropped, so only real text
            // differences count.
            return text.Replace("\r\n", "\n").TrimEnd();
        }

        void ConvertFolder()
        {
            ctlBrowseConvertProgress browse = Get<ctlBrowseConvertProgress>("_gctlBrowseConvertProgress");
            browse.SourceFolder = source;
            browse.TargetFolder = target;
            // Runs the folder conversion directly on the folders just set on the browse control.
            Call("MainConvertFolder");
        }

        [Fact]
        public void ConvertFolderWritesEachCodeFileConvertedAndEnablesTheLinks()
        {
            ConvertFolder();

            // shape.cpp must become shape.cs in target, ending with the engine's conversion of the
            // same source.
            Assert.EndsWith(Lines(Engine.ConvertCode(File.ReadAllText(Path.Combine(source, "shape.cpp")))), Lines(File.ReadAllText(Path.Combine(target, "shape.cs"))));
            Assert.True(File.Exists(Path.Combine(target, "sub", "util.cs")));
            Assert.False(File.Exists(Path.Combine(target, "notes.cs")));
            Assert.True(Get<LinkLabel>("_gctlMainLinkCompare").Enabled);
            // notes.txt is not counted, so the total is two.
            Assert.Equal("2 of 2 files converted", Find(form, "lblProgress").Text);
        }

        [Fact]
        public void ConvertFolderAndShowReportListsTheConvertedFiles()
        {
            Get<ctlBrowseConvertProgress>("_gctlBrowseConvertProgress").SourceFolder = source;
            Get<ctlBrowseConvertProgress>("_gctlBrowseConvertProgress").TargetFolder = target;
            string report = null;
            // Armed before the call, which blocks while the report window is open; txtText is read
            // from that window.
            WhenShown<Form>(f => report = Find(f, "txtText").Text);
            Call("MainConvertFolderAndShowReport");

            // The report has a "source -> target" line for each file, with full paths.
            Assert.Contains(Path.Combine(source, "shape.cpp") + " -> " + Path.Combine(target, "shape.cs"), report);
            Assert.Contains("2 of 2 files converted", report);
        }

        [Fact]
        public void ViewTargetFolderOpensTheLastConversionsTarget()
        {
            ConvertFolder();
            // With the converted folder gone, the link must report it missing instead of opening
            // it.
            Directory.Delete(target, true);
            string message = null;
            WhenShown<Form>(f => message = MessageText(f));
            // OnLinkClicked is protected, so it is invoked by reflection to raise LinkClicked as a
            // click would. The link argument is null.
            Get<LinkLabel>("_gctlMainLinkViewConvertedFolder").GetType().GetMethod("OnLinkClicked", BindingFlags.NonPublic | BindingFlags.Instance)
                .Invoke(Get<LinkLabel>("_gctlMainLinkViewConvertedFolder"), new object[] { new LinkLabelLinkClickedEventArgs(null) });

            Assert.Contains("The folder '" + target + "' was not found.", message);
        }

        [Fact]
        public void CompareShowsEachConvertedFileBesideItsOriginal()
        {
            ConvertFolder();
            string converted = null, original = null;
            WhenShown<CompareConvertToOriginalCode>(f =>
            {
                converted = Find(f, "txtConverted").Text;
                original = Find(f, "txtOriginal").Text;
            });
            // The handler is called with a null sender and null event args, so it must not depend
            // on them.
            Call("_gctlMainLink_LinkClicked", null, null);

            Assert.Equal(Lines(File.ReadAllText(Path.Combine(target, "shape.cs"))), Lines(converted));
            Assert.Equal(Lines(File.ReadAllText(Path.Combine(source, "shape.cpp"))), Lines(original));
        }

        [Fact]
        public void NotesLinkListsTheTasksTheConversionWroteFileByFile()
        {
            File.WriteAllText(Path.Combine(source, "friend.cpp"), "class A\n{\n\tfriend class B;\n};\n");
            ConvertFolder();
            string notes = null;
            WhenShown<Form>(f => notes = Find(f, "txtText").Text);
            Call("_gctlMainLinkFolderNotesWarningsAndTasks_LinkClicked", null, null);

            // Notes are grouped under each converted file's path, followed by a colon.
            Assert.Contains(Path.Combine(target, "friend.cs") + ":", notes);
            Assert.Contains(": TODO: C# has no concept of a 'friend' class:", notes);
        }

        [Fact]
        public void FolderHistoryKeepsTheConvertedFoldersForTheNextStart()
        {
            ConvertFolder();
            // Closing and restarting makes the new window load the folder history saved in this
            // test's settings folder.
            form.Close();
            form.Dispose();
            form = Start(new string[0]);

            ListView history = (ListView)Find(form, "lstFolderHistory");
            Assert.Single(history.Items);
            history.Items[0].Selected = true;
            // OnItemActivate is protected, and activating the selected entry must fill both folder
            // boxes.
            history.GetType().GetMethod("OnItemActivate", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(history, new object[] { EventArgs.Empty });
            Assert.Equal(source, Get<ctlBrowseConvertProgress>("_gctlBrowseConvertProgress").SourceFolder);
            Assert.Equal(target, Get<ctlBrowseConvertProgress>("_gctlBrowseConvertProgress").TargetFolder);
        }

        [Fact]
        public void SnippetConvertShowsTheConvertedCodeColoured()
        {
            string code = "int Twice(int x) { return x * 2; }";
            // Index 1 is the snippet tab, the same one the sample menu selects in a later test.
            Get<TabControl>("_gctlMainTabCode").SelectedIndex = 1;
            ((RichTextBox)Find(form, "txtOriginal")).Text = code;
            Call("MainConvert");

            RichTextBox converted = Get<ctlSnippetConverter>("_gctlSnippetConverter1").ConvertedCodeTextBox;
            Assert.EndsWith(Lines(Engine.ConvertCode(code)), Lines(converted.Text));
            // Selects the first "int" in the converted text and expects it to be coloured blue.
            converted.Select(converted.Text.IndexOf("int"), 3);
            Assert.Equal(System.Drawing.Color.Blue, converted.SelectionColor);
        }

        [Fact]
        public void SampleMenuItemLoadsItsCppTextAndConvertsIt()
        {
            ToolStripMenuItem samples = Get<ctlMenuAndToolbar>("_gctlMenuAndToolbar").SamplesMenu;
            ToolStripMenuItem methods = samples.DropDownItems.OfType<ToolStripMenuItem>().First(i => i.Text == "Methods");
            // The menu path is Samples, then Methods, then Abstract Methods. One click must load
            // the sample and convert it.
            methods.DropDownItems.OfType<ToolStripMenuItem>().First(i => i.Text == "Abstract Methods").PerformClick();

            Assert.Equal(1, Get<TabControl>("_gctlMainTabCode").SelectedIndex);
            string original = Find(form, "txtOriginal").Text;
            Assert.Contains("virtual double Area() const = 0;", original);
            Assert.EndsWith(Lines(Engine.ConvertCode(original)), Lines(Get<ctlSnippetConverter>("_gctlSnippetConverter1").ConvertedCodeTextBox.Text));
        }

        [Fact]
        public void CopyPutsTheConvertedSnippetOnTheClipboard()
        {
            Get<TabControl>("_gctlMainTabCode").SelectedIndex = 1;
            ((RichTextBox)Find(form, "txtOriginal")).Text = "int Twice(int x) { return x * 2; }";
            Call("MainConvert");
            // Copying after a convert must put the converted snippet's text on the clipboard.
            Call("MainCopy");

            Assert.Equal(Lines(Get<ctlSnippetConverter>("_gctlSnippetConverter1").ConvertedCodeTextBox.Text), Lines(Clipboard.GetText()));
        }

        [Fact]
        public void OptionsOkSavesTheMiscTabAndCancelKeepsTheOldValue()
        {
            // txtDefaultNamesapce is the control's name as it stands. OK must both set
            // ConversionOptions.DefaultNamespace and write it to the settings file.
            WhenShown<CppOptionsForm>(f => { Find(f, "txtDefaultNamesapce").Text = "Converted"; ((Button)Find(f, "cmdOK")).PerformClick(); });
            Call("MainShowOptions");
            Assert.Equal("Converted", ConversionOptions.DefaultNamespace);
            Assert.Contains("Default Namespace=Converted", File.ReadAllText(DorbevoSettings.SettingsFile));

            // The cancelled change must not replace the value saved before.
            WhenShown<CppOptionsForm>(f => { Find(f, "txtDefaultNamesapce").Text = "Other"; f.CancelButton.PerformClick(); });
            Call("MainShowOptions");
            Assert.Equal("Converted", ConversionOptions.DefaultNamespace);
        }

        [Fact]
        public void OptionsOkKeepsTheWindowOpenOnAnInvalidRegularExpression()
        {
            bool stillOpen = false;
            string message = null;
            WhenShown<CppOptionsForm>(f =>
            {
                DataGridView grid = (DataGridView)Find(f, "grdStringReplacements");
                // Nine cell values for the row, with "(" as the pattern, which is not a valid
                // regular expression.
                grid.Rows.Add(true, true, "(", "x", "Before", false, false, false, false);
                // Nested inside the options window and skipping CppOptionsForm, so it catches the
                // error box that OK shows rather than the options window.
                WhenShown<Form>(box => message = MessageText(box), typeof(CppOptionsForm));
                ((Button)Find(f, "cmdOK")).PerformClick();
                // Still visible after OK means the invalid row kept the window open.
                stillOpen = f.Visible;
                f.CancelButton.PerformClick();
            });
            Call("MainShowOptions");

            Assert.True(stillOpen);
            Assert.Contains("'(' is not a valid regular expression", message);
            // Nothing was saved for String Replacements, so the empty default comes back.
            Assert.Equal("", DorbevoSettings.GetOptionValue("String Replacements", ""));
        }

        [Fact]
        public void SettingsBackupIsWrittenAndRestored()
        {
            ConversionOptions.DefaultNamespace = "Backed";
            // cmdSave writes the backup, and the value changed afterwards must come back through
            // cmdRestore.
            WhenShown<frmBackup>(f => ((Button)Find(f, "cmdSave")).PerformClick());
            Call("OpenSettingsBackupFile");
            ConversionOptions.DefaultNamespace = "Changed";

            WhenShown<frmBackup>(f => ((Button)Find(f, "cmdRestore")).PerformClick());
            Call("OpenSettingsBackupFile");

            Assert.Equal("Backed", ConversionOptions.DefaultNamespace);
            // After a restore the snippet tab is expected to be selected.
            Assert.Equal(1, Get<TabControl>("_gctlMainTabCode").SelectedIndex);
        }

        [Fact]
        public void AboutShowsTheDemoEdition()
        {
            // AppID is expected to decide the edition that the About window names.
            EnvironmentPublic.AppID = CppToCSharp::AccessLevel.Demo;
            string edition = null;
            WhenShown<CppSplashForm>(f => edition = Find(f, "lblInfo").Text);
            Call("MainHelpAbout");

            Assert.Equal("Demo Edition", edition);
        }

        [Fact]
        public void ExitSavesTheWindowExceptAfterACommandLineLaunch()
        {
            // With the command-line flag set, exit must write no settings file. MainExit closes
            // the window, so a new one is started for the second half of the test.
            EnvironmentPublic.IsCmdLineLaunch = true;
            Call("MainExit");
            Assert.False(File.Exists(DorbevoSettings.SettingsFile));

            EnvironmentPublic.IsCmdLineLaunch = false;
            form = Start(new string[0]);
            Call("MainExit");
            Assert.Contains("frmMain Bounds=", File.ReadAllText(DorbevoSettings.SettingsFile));
        }

        [Fact]
        public void CommandLineWithTwoFoldersConvertsAndCloses()
        {
            // The window from the constructor is closed first, so only the command-line window
            // runs.
            form.Close();
            EnvironmentPublic.IsCmdLineLaunch = true;
            form = Start(new[] { source, target });
            // Lets the startup work for the two folder arguments run; after it, the window must
            // have closed or hidden itself.
            Application.DoEvents();

            Assert.True(File.Exists(Path.Combine(target, "shape.cs")));
            Assert.True(form.IsDisposed || !form.Visible);
        }

        [Fact]
        public void BrandingIsCurrentOnlyOnceUpdatedForThisVersionAndEdition()
        {
            // An older version text in the branding file makes the branding out of date until
            // ApplyPortableUpdate rewrites it.
            File.WriteAllText(PrimaryBrandingFacade.BrandingFile, "C++ to C# Converter 0.9 Demo Edition");
            Assert.False(PrimaryBrandingFacade.IsPortableBrandingCurrent());
            PrimaryBrandingFacade.ApplyPortableUpdate();
            Assert.True(PrimaryBrandingFacade.IsPortableBrandingCurrent());
            File.Delete(PrimaryBrandingFacade.BrandingFile);
        }

        [Fact]
        public void ViewTargetFolderHandsTheFolderToXdgOpen()
        {
            string bin = Path.Combine(dir, "bin"), opened = Path.Combine(dir, "opened.txt");
            Directory.CreateDirectory(bin);
            // A fake xdg-open that writes its first argument to a temp file and then renames it,
            // so the wait below never reads a half-written file.
            File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh\necho \"$1\" > \"" + opened + ".tmp\"; mv \"" + opened + ".tmp\" \"" + opened + "\"\n");
            System.Diagnostics.Process.Start("chmod", "+x \"" + Path.Combine(bin, "xdg-open") + "\"").WaitForExit();
            string path = Environment.GetEnvironmentVariable("PATH");
            // Put first on PATH so a lookup of xdg-open finds the fake; the finally block restores
            // PATH.
            Environment.SetEnvironmentVariable("PATH", bin + ":" + path);
            // An error box would be read and closed; none may show.
            string message = null;
            // Unlike the one in WhenShown, this timer keeps running, recording and closing every
            // box that shows.
            Timer timer = new Timer { Interval = 100 };
            timer.Tick += delegate
            {
                Form box = Application.OpenForms.OfType<Form>().FirstOrDefault(f => !(f is CppMainForm) && f.Visible);
                if (box != null) { message = MessageText(box); box.Close(); }
            };
            try
            {
                ConvertFolder();
                timer.Start();
                LinkLabel link = Get<LinkLabel>("_gctlMainLinkViewConvertedFolder");
                link.GetType().GetMethod("OnLinkClicked", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(link, new object[] { new LinkLabelLinkClickedEventArgs(null) });
                // Waits up to 100 rounds of 50 ms, five seconds in all, pumping messages while the
                // fake writes its file.
                for (int i = 0; i < 100 && !File.Exists(opened); i++) { System.Threading.Thread.Sleep(50); Application.DoEvents(); }
                Application.DoEvents();

                // The fake must have received the target folder as its argument.
                Assert.Equal(target, File.ReadAllText(opened).TrimEnd());
                Assert.Null(message);
            }
            finally
            {
                timer.Dispose();
                Environment.SetEnvironmentVariable("PATH", path);
            }
        }
    }
}
