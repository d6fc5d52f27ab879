/*
 * Drives the main window of 054 Instant VB through its private handlers, read and called by
 * reflection, and checks what each conversion writes to disk or shows. Each test gets a new form
 * and a unique temporary folder from the constructor, and Dispose clears both away. Closing runs a
 * handler while a timer closes every modal dialog it opens and records that dialog's title and
 * text, which the tests then inspect. WriteProject supplies a one-class C# library project for the
 * project, solution, folder and group conversions. Several tests change static or persisted state
 * (arguments, options, groups, the PATH) and put it back before they end.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace CsTests
{
    // 054 Instant VB. Its Main stops at the licence check (no licence can be had here), so the
    // tests begin behind it: the main window is created directly, as Main would create it.
    public class InstantVBTests : IDisposable
    {
        /// <summary>
        /// xUnit builds a new instance of this class for each test, so this form and the folder
        /// below belong to one test only.
        /// </summary>
        readonly frmMain form;
        readonly string dir;

        public InstantVBTests()
        {
            // The GUID in "N" format adds 32 hex digits with no hyphens, so the folder name is
            // unique. Dispose relies on this path as a prefix to find this test's history entries.
            dir = Path.Combine(Path.GetTempPath(), "ivb" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            form = new frmMain();
            // Showing the form raises its Load event, and DoEvents handles the messages queued by
            // showing it before the test goes on.
            form.Show();
            Application.DoEvents();
        }

        /// <summary>
        /// Runs after each test, including failed ones, so the registry history and the temporary
        /// folder don't carry into later tests.
        /// </summary>
        public void Dispose()
        {
            // The histories live in the registry: the entries of this test's folders go again.
            var projects = new ListView();
            var folders = new ListView();
            // The ListViews serve only as containers the history loaders can fill; they are never
            // shown.
            RecentHistory.LoadRecentlyConvertedListFromRegistry(projects);
            RecentHistory.LoadRecentlyConvertedFoldersFromRegistry(folders);
            foreach (ListViewItem item in projects.Items.Cast<ListViewItem>().Concat(folders.Items.Cast<ListViewItem>()))
            {
                // Only entries under this test's folder are removed; the entries of real use stay
                // untouched.
                if (item.Text.StartsWith(dir)) RecentHistory.RemoveFromHistory(item.Text);
            }
            form.Dispose();
            // A failure to delete the folder is ignored, so cleanup can't turn a passing test into
            // a failing one.
            try { Directory.Delete(dir, true); } catch { }
        }

        T Get<T>(string name)
        {
            // Finds a private field of frmMain by name, instance or static; GetValue ignores the
            // form for a static field. A misspelt name makes GetField return null, and the call
            // then fails with a NullReferenceException.
            return (T)typeof(frmMain).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.Static).GetValue(form);
        }

        void Call(string name, params object[] args)
        {
            // Picks the first private method with the given name and argument count. With no
            // arguments it looks for an event handler's two parameters and passes the form and
            // EventArgs.Empty; Call("FindInCode", "two", false, false) instead finds the
            // three-parameter method. Link handlers are given (form, null) explicitly, because
            // EventArgs.Empty can't be passed as link-click arguments.
            MethodInfo m = typeof(frmMain).GetMethods(BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.Static)
                .First(x => x.Name == name && x.GetParameters().Length == (args.Length == 0 ? 2 : args.Length));
            m.Invoke(form, args.Length == 0 ? new object[] { form, EventArgs.Empty } : args);
        }

        // Runs a job and closes each dialog it opens (nags, messages), returning their texts.
        static List<string> Closing(Action job)
        {
            var seen = new List<string>();
            // A Windows Forms timer ticks on the UI thread and keeps ticking inside a dialog's
            // modal loop, so it can close a dialog while the job is still blocked in showing it.
            var timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                // The list is copied first, because closing a form changes Application.OpenForms
                // while it is being enumerated.
                foreach (Form f in Application.OpenForms.Cast<Form>().ToList())
                {
                    if (f.Modal)
                    {
                        // Mono's message box draws its text itself; it is kept in a field.
                        FieldInfo text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
                        // Each entry reads "title: text"; without the msgbox_text field, the texts
                        // of all nested controls are joined by spaces.
                        seen.Add(f.Text + ": " + (text != null ? text.GetValue(f) : string.Join(" ", All(f).Select(c => c.Text))));
                        f.Close();
                    }
                }
            };
            timer.Start();
            // The timer is stopped even when the job throws, so it can't close the dialogs of a
            // later step or test.
            try { job(); } finally { timer.Stop(); timer.Dispose(); }
            return seen;
        }

        static IEnumerable<Control> All(Control c)
        {
            // Yields the controls depth-first, each parent before its own children.
            foreach (Control x in c.Controls) { yield return x; foreach (Control y in All(x)) yield return y; }
        }

        string WriteProject(string folder)
        {
            Directory.CreateDirectory(folder);
            // A single class with one method, enough for the converter to produce Class1.vb
            // containing "Public Class Class1".
            File.WriteAllText(Path.Combine(folder, "Class1.cs"), "namespace App\r\n{\r\n    public class Class1\r\n    {\r\n        public int Twice(int x)\r\n        {\r\n            return x * 2;\r\n        }\r\n    }\r\n}\r\n");
            string project = Path.Combine(folder, "App.csproj");
            // Several tests add entries by replacing the first "<ItemGroup>" in this text, so that
            // tag must stay in it.
            File.WriteAllText(project, "<Project DefaultTargets=\"Build\" xmlns=\"http://schemas.microsoft.com/developer/msbuild/2003\">\r\n  <PropertyGroup>\r\n    <OutputType>Library</OutputType>\r\n    <RootNamespace>App</RootNamespace>\r\n    <AssemblyName>App</AssemblyName>\r\n  </PropertyGroup>\r\n  <ItemGroup>\r\n    <Compile Include=\"Class1.cs\" />\r\n  </ItemGroup>\r\n  <Import Project=\"$(MSBuildBinPath)\\Microsoft.CSharp.targets\" />\r\n</Project>\r\n");
            return project;
        }

        [Fact]
        public void StartStopsAtTheLicenceCheck()
        {
            // Main gets an empty argument array. The test expects exactly one dialog and, once it
            // is closed, only the test's own form still open.
            var dialogs = Closing(() => typeof(frmMain).GetMethod("Main", BindingFlags.NonPublic | BindingFlags.Static)
                .Invoke(null, new object[] { new string[0] }));
            Assert.Contains("Instant VB could not be started", dialogs.Single());
            Assert.Equal(1, Application.OpenForms.Count);
        }

        // The demo edition's snippet limit is held in the hidden string table, which this build
        // doesn't have: the converter answers with its notice and no output.
        [Fact]
        public void SnippetReachesTheConverterAfterTheDemoNotice()
        {
            Get<RichTextBox>("txtCSharpSource").Text = "int x = 5;\n";
            Get<RichTextBox>("txtVBTarget").Text = "old";
            var dialogs = Closing(() => Call("mnuConvertSnippet_Click"));
            // The demo notice comes first and the converter's answer second; the target box goes
            // from "old" to empty, so the conversion did run and replace it.
            Assert.Equal(2, dialogs.Count);
            Assert.Contains("Demo Edition", dialogs[0]);
            Assert.Equal("", Get<RichTextBox>("txtVBTarget").Text);
        }

        [Fact]
        public void SampleIsInsertedAndConverted()
        {
            // The sample handler both inserts C# into the source box and converts it, so each box
            // is checked for its own language's keyword.
            Closing(() => Call("mnuSampleEnums_Click"));
            Assert.Contains("enum", Get<RichTextBox>("txtCSharpSource").Text);
            Assert.Contains("Enum", Get<RichTextBox>("txtVBTarget").Text);
        }

        [Fact]
        public void FindAndFindAgainMoveThroughTheMatches()
        {
            var box = Get<RichTextBox>("txtVBTarget");
            box.Text = "one two one two one";
            // Entering the VB box makes it the box that Find searches.
            Call("txtVBTarget_Enter");
            Call("FindInCode", "two", false, false);
            // In "one two one two one", the first "two" starts at index 4 and the second at 12;
            // Find Again moves from the current match to the next.
            Assert.Equal(4, box.SelectionStart);
            Call("mnuMainMenuFindAgain_Click");
            Assert.Equal(12, box.SelectionStart);
        }

        [Fact]
        public void ProjectIsConvertedIntoTheTargetFolder()
        {
            string project = WriteProject(Path.Combine(dir, "src"));
            string target = Path.Combine(dir, "vb");
            Get<TextBox>("txtCSharpProjectFile").Text = project;
            Get<TextBox>("txtVBProjectDirectory").Text = target;
            var dialogs = Closing(() => Call("cmdConvertProject_Click"));
            // The recorded dialogs are joined with "|" as the failure message, so a failed
            // conversion shows why.
            Assert.True(File.Exists(Path.Combine(target, "App.vbproj")), string.Join("|", dialogs));
            Assert.Contains("Public Class Class1", File.ReadAllText(Path.Combine(target, "Class1.vb")));
            Assert.Contains(dialogs, d => d.Contains("conversion to VB is complete"));
            Assert.True(Get<LinkLabel>("linkConvertedProject").Enabled);

            // The links of the converted project: compare each file with its original, and its notes.
            var compare = Closing(() => Call("linkCompare_LinkClicked", form, null));
            Assert.StartsWith("Compare Converted Code to Original Code", compare.Single());
            var notes = Closing(() => Call("linkNotesWarningsAndTasks_LinkClicked", form, null));
            Assert.Contains("There are no remaining notes, warnings, or todo tasks", notes.Single());
        }

        [Fact]
        public void ProjectWithReferencesKeepsThem()
        {
            string project = WriteProject(Path.Combine(dir, "src"));
            // System and System.Xml are added as references; the test checks that System.Xml
            // carries into App.vbproj.
            File.WriteAllText(project, File.ReadAllText(project).Replace("<ItemGroup>", "<ItemGroup>\r\n    <Reference Include=\"System\" />\r\n    <Reference Include=\"System.Xml\" />"));
            string target = Path.Combine(dir, "vb");
            Get<TextBox>("txtCSharpProjectFile").Text = project;
            Get<TextBox>("txtVBProjectDirectory").Text = target;
            Closing(() => Call("cmdConvertProject_Click"));
            Assert.Contains("<Reference Include=\"System.Xml\" />", File.ReadAllText(Path.Combine(target, "App.vbproj")));
            Assert.True(File.Exists(Path.Combine(target, "Class1.vb")));
        }

        [Fact]
        public void SolutionProjectReferencesPointAtTheVBProjects()
        {
            // WriteProject always names the file App.csproj, so the Core project is renamed after
            // it is written. App then references it through a relative ProjectReference.
            File.Move(WriteProject(Path.Combine(dir, "src", "Core")), Path.Combine(dir, "src", "Core", "Core.csproj"));
            string app = WriteProject(Path.Combine(dir, "src", "App"));
            File.WriteAllText(app, File.ReadAllText(app).Replace("<ItemGroup>", "<ItemGroup>\r\n    <ProjectReference Include=\"..\\Core\\Core.csproj\">\r\n      <Name>Core</Name>\r\n    </ProjectReference>"));
            string solution = Path.Combine(dir, "src", "All.sln");
            File.WriteAllText(solution, "Microsoft Visual Studio Solution File, Format Version 9.00\r\nProject(\"{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}\") = \"Core\", \"Core\\Core.csproj\", \"{11111111-2222-3333-4444-555555555555}\"\r\nEndProject\r\n" +
                "Project(\"{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}\") = \"App\", \"App\\App.csproj\", \"{11111111-2222-3333-4444-666666666666}\"\r\nEndProject\r\n");
            string target = Path.Combine(dir, "vb");
            Get<TextBox>("txtCSharpProjectFile").Text = solution;
            Get<TextBox>("txtVBProjectDirectory").Text = target;
            // App's reference names no assembly that can be found: its dialog is closed, and the
            // question it then asks, whether to convert without it, is answered Yes.
            var closed = new HashSet<Form>();
            // Closing can't be used here: a dialog needs its Yes button clicked, not a plain
            // close.
            var timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                // HashSet.Add returns false for a form already handled, so each dialog is acted on
                // only once, even while it stays open until the click or the posted close is
                // processed.
                foreach (Form f in Application.OpenForms.Cast<Form>().Where(x => x.Modal && closed.Add(x)).ToList())
                {
                    // "&" marks a mnemonic in button text, so "&Yes" compares equal to "Yes".
                    Button yes = All(f).OfType<Button>().FirstOrDefault(b => b.Text.Replace("&", "") == "Yes");
                    // A dialog with no Yes button is closed through BeginInvoke, which posts the
                    // close instead of running it inside the tick.
                    if (yes != null) yes.PerformClick(); else f.BeginInvoke((Action)f.Close);
                }
            };
            timer.Start();
            try { Call("cmdConvertProject_Click"); } finally { timer.Dispose(); }
            Assert.Contains("<ProjectReference Include=\"..\\Core\\Core.vbproj\">", File.ReadAllText(Path.Combine(target, "App", "App.vbproj")));
        }

        // Mono hands only programs to the shell: folders and files go to xdg-open (a stand-in here).
        [Fact]
        public void ViewFolderAndLaunchProjectHandTheirPathsToXdgOpen()
        {
            string bin = Path.Combine(dir, "bin"), opened = Path.Combine(dir, "opened.txt");
            Directory.CreateDirectory(bin);
            // The script appends its first argument to opened.txt, one line per call, so the test
            // can see which paths were handed on.
            File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh\necho \"$1\" >> \"" + opened + "\"\n");
            System.Diagnostics.Process.Start("chmod", "+x \"" + bin + "/xdg-open\"").WaitForExit();
            string path = Environment.GetEnvironmentVariable("PATH");
            // Putting the folder first in PATH makes this script the xdg-open that is found; the
            // finally block restores the old PATH.
            Environment.SetEnvironmentVariable("PATH", bin + ":" + path);
            try
            {
                // The space in "vb out" checks that a path with a space reaches xdg-open as a
                // single argument.
                string target = Path.Combine(dir, "vb out");
                Get<TextBox>("txtCSharpProjectFile").Text = WriteProject(Path.Combine(dir, "src"));
                Get<TextBox>("txtVBProjectDirectory").Text = target;
                Closing(() => Call("cmdConvertProject_Click"));
                var dialogs = Closing(() => Call("linkConvertedProject_LinkClicked", form, null));
                dialogs.AddRange(Closing(() => Call("linkViewConvertedProjectFolder_LinkClicked", form, null)));
                Assert.Empty(dialogs);
                // The script runs as a separate process, so the test waits up to 50 × 100 ms, 5
                // seconds, for both lines to appear.
                for (int i = 0; i < 50 && (!File.Exists(opened) || File.ReadAllLines(opened).Length < 2); i++) System.Threading.Thread.Sleep(100);
                // Sorting makes the order of the two calls irrelevant; the folder sorts before the
                // project file, because it is a prefix of that file's path.
                Assert.Equal(new[] { target, Path.Combine(target, "App.vbproj") }, File.ReadAllLines(opened).OrderBy(l => l));
            }
            finally
            {
                Environment.SetEnvironmentVariable("PATH", path);
            }
        }

        [Fact]
        public void SolutionProjectsPointAtTheirVBProjects()
        {
            WriteProject(Path.Combine(dir, "src", "App"));
            string solution = Path.Combine(dir, "src", "All.sln");
            File.WriteAllText(solution, "Microsoft Visual Studio Solution File, Format Version 9.00\r\nProject(\"{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}\") = \"App\", \"App\\App.csproj\", \"{11111111-2222-3333-4444-555555555555}\"\r\nEndProject\r\n");
            string target = Path.Combine(dir, "vb");
            Get<TextBox>("txtCSharpProjectFile").Text = solution;
            // The target is the solution's own folder with a trailing "/"; it must still count as
            // the same path and be refused.
            Get<TextBox>("txtVBProjectDirectory").Text = Path.Combine(dir, "src") + "/";
            Assert.Contains(Closing(() => Call("cmdConvertProject_Click")), d => d.Contains("cannot be the same as the C# solution path"));
            // After the refusal the C# solution still names App.csproj, so nothing was written
            // over it.
            Assert.Contains("App\\App.csproj", File.ReadAllText(solution));
            Get<TextBox>("txtVBProjectDirectory").Text = target;
            Closing(() => Call("cmdConvertProject_Click"));
            Assert.Contains("App\\App.vbproj", File.ReadAllText(Path.Combine(target, "All.sln")));
            Assert.True(File.Exists(Path.Combine(target, "App", "App.vbproj")));
        }

        [Fact]
        public void FolderIsConvertedAndATargetInsideTheSourceIsRefused()
        {
            string source = Path.Combine(dir, "site");
            WriteProject(source);
            Get<TextBox>("txtSourceFolder").Text = source;
            Get<TextBox>("txtTargetFolder").Text = Path.Combine(source, "out");
            // A target inside the source is refused; the sibling folder "site - VB" below is
            // accepted.
            var refused = Closing(() => Call("cmdConvertFolder_Click"));
            Assert.Contains(refused, d => d.Contains("cannot be within the source folder"));

            string target = Path.Combine(dir, "site - VB");
            Get<TextBox>("txtTargetFolder").Text = target;
            Closing(() => Call("cmdConvertFolder_Click"));
            Assert.True(File.Exists(Path.Combine(target, "Class1.vb")));
        }

        // The sample's fields keep their modifiers (private readonly int v3), and a conversion
        // leaves nothing to the next in one session: the sample's fields and methods, a folder's
        // methods (void Total), the files a folder run has copied.
        [Fact]
        public void FolderIsConvertedAsAloneAfterASampleAndAnotherFolder()
        {
            string shapes = Path.Combine(dir, "shapes"), other = Path.Combine(dir, "other");
            Directory.CreateDirectory(shapes);
            Directory.CreateDirectory(other);
            File.WriteAllText(Path.Combine(shapes, "Shape.cs"), "class Shape\r\n{\r\n    protected readonly string name;\r\n    int Total() { return 1; }\r\n    Func<int> Get() { return () => Total(); }\r\n}\r\n");
            File.WriteAllText(Path.Combine(other, "A.cs"), "class A\r\n{\r\n    void Total() { }\r\n}\r\n");
            Closing(() => Call("mnuSampleVariableDeclarations_Click"));
            Assert.Contains("Private ReadOnly v3 As Integer", Get<RichTextBox>("txtVBTarget").Text);
            var converted = new List<string>();
            // Folders are converted in the order shapes, other, shapes, into vb0, vb1 and vb2. The
            // other folder has no Shape.cs, so an empty string keeps the indexes in step.
            foreach (string source in new[] { shapes, other, shapes })
            {
                string target = Path.Combine(dir, "vb" + converted.Count);
                Get<TextBox>("txtSourceFolder").Text = source;
                Get<TextBox>("txtTargetFolder").Text = target;
                Closing(() => Call("cmdConvertFolder_Click"));
                string file = Path.Combine(target, "Shape.vb");
                converted.Add(File.Exists(file) ? File.ReadAllText(file) : "");
            }
            Assert.Contains("    Protected ReadOnly name As String\r\n", converted[0]);
            Assert.Contains("        Return Function() Total()\r\n", converted[0]);
            // The first and third results match only if neither the sample nor the other folder's
            // void Total left anything behind that changes the second conversion of shapes.
            Assert.Equal(converted[0], converted[2]);
        }

        [Fact]
        public void AspNetScriptReachesTheConverterAfterTheDemoNotice()
        {
            Get<RichTextBox>("txtASPSource").Text = "<%@ Page Language=\"C#\" %>\r\n<script runat=\"server\">\r\nvoid Page_Load(object sender, EventArgs e)\r\n{\r\n    int count = 0;\r\n}\r\n</script>\r\n";
            var dialogs = Closing(() => Call("mnuASPSourceConvert_Click"));
            Assert.Equal(2, dialogs.Count);
            Assert.Contains("Demo Edition", dialogs[0]);
            // The second dialog must not say the page isn't in C#, so the Page directive's C#
            // language was recognised.
            Assert.DoesNotContain("not currently coded in C#", dialogs[1]);
            Assert.Equal("", Get<RichTextBox>("txtASPTarget").Text);
        }

        [Fact]
        public void GroupIsOfferedInTheMenuAndConverted()
        {
            // The GUID keeps the group name from matching a group that already exists.
            string group = "Group " + Guid.NewGuid().ToString("N");
            string project = WriteProject(Path.Combine(dir, "src"));
            string target = Path.Combine(dir, "vb");
            ProjectGroups.AddGroup(group);
            ProjectGroups.AddProjectToGroup(group, project, target);
            // The groups menu is rebuilt by hand, so the new group shows up without restarting the
            // form.
            typeof(frmMain).GetMethod("RefreshProjectGroupsMenu", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form, null);
            var menu = Get<ToolStripMenuItem>("mnuConvertGroup");
            ToolStripItem item = menu.DropDownItems.Cast<ToolStripItem>().First(i => i.Text == group);
            var dialogs = Closing(() => item.PerformClick());
            // The group is deleted before the assertions, so a failing assertion doesn't leave it
            // behind.
            ProjectGroups.DeleteGroup(group);
            Assert.True(File.Exists(Path.Combine(target, "App.vbproj")));
            Assert.Contains(dialogs, d => d.Contains("The conversion of the project group " + group + " is complete"));
        }

        [Fact]
        public void AboutAndUpdatesOpenAsTheDemoEdition()
        {
            var about = Closing(() => Call("mnuAbout_Click"));
            Assert.StartsWith("About Instant VB: ", about.Single());
            Assert.Contains("This is the Demo Edition of Instant VB", about.Single());
            var updates = Closing(() => Call("mnuUpdates_Click"));
            Assert.Contains("Download the latest demo build", updates.Single());
        }

        [Fact]
        public void OptionsAreSavedAndReadBack()
        {
            // The tab size is changed to 5 if it was 3, and to 3 otherwise, so the saved value
            // always differs from the old one.
            int before = frmConversionWizard.t_iTabIndent;
            var options = new frmOptions();
            ((NumericUpDown)options.Controls.Find("numTabSize", true)[0]).Value = before == 3 ? 5 : 3;
            typeof(frmOptions).GetMethod("cmdOK_Click", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(options, new object[] { options, EventArgs.Empty });
            int saved = frmConversionWizard.t_iTabIndent;
            frmConversionWizard.t_iTabIndent = before;
            // The static value is put back to the old one before Initialize runs. Initialize can
            // then bring back the saved value only by reading the stored settings.
            frmConversionWizard.Initialize();
            Assert.Equal(saved, frmConversionWizard.t_iTabIndent);
            Assert.NotEqual(before, saved);
            frmConversionWizard.t_iTabIndent = before;
            // The old tab size is written back, so the options the user had stay in place after
            // the test.
            frmConversionWizard.WriteRegistrySettings();
        }

        [Fact]
        public void CommandLineWithAFolderPairConvertsTheFolder()
        {
            string source = Path.Combine(dir, "cmd");
            WriteProject(source);
            string target = Path.Combine(dir, "cmd out");
            // g_sArguments is static and stands for the command-line arguments: a source folder
            // and a target folder. The Load handler converts the pair, and the finally block
            // empties it for later tests.
            typeof(frmMain).GetField("g_sArguments", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, new[] { source, target });
            try
            {
                Closing(() => Call("frmMain_Load"));
            }
            finally
            {
                typeof(frmMain).GetField("g_sArguments", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, new string[0]);
            }
            Assert.True(File.Exists(Path.Combine(target, "Class1.vb")));
        }
    }
}
