/*
 * Event handlers for the main conversion window's menus, buttons, links and list views, arranged
 * across four tabs: tab 0 converts a C# project or solution file, tab 1 a pasted or loaded code
 * snippet, tab 2 a whole folder, and tab 3 an ASP.NET page. Most shared menu items look at
 * tabMain.SelectedIndex and act on that tab's text boxes, so the same Cut, Copy, Clear or Convert
 * entry behaves differently per tab. The folder conversion validates both paths, resets the shared
 * cancel flag and statistics, counts lines against the edition limits, and then runs its
 * conversion passes in a fixed order. Recent-history lists are rebuilt after each change through
 * RecentHistory, and the Project.IsConversionCanceled flag is how the Cancel caption on the
 * project button stops a run. frmMain_Load restores the saved window placement and, when
 * command-line arguments are present, starts a conversion with no user input, while
 * frmMain_Closing saves the placement only in that interactive case.
 */
using System;
using System.IO;

using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Text;


using System.Windows.Forms;

internal partial class frmMain : System.Windows.Forms.Form
{
    /// <summary>
    /// Clears the input fields of whichever tab is active. An index outside 0 to 3 falls through
    /// every branch and changes nothing.
    /// </summary>
    private void ClearTabTextFields()
    {
        // Tabs 0 and 2 hold only path text boxes, so blanking them is enough and no button state
        // is re-evaluated.
        if (tabMain.SelectedIndex == 0)
        {
            txtCSharpProjectFile.Text = "";
            txtVBProjectDirectory.Text = "";
        }
        else
        {
            if (tabMain.SelectedIndex == 1)
            {
                // Both the output and the input are emptied before EnableButtons runs, so it sees
                // the snippet tab in its empty state. Tab 3 does the same with EnableButtons2.
                txtVBTarget.Clear();
                txtCSharpSource.Clear();
                EnableButtons();
            }
            else
            {
                if (tabMain.SelectedIndex == 2)
                {
                    txtSourceFolder.Text = "";
                    txtTargetFolder.Text = "";
                }
                else
                {
                    if (tabMain.SelectedIndex == 3)
                    {
                        txtASPTarget.Clear();
                        txtASPSource.Clear();
                        EnableButtons2();
                    }
                }
            }
        }
    }

    private void mnuClear_Click(object sender, System.EventArgs e)
    {
        ClearTabTextFields();
    }

    /// <summary>
    /// Copies the whole converted output of the active tab, not only the selection, to the
    /// clipboard. On tabs 0 and 2 there is no output box, so nothing is copied.
    /// </summary>
    private void mnuTargetSelectAndCopyAllRichText_Click(object sender, System.EventArgs e)
    {
        if (tabMain.SelectedIndex == 1)
        {
            txtVBTarget.SelectAll();
            txtVBTarget.Copy();
        }
        else
        {
            if (tabMain.SelectedIndex == 3)
            {
                txtASPTarget.SelectAll();
                txtASPTarget.Copy();
            }
        }
    }

    /// <summary>
    /// Picks the solution or the single-project path from the file extension alone. Both paths
    /// receive the trimmed text of the two path boxes, and an empty or unrecognised path still goes
    /// to ProjectFileConversion.
    /// </summary>
    private void mnuConvertProject_Click(object sender, System.EventArgs e)
    {
        // The trim and uppercase make the test case-insensitive and tolerant of stray spaces: "
        // App.Sln " becomes "APP.SLN" and takes the solution branch.
        if (txtCSharpProjectFile.Text.Trim().ToUpper().EndsWith(".SLN"))
        {
            SolutionConversion(txtCSharpProjectFile.Text.Trim(), txtVBProjectDirectory.Text.Trim(), false);
        }
        else
        {
            ProjectFileConversion(txtCSharpProjectFile.Text.Trim(), txtVBProjectDirectory.Text.Trim(), false, false);
        }
    }

    /// <summary>
    /// One button both starts and cancels a project conversion; its current caption decides which.
    /// Any caption other than the two compared below makes a click do nothing.
    /// </summary>
    private void cmdConvertProject_Click(object sender, System.EventArgs e)
    {
        // The ampersand marks the Alt-key mnemonic in the caption, so the comparison must include
        // it; a caption of "Convert" would match neither branch.
        if (cmdConvertProject.Text == "Con&vert")
        {
            if (txtCSharpProjectFile.Text.Trim().ToUpper().EndsWith(".SLN"))
            {
                SolutionConversion(txtCSharpProjectFile.Text.Trim(), txtVBProjectDirectory.Text.Trim(), false);
            }
            else
            {
                ProjectFileConversion(txtCSharpProjectFile.Text.Trim(), txtVBProjectDirectory.Text.Trim(), false, false);
            }
        }
        else
        {
            if (cmdConvertProject.Text == "Cancel")
            {
                // Only raises the shared cancel flag; the running conversion has to notice it.
                // ConvertVBFolderToCSharpFolder clears the flag again at the start of every folder
                // run, so a cancel does not carry over.
                Instant_VB_CS.Project.IsConversionCanceled = true;
            }
        }
    }

    private void mnuFileExit_Click(object sender, System.EventArgs e)
    {
        ConvertSnippetController();
    }

    private void mnuConvertASPSnippet_Click(object sender, System.EventArgs e)
    {
        ConvertSelectedVBTextToCSharpASP();
    }

    /// <summary>
    /// Cut applies only to the editable source boxes of tabs 1 and 3; the output boxes are never
    /// cut from here.
    /// </summary>
    private void mnuCut_Click(object sender, System.EventArgs e)
    {
        if (tabMain.SelectedIndex == 1)
        {
            txtCSharpSource.Cut();
        }
        else
        {
            if (tabMain.SelectedIndex == 3)
            {
                txtASPSource.Cut();
            }
        }
    }

    /// <summary>
    /// Copies from whichever box on the active tab has a selection, preferring the source box. When
    /// both have a selection only the source is copied, and when neither does the clipboard is left
    /// alone.
    /// </summary>
    private void mnuCopy_Click(object sender, System.EventArgs e)
    {
        if (tabMain.SelectedIndex == 1)
        {
            if (txtCSharpSource.SelectionLength > 0)
            {
                txtCSharpSource.Copy();
            }
            else
            {
                if (txtVBTarget.SelectionLength > 0)
                {
                    txtVBTarget.Copy();
                }
            }
        }
        else
        {
            if (tabMain.SelectedIndex == 3)
            {
                if (txtASPSource.SelectionLength > 0)
                {
                    txtASPSource.Copy();
                }
                else
                {
                    if (txtASPTarget.SelectionLength > 0)
                    {
                        txtASPTarget.Copy();
                    }
                }
            }
        }
    }

    /// <summary>
    /// Runs the conversion for the active tab: snippet conversion on tab 1, ASP page conversion on
    /// tab 3, nothing on the project or folder tabs.
    /// </summary>
    private void mnuConvertCSharp_Click(object sender, System.EventArgs e)
    {
        if (tabMain.SelectedIndex == 1)
        {
            ConvertSnippetController();
        }
        else
        {
            if (tabMain.SelectedIndex == 3)
            {
                ConvertSelectedVBTextToCSharpASP();
            }
        }
    }

    private void mnuAbout_Click(object sender, System.EventArgs e)
    {
        new frmSplash(this, true, z_b9);
    }

    /// <summary>
    /// Each sample handler from here on loads one fixed sample into the C# input pane through
    /// SetCSharpEditText, passing true every time; they differ only in which Samples.Sample value
    /// they pass.
    /// </summary>
    private void mnuSampleInheritanceKeywords_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.Inheritance);
    }

    private void mnuSampleNestedClasses_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.NestedClasses);
    }

    private void mnuSampleStructures_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.Structures);
    }

    private void mnuSampleConditionalOperator_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.ConditionalOperator);
    }

    private void mnuSampleSwitch_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.Switch);
    }

    private void mnuSampleForLoops_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.ForLoops);
    }

    private void mnuSampleWhileLoops_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.WhileLoops);
    }

    private void mnuSampleHiddenFor_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.MethodHeaders);
    }

    private void mnuSampleAPIFunctions_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.APIFunctions);
    }

    private void mnuSampleAttributes_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.Attributes);
    }

    private void mnuSampleEnums_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.Enums);
    }

    private void mnuSampleEventsAndDelegates_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.EventsAndDelegates);
    }

    private void mnuSampleProperties_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.Properties);
    }

    private void mnuSampleCasting_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.Casting);
    }

    private void mnuSampleInterfaces_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.Interfaces);
    }

    private void mnuSampleStringLiterals_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.StringLiterals);
    }

    private void mnuSampleTryCatch_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.TryCatchFinally);
    }

    private void mnuSampleConditionalCompilation_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.ConditionalCompilation);
    }

    private void mnuSampleConditionalCompilationTwo_Click(object sender, System.EventArgs e)
    {
        // This shares the ConditionalCompilation sample with mnuSampleConditionalCompilation_Click.
        SetCSharpEditText(true, Samples.Sample.ConditionalCompilation);
    }

    private void mnuSampleComments_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.Comments);
    }

    private void mnuSampleCompoundLines_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.CompoundLines);
    }

    private void mnuSampleFracturedLines_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.FracturedLines);
    }

    private void mnuSampleHiddenLogical_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.HiddenLogical);
    }

    private void mnuSampleBlocks_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.Blocks);
    }

    private void mnuSampleHiddenArrays_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.HiddenArrays);
    }

    private void mnuSampleHiddenCasting_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.HiddenCasting);
    }

    private void mnuSampleHiddenOO_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.HiddenOO);
    }

    private void mnuSampleOperatorOverloading_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.OperatorOverloading);
    }

    private void mnuSampleGenericClasses_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.GenericClasses);
    }

    private void mnuSampleVariableDeclarations_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.VariableDeclarations);
    }

    private void mnuSampleArrays_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.Arrays);
    }

    private void mnuSampleRefTypeComparisons_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.ReferenceTypeComparisons);
    }

    private void mnuSampleHiddenGeneric_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.HiddenGeneric);
    }

    private void mnuSampleHiddenEventsAndDelegates_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.HiddenEventsAndDelegates);
    }

    private void mnuSampleGenericMethods_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.GenericMethods);
    }

    private void mnuSampleHiddenMisc_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.HiddenMisc);
    }

    private void mnuSampleLogicalExpressions_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.LogicalExpressions);
    }

    private void mnuSampleHiddenSwitch_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.HiddenSwitch);
    }

    private void mnuSampleHiddenLoops_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.HiddenLoops);
    }

    private void mnuSampleHiddenEnums_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.HiddenEnums);
    }

    private void mnuSampleHiddenInterfaces_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.HiddenInterfaces);
    }

    private void mnuSampleConditionalToIfElse_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.HiddenConditionalToIfElse);
    }

    private void mnuSampleConditionalToIIf_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.HiddenConditionalToIIf);
    }

    private void mnuSampleHiddenUnsafeCode_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.HiddenUnsafeCode);
    }

    private void mnuSampleHiddenUnsignedTypes_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.HiddenUnsignedTypes);
    }

    private void mnuSampleHiddenOverloads_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.HiddenOverloads);
    }

    private void mnuSampleNullableTypes_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.NullableTypes);
    }

    private void mnuHiddenDefaultAccessModsOnTypes_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.HiddenDefaultAccessModifiersOnTypes);
    }

    private void mnuSampleHiddenStringLiterals_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.HiddenStringLiterals);
    }

    private void mnuSampleHiddenConditionalCompilation_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.HiddenConditionalCompilation);
    }

    private void mnuSampleAssignmentsWithinExpressions_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.HiddenAssignmentsWithinExpressions);
    }

    private void mnuSampleCSharp3Test_Click(object sender, System.EventArgs e)
    {
        SetCSharpEditText(true, Samples.Sample.HiddenCSharpThreeTest);
    }

    /// <summary>
    /// The link's Tag carries the path of the last converted output. An empty path does nothing; a
    /// path that no longer exists gives a warning instead of a launch.
    /// </summary>
    private void linkConvertedProject_LinkClicked(object sender, System.Windows.Forms.LinkLabelLinkClickedEventArgs e)
    {
        // The link is marked visited before the path is checked, so it changes colour even when
        // nothing is opened.
        linkConvertedProject.LinkVisited = true;
        string sDocPath = linkConvertedProject.Tag.ToString();
        if (sDocPath.Length > 0)
        {
            if (File.Exists(sDocPath))
            {
                // On Unix the file is handed to xdg-open with backslashes turned into forward
                // slashes and the whole path quoted, so a path with spaces stays one argument;
                // elsewhere Process.Start opens it through the shell's file association.
                if (Environment.OSVersion.Platform == PlatformID.Unix) Process.Start("xdg-open", "\"" + sDocPath.Replace('\\', '/') + "\""); else Process.Start(sDocPath);
            }
            else
            {
                MessageBox.Show(this, "The file " + sDocPath + " could not be found.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }
    }

    /// <summary>
    /// Re-records the first selected project in the recent list and then refills lsvProjects, the
    /// recent entries first and the quick links second, so the view reflects whatever order the
    /// list now has.
    /// </summary>
    private void lstSmartFileListVB_DoubleClick(object sender, System.EventArgs e)
    {
        if (lsvProjects.SelectedItems.Count > 0)
        {
            RecentHistory.AddRecentlyConvertedProjectToList(lsvProjects.SelectedItems[0].Text);
            RecentHistory.LoadRecentlyConvertedListFromRegistry(lsvProjects);
            RecentHistory.LoadQuickLinksFromRegistry(lsvProjects);
        }
    }

    /// <summary>
    /// Opens the first selected project in the list with the same per-platform launch as the
    /// converted-project link, warning when the file has been moved or deleted.
    /// </summary>
    private void mnuLaunchProject_Click(object sender, System.EventArgs e)
    {
        if (lsvProjects.SelectedItems.Count > 0)
        {
            string sFilePath = lsvProjects.SelectedItems[0].Text;
            if (File.Exists(sFilePath))
            {
                if (Environment.OSVersion.Platform == PlatformID.Unix) Process.Start("xdg-open", "\"" + sFilePath.Replace('\\', '/') + "\""); else Process.Start(sFilePath);
            }
            else
            {
                MessageBox.Show(this, "The file " + sFilePath + " could not be found.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }
    }

    /// <summary>
    /// Collects the code and ASP.NET files in the selected file's folder, one extension pattern
    /// after another, and passes them to frmNotesAndWarnings. A missing file only shows a warning.
    /// </summary>
    private void OpenVBFileInApp( string sFilePath )
    {
        if (File.Exists(sFilePath))
        {
            // The busy cursor is raised before the folder is scanned and lowered only after
            // frmNotesAndWarnings has been created, so the wait spans both the file search and the
            // form's setup.
            BusyCursor.Add();

            FileInfo oFileInfo = new FileInfo(sFilePath);
            string sFolderPath = oFileInfo.DirectoryName;
            List<string> filePaths = new List<string>();
            // All six calls append to the same list, so the form receives the matches grouped by
            // pattern, .vb files first and .ascx files last.
            WebDirectoryConverter.CollectFiles(sFolderPath, "*.vb", filePaths);
            WebDirectoryConverter.CollectFiles(sFolderPath, "*.aspx", filePaths);
            WebDirectoryConverter.CollectFiles(sFolderPath, "*.asax", filePaths);
            WebDirectoryConverter.CollectFiles(sFolderPath, "*.ashx", filePaths);
            WebDirectoryConverter.CollectFiles(sFolderPath, "*.asmx", filePaths);
            WebDirectoryConverter.CollectFiles(sFolderPath, "*.ascx", filePaths);

            new frmNotesAndWarnings( this, filePaths );

            BusyCursor.Remove();
        }
        else
        {
            MessageBox.Show(this, "The file " + sFilePath + " could not be found.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }
    }

    private void mnuInstantVBNotesWarningsAndTasks_Click(object sender, System.EventArgs e)
    {
        if (lsvProjects.SelectedItems.Count > 0)
        {
            string sFilePath = lsvProjects.SelectedItems[0].Text;
            OpenVBFileInApp(sFilePath);
        }
    }

    private void mnuInsertFile_Click(object sender, System.EventArgs e)
    {
        ConvertSelectedVBFileToCSharp();
    }

    /// <summary>
    /// Lets the user pick a file for the active tab, loads its text into that tab's input box and
    /// converts it at once. On tabs 0 and 2 the dialog keeps its defaults and the chosen file is
    /// neither loaded nor converted.
    /// </summary>
    private void ConvertSelectedVBFileToCSharp()
    {
        OpenFileDialog openFileDialog1;
        openFileDialog1 = new OpenFileDialog();

        // Each tab keeps its own last folder, filter and title, so browsing for ASP.NET pages does
        // not move the starting folder used for code files.
        if (tabMain.SelectedIndex == 1)
        {
            openFileDialog1.InitialDirectory = RecentHistory.RecentlyOpenedVBFolder;
            openFileDialog1.DefaultExt = ".cs";
            openFileDialog1.Filter = "C# Code Files (*.cs)|*.cs|All Files (*.*)|*.*";
            openFileDialog1.Title = "Select a C# Code File to Convert";
        }
        else
        {
            if (tabMain.SelectedIndex == 3)
            {
                openFileDialog1.InitialDirectory = RecentHistory.RecentlyOpenedASPFolder;
                openFileDialog1.DefaultExt = ".aspx";
                openFileDialog1.Filter = "ASP Code Files (*.aspx)|*.aspx|All Files (*.*)|*.*";
                openFileDialog1.Title = "Select an ASP.NET File to Convert";
            }
        }

        // RestoreDirectory stops the dialog from leaving the process's current directory changed
        // after it closes; the Check flags make the dialog refuse names that do not exist.
        openFileDialog1.RestoreDirectory = true;
        openFileDialog1.CheckFileExists = true;
        openFileDialog1.CheckPathExists = true;
        openFileDialog1.AddExtension = true;

        if (openFileDialog1.ShowDialog(this) == DialogResult.OK)
        {
            string sPath;
            sPath = openFileDialog1.FileName;

            // The dialog has already checked existence, but the file can still be removed between
            // closing the dialog and this line, so the check is repeated before opening it.
            if (!File.Exists(sPath))
            {
                MessageBox.Show(this, "The file selected does not exist.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            FileInfo oFileInfo = new FileInfo(sPath);

            // The folder is remembered only after the file is confirmed to exist, so a failed pick
            // never replaces the saved starting folder.
            if (tabMain.SelectedIndex == 1)
            {
                RecentHistory.RecentlyOpenedVBFolder = oFileInfo.DirectoryName;
            }
            else
            {
                if (tabMain.SelectedIndex == 3)
                {
                    RecentHistory.RecentlyOpenedASPFolder = oFileInfo.DirectoryName;
                }
            }

            // StreamReader still honours a byte-order mark at the start of the file;
            // Encoding.Default is used only for files without one.
            FileStream fs = new FileStream(sPath, FileMode.Open, FileAccess.Read);
            StreamReader sr = new StreamReader (fs, Encoding.Default);

            if (tabMain.SelectedIndex == 1)
            {
                // The file text goes into the input box that the conversion below reads. For the
                // ASP tab, ConvertSelectedVBTextToCSharpASP reads txtASPSource.
                txtCSharpSource.Text = sr.ReadToEnd();
            }
            else
            {
                if (tabMain.SelectedIndex == 3)
                {
                    txtASPSource.Text = sr.ReadToEnd();
                }
            }
            // Closing the reader also closes the FileStream it wraps, so the file is released
            // before the conversion starts.
            sr.Close();

            // The conversion runs only after the input box has been filled above, because both
            // converters read from those boxes rather than from the file.
            if (tabMain.SelectedIndex == 1)
            {
                ConvertSnippetController();
            }
            else
            {
                if (tabMain.SelectedIndex == 3)
                {
                    ConvertSelectedVBTextToCSharpASP();
                }
            }
        }
    }

    private void VBSourceTextBox_TextChanged(object sender, EventArgs e)
    {
    }

    private void CSharpConvertedTextBox_TextChanged(object sender, EventArgs e)
    {
    }

    private void ASPVBSourceTextBox_TextChanged(object sender, EventArgs e)
    {
    }

    private void ASPCSharpConvertedTextBox_TextChanged(object sender, EventArgs e)
    {
    }

    private void VBSourceTextBox_SelectionChanged(object sender, EventArgs e)
    {
    }

    private void CSharpConvertedTextBox_SelectionChanged(object sender, EventArgs e)
    {
    }

    private void ASPVBSourceTextBox_SelectionChanged(object sender, EventArgs e)
    {
    }

    private void ASPCSharpConvertedTextBox_SelectionChanged(object sender, EventArgs e)
    {
    }

    private void mnuEdit_Popup(object sender, EventArgs e)
    {
    }

    private void mnuFile_Popup(object sender, EventArgs e)
    {
    }

    private void tabControl_SelectedIndexChanged(object sender, EventArgs e)
    {
    }

    /// <summary>
    /// Converts the text in txtASPSource and places the result in txtASPTarget. Text that
    /// AspNetPageConverter does not recognise as a C# page is left unconverted and only a message
    /// is shown.
    /// </summary>
    private void ConvertSelectedVBTextToCSharpASP()
    {
        // Input made only of spaces or line breaks counts as empty; the user is told and focus
        // returns to the source box.
        if (txtASPSource.Text.Trim().Length == 0)
        {
            MessageBox.Show(this, "Enter some ASP.NET script to convert.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
            txtASPSource.Focus();
            return;
        }

        // In demo mode the nag form appears on every conversion, before any work is done.
        if (Conversion.Mode == Conversion.eMode.Demo)
        {
            new DemoNagForm(z_b12);
        }

        // The ASP controls are disabled for the duration of the conversion, and the finally block
        // turns them back on even if a converter call throws.
        EnableASPConversion(false);

        try
        {
            ResetLastConvertedInfo();

            string sVB = txtASPSource.Text;

            // Initialize runs before the page is processed so that settings from the conversion
            // wizard apply to this page as well.
            if (AspNetPageConverter.IsCSharpPage(sVB))
            {
                BusyCursor.Add();
                frmConversionWizard.Initialize();
                // Both calls rewrite sVB in place: file references are replaced first, then the
                // whole page is converted, and the rewritten text is only shown when ConvertPage
                // reports success.
                AspNetPageConverter.ReplaceCsFileReferences(ref sVB);
                if (AspNetPageConverter.ConvertPage(ref sVB))
                {
                    txtASPTarget.Text = sVB;
                }
                else
                {
                    // A failed conversion empties the output box so that output from an earlier
                    // page is not mistaken for this one's.
                    txtASPTarget.Text = "";
                }
                BusyCursor.Remove();
            }
            else
            {
                MessageBox.Show(this, "This ASP.NET script is not currently coded in C#.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
            }

            EnableButtons2();
        }
        finally
        {
            EnableASPConversion(true);
        }
    }

    private void ShowOptions()
    {
        // The options form is modal; the indent it may have changed is applied when it returns.
        ConversionOptions();
    }

    private void mnuToolsOptions_Click(object sender, EventArgs e)
    {
        ShowOptions();
    }

    private void mnuEExistingFileText_Click(object sender, EventArgs e)
    {
        txtCSharpProjectFile.SelectAll();
    }

    private void mnuENewFileText_Click(object sender, EventArgs e)
    {
        txtVBProjectDirectory.SelectAll();
    }

    /// <summary>
    /// Re-records every entry currently in the list and then rebuilds it once. The loop finishes
    /// before the reload, so the list it walks is not altered while it is being read.
    /// </summary>
    private void mnuRefreshRecentList_Click(object sender, EventArgs e)
    {
        BusyCursor.Add();
        for (int i = 0; i < lsvProjects.Items.Count; i++)
        {
            RecentHistory.AddRecentlyConvertedProjectToList(lsvProjects.Items[i].Text);
        }
        RecentHistory.LoadRecentlyConvertedListFromRegistry(lsvProjects);
        BusyCursor.Remove();
    }

    private void mnuASPSourceConvert_Click(object sender, EventArgs e)
    {
        ConvertSelectedVBTextToCSharpASP();
    }

    private void mnuASPSourceClear_Click(object sender, EventArgs e)
    {
        // Focus goes back to the input box so the user can paste or type new script at once.
        txtASPSource.Clear();
        txtASPSource.Focus();
    }

    /// <summary>
    /// The dialog and the conversion picked in ConvertSelectedVBFileToCSharp follow
    /// tabMain.SelectedIndex, not this menu, so this entry loads an ASP.NET file only while tab 3
    /// is active.
    /// </summary>
    private void mnuASPSourceInsertFile_Click(object sender, EventArgs e)
    {
        ConvertSelectedVBFileToCSharp();
    }

    private void mnuASPSourceCut_Click(object sender, EventArgs e)
    {
        txtASPSource.Cut();
    }

    private void mnuASPSourceCopy_Click(object sender, EventArgs e)
    {
        txtASPSource.Copy();
    }

    private void mnuEConvertASP_Click(object sender, EventArgs e)
    {
        ConvertSelectedVBTextToCSharpASP();
    }

    /// <summary>
    /// Selects all output before copying, so the whole converted page reaches the clipboard
    /// whatever was selected.
    /// </summary>
    private void mnuASPTargetSelectAll_Click(object sender, EventArgs e)
    {
        txtASPTarget.SelectAll();
        txtASPTarget.Copy();
    }

    private void mnuASPTargetClear_Click(object sender, EventArgs e)
    {
        // EnableButtons2 runs after the clear so the ASP tab's buttons match the now-empty output.
        txtASPTarget.Clear();
        EnableButtons2();
    }

    private void mnuASPTargetCopy_Click(object sender, EventArgs e)
    {
        txtASPTarget.Copy();
    }

    private void rbWebApp_CheckedChanged(object sender, EventArgs e)
    {
    }

    private void mnuConvertFolder_Click(object sender, EventArgs e)
    {
        ConvertVBFolderToCSharpFolder(false);
    }

    private void cmdConvertFolder_Click(object sender, EventArgs e)
    {
        ConvertVBFolderToCSharpFolder(false);
    }

    /// <summary>
    /// Converts every convertible file under the source folder into the target folder.
    /// bExitWhenDone is true for command-line runs: the application then exits after success and
    /// the controls are not re-enabled.
    /// </summary>
    private void ConvertVBFolderToCSharpFolder(bool bExitWhenDone)
    {
        // The last-converted information is reset before any validation, so it is cleared even
        // when one of the checks below stops the run.
        ResetLastConvertedInfo();

        string sourceFolderPath = txtSourceFolder.Text.Trim();
        if (sourceFolderPath.Length == 0)
        {
            MessageBox.Show(this, "Select a source folder.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
            cmdSourceFolder.Focus();
            return;
        }

        if (!Directory.Exists(sourceFolderPath))
        {
            MessageBox.Show(this, "The source folder specified does not exist.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
            cmdSourceFolder.Focus();
            return;
        }

        string targetFolderPath = txtTargetFolder.Text.Trim();
        if (targetFolderPath.Length == 0)
        {
            MessageBox.Show(this, "Select a target folder.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
            cmdTargetFolder.Focus();
            return;
        }

        // Trailing separators are trimmed and case is ignored, so "C:\Src\" and "c:\src" count as
        // the same folder and are refused.
        if (string.Equals(sourceFolderPath.TrimEnd('\\', '/'), targetFolderPath.TrimEnd('\\', '/'), StringComparison.OrdinalIgnoreCase))
        {
            MessageBox.Show(this, "The target folder cannot be the same as the source folder.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
            return;
        }

        // The separator appended to the source path means only a path continuing past the whole
        // source folder name can match: with source C:\src, target C:\src\out is refused, while
        // C:\src2 does not contain C:\src\ and passes.
        if (strings_CS.InStr(targetFolderPath, sourceFolderPath + Path.DirectorySeparatorChar, 0, true, false) == 0)
        {
            MessageBox.Show(this, "The target folder cannot be within the source folder.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
            return;
        }

        // Any exception from CreateDirectory is swallowed; the second existence check decides
        // alone whether the run can go on.
        if (!Directory.Exists(targetFolderPath))
        {
            try
            {
                Directory.CreateDirectory(targetFolderPath);
            }
            catch { }

            if (!Directory.Exists(targetFolderPath))
            {
                MessageBox.Show(this, "The target folder specified could not be created.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                cmdTargetFolder.Focus();
                return;
            }
        }

        // From here the try/finally guarantees the folder controls are re-enabled on return or on
        // an exception, except in exit-when-done mode.
        EnableFolderConversion(false);

        try
        {
            BusyCursor.Add();

            RecentHistory.SourceFolder = sourceFolderPath;
            RecentHistory.TargetFolder = targetFolderPath;

            linkViewTargetFolder.Enabled = false;
            linkFolderNotesWarningsAndTasks.Enabled = false;

            // The target is stored before the conversion starts so that later handlers can find
            // where the output went.
            lastTargetFolder = targetFolderPath;

            if (Conversion.Mode == Conversion.eMode.Demo)
            {
                new DemoNagForm(z_b12);
            }

            int depth = 0;

            frmConversionWizard.Initialize();
            // The cancel flag, statistics, the scans' records and the files copied are reset per
            // run. Without this, a Cancel pressed during an earlier conversion, its counts or its
            // declarations would carry into this one, and a folder converted before would be skipped.
            Instant_VB_CS.Project.IsConversionCanceled = false;
            ConversionStatistics.Reset();
            TextHelper.Reset();
            Instant_VB_CS.Project.clearCopyFilesList();

            int nASPLines = 0;
            int nCodeLines = 0;

            // Lines are counted over the whole source tree before anything is written, so an
            // over-limit run is refused without producing a partial target folder.
            WebDirectoryConverter.CountLines(sourceFolderPath, targetFolderPath, sourceFolderPath, targetFolderPath, ref nASPLines, ref nCodeLines);

            if (Conversion.Mode == Conversion.eMode.Demo)
            {
                // In demo mode a limit other than exactly 1000 ends the program through the
                // unlicensed exit path instead of converting.
                if (Conversion.DemoLineLimit != 1000)
                {
                    Licensing.UnlicensedFinalExit(Licensing.UnlicensedMessage);
                    // Each early return lowers the busy cursor itself, because it was raised in
                    // this try block and the finally block does not lower it.
                    BusyCursor.Remove();
                    return;
                }

                // ASP.NET and code lines are checked separately against the same limit: with a
                // limit of 1000, 900 page lines plus 900 code lines pass, while 1200 code lines
                // alone stop the run.
                if (nASPLines > Conversion.DemoLineLimit || nCodeLines > Conversion.DemoLineLimit)
                {
                    new DemoNagForm("The Demo Edition of Instant VB doesn't allow conversion of more than " + Conversion.DemoLineLimit.ToString() + " lines in ASP.NET pages and " + Conversion.DemoLineLimit.ToString() + " lines in C# code files.");
                    BusyCursor.Remove();
                    return;
                }
            }
            else if (Conversion.ModeSet && Conversion.EvaluationLineLimit < 10000)
            {
                // The evaluation limit applies only once a mode has been set and only when that
                // limit is below 10000; with a limit of 5000, 4000 page lines and 6000 code lines
                // are refused because the code count exceeds it.
                if (nASPLines > Conversion.EvaluationLineLimit || nCodeLines > Conversion.EvaluationLineLimit)
                {
                    new DemoNagForm("The Evaluation Edition of Instant VB doesn't allow conversion of more than " + Conversion.EvaluationLineLimit.ToString() + " lines in ASP.NET pages and " + Conversion.EvaluationLineLimit.ToString() + " lines in C# code files.");
                    BusyCursor.Remove();
                    return;
                }
            }

            // The status label is refreshed straight away so it shows before the long conversion
            // blocks the interface.
            prgFolderProgress.Visible = true;
            lblFolderStatus.Visible = true;
            lblFolderStatus.Refresh();
            lblFolderProgress.Visible = true;

            // Solutions and projects are converted first, then App_Code, then the rest of the
            // directory; depth is passed by reference so the first two passes share its value.
            WebDirectoryConverter.ConvertSolutionsAndProjects(sourceFolderPath, targetFolderPath, sourceFolderPath, targetFolderPath, ref depth, prgFolderProgress, lblFolderProgress, bExitWhenDone);

            bool bCancelled = false;

            // Two fresh, empty lists are passed on every run, so nothing collected by an earlier
            // run reaches this one.
            WebDirectoryConverter.ConvertAppCode(
                sourceFolderPath,
                targetFolderPath,
                sourceFolderPath,
                targetFolderPath,
                ref depth,
                prgFolderProgress,
                lblFolderProgress,
                ref bCancelled,
                new List<string>(),
                new List<string>());

            WebDirectoryConverter.ConvertDirectory(sourceFolderPath, targetFolderPath, sourceFolderPath, targetFolderPath, prgFolderProgress, lblFolderProgress);

            // File headers are inserted only after every pass has written its output, and only
            // when the wizard's header text is non-empty.
            if (frmConversionWizard.FileHeaderText.Length > 0)
            {
                InsertFileHeaders(targetFolderPath);
            }

            prgFolderProgress.Visible = false;
            lblFolderStatus.Visible = false;
            lblFolderProgress.Visible = false;
            lblFolderProgress.Text = "";

            BusyCursor.Remove();

            // The counts recorded come from ConversionStatistics, which was reset at the start of
            // this run, so they cover this folder only.
            RecentHistory.AddRecentlyConvertedFolderToList(targetFolderPath, ConversionStatistics.FileCount, ConversionStatistics.LineCount, ConversionStatistics.WarningCount);

            // In command-line mode the application exits without the completion message, and the
            // finally block skips re-enabling the controls.
            if ( bExitWhenDone )
            {
                Application.Exit();
                return;
            }

            MessageBox.Show(this, "The conversion to VB.NET is complete.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
            linkViewTargetFolder.Enabled = true;
            linkFolderNotesWarningsAndTasks.Enabled = true;

            BusyCursor.Add();
            RecentHistory.LoadRecentlyConvertedFoldersFromRegistry(lsvFolders);
            RecentHistory.LoadQuickLinksFromRegistry(lsvFolders);
            BusyCursor.Remove();
        }
        finally
        {
            // Re-enabling is skipped when exiting, since Application.Exit has already been
            // requested.
            if ( !bExitWhenDone )
            {
                EnableFolderConversion(true);
            }
        }
    }

    /// <summary>
    /// Lets the user browse for the source folder; the chosen path is written into txtSourceFolder
    /// only when the dialog is confirmed.
    /// </summary>
    private void cmdSourceFolder_Click(object sender, System.EventArgs e)
    {
        FolderBrowserDialog folderBrowserDialog1;
        folderBrowserDialog1 = new FolderBrowserDialog();

        string sSourceFolder = txtSourceFolder.Text.Trim();
        // The starting folder is chosen in order: the text box if that folder exists, then the
        // wizard's last source, then the recent-history source, else no starting folder. Only the
        // text box value is checked for existence.
        if (sSourceFolder.Length > 0 && Directory.Exists(sSourceFolder))
        {
            folderBrowserDialog1.SelectedPath = sSourceFolder;
        }
        else if (frmConversionWizard.LastSourceFolder.Length > 0)
        {
            folderBrowserDialog1.SelectedPath = frmConversionWizard.LastSourceFolder;
        }
        else if (RecentHistory.SourceFolder.Length > 0)
        {
            folderBrowserDialog1.SelectedPath = RecentHistory.SourceFolder;
        }
        else
        {
            folderBrowserDialog1.SelectedPath = "";
        }

        // The source must already exist, so the dialog offers no New Folder button; the target
        // dialog below does, since the conversion may create its target.
        folderBrowserDialog1.ShowNewFolderButton = false;
        folderBrowserDialog1.Description = "Select the source folder";
        if (folderBrowserDialog1.ShowDialog(this) == DialogResult.OK)
        {
            txtSourceFolder.Text = folderBrowserDialog1.SelectedPath;
        }
    }

    private void cmdTargetFolder_Click(object sender, System.EventArgs e)
    {
        FolderBrowserDialog folderBrowserDialog1;
        folderBrowserDialog1 = new FolderBrowserDialog();

        string sTargetFolder = txtTargetFolder.Text.Trim();
        if (sTargetFolder.Length > 0 && Directory.Exists(sTargetFolder))
        {
            folderBrowserDialog1.SelectedPath = sTargetFolder;
        }
        else if (frmConversionWizard.LastTargetFolder.Length > 0)
        {
            folderBrowserDialog1.SelectedPath = frmConversionWizard.LastTargetFolder;
        }
        else if (RecentHistory.TargetFolder.Length > 0)
        {
            folderBrowserDialog1.SelectedPath = RecentHistory.TargetFolder;
        }
        else
        {
            folderBrowserDialog1.SelectedPath = "";
        }

        // A new target folder made here already exists when the conversion starts, so its creation
        // step is skipped.
        folderBrowserDialog1.ShowNewFolderButton = true;
        folderBrowserDialog1.Description = "Select the target folder";
        if (folderBrowserDialog1.ShowDialog(this) == DialogResult.OK)
        {
            txtTargetFolder.Text = folderBrowserDialog1.SelectedPath;
        }
    }

    /// <summary>
    /// Saves the window state and, for a normal window, its bounds and the C# pane width, which
    /// frmMain_Load reads back on the next start.
    /// </summary>
    private void frmMain_Closing(System.Object sender, System.ComponentModel.CancelEventArgs e)
    {
        // Nothing is saved after a command-line run, so unattended conversions never change the
        // interactive window layout.
        if ( g_sArguments.Length > 0 )
        {
            return;
        }

        string sWindowState = WindowState.ToString();
        RegistryStore.SetSetting("Instant VB", RegSection, RegMainWindowState, sWindowState);
        // Bounds are saved only for a normal window; a maximized or minimized window keeps the
        // last normal bounds stored, so restoring it later does not use the full-screen size.
        if (sWindowState == "Normal")
        {
            RegistryStore.SetSetting("Instant VB", RegSection, RegMainWindowLeft, Left.ToString());
            RegistryStore.SetSetting("Instant VB", RegSection, RegMainWindowTop, Top.ToString());
            RegistryStore.SetSetting("Instant VB", RegSection, RegMainWindowWidth, Width.ToString());
            RegistryStore.SetSetting("Instant VB", RegSection, RegMainWindowHeight, Height.ToString());
            RegistryStore.SetSetting("Instant VB", RegSection, RegCSharpPaneWidth, txtCSharpSource.Width.ToString());
        }
    }

    /// <summary>
    /// Fills the quick-link lists, sets button state, restores the window and then starts a
    /// conversion if command-line arguments were given. The restore happens first so the window is
    /// placed before any conversion runs.
    /// </summary>
    private void frmMain_Load(System.Object sender, System.EventArgs e)
    {
        RecentHistory.LoadQuickLinksFromRegistry(lsvProjects);
        RecentHistory.LoadQuickLinksFromRegistry(lsvFolders);

        EnableButtons();
        EnableButtons2();

        // The form registers itself with Conversion before any command-line conversion below
        // starts.
        Conversion.MainForm = this;

        string sWindowState = RegistryStore.GetSetting("Instant VB", RegSection, RegMainWindowState, "Normal");
        // Any saved state other than "Maximized", including "Minimized", restores the saved bounds
        // instead. Each fallback is the current value, so a missing setting leaves that dimension
        // unchanged.
        if (sWindowState == "Maximized")
        {
            WindowState = FormWindowState.Maximized;
        }
        else
        {
            int iLeft = StringHelper.LongFromString(RegistryStore.GetSetting("Instant VB", RegSection, RegMainWindowLeft, Left.ToString()));
            Left = iLeft;
            int iTop = StringHelper.LongFromString(RegistryStore.GetSetting("Instant VB", RegSection, RegMainWindowTop, Top.ToString()));
            Top = iTop;
            int iWidth = StringHelper.LongFromString(RegistryStore.GetSetting("Instant VB", RegSection, RegMainWindowWidth, Width.ToString()));
            Width = iWidth;
            int iHeight = StringHelper.LongFromString(RegistryStore.GetSetting("Instant VB", RegSection, RegMainWindowHeight, Height.ToString()));
            Height = iHeight;
            int iCSharpPaneWidth = StringHelper.LongFromString(RegistryStore.GetSetting("Instant VB", RegSection, RegCSharpPaneWidth, txtCSharpSource.Width.ToString()));
            // The stored pane width is applied only when it is narrower than the window, so a
            // width saved from a larger window cannot push the pane past the form's edge.
            if (iCSharpPaneWidth < Width) 
                txtCSharpSource.Width = iCSharpPaneWidth;
        }

        // Two arguments mean a source and a target: a .csproj path starts a project conversion, a
        // .sln path a solution conversion, and anything else is treated as a pair of folders.
        if (g_sArguments.Length == 2)
        {
            // Here the extension test goes through strings_CS.EndsWith on the trimmed argument,
            // unlike the menu handlers, which uppercase the path before testing.
            if (strings_CS.EndsWith(g_sArguments[0].Trim(), ".csproj"))
            {
                string sExistingVBProjFilePath = g_sArguments[0].Trim();
                string sVBProjFilePath = g_sArguments[1].Trim();
                txtCSharpProjectFile.Text = sExistingVBProjFilePath;
                txtVBProjectDirectory.Text = sVBProjFilePath;
                ProjectFileConversion(sExistingVBProjFilePath, sVBProjFilePath, false, true);
            }
            else
            {
                if (strings_CS.EndsWith(g_sArguments[0].Trim(), ".sln"))
                {
                    string sExistingVBSolutionFilePath = g_sArguments[0].Trim();
                    string sVBSolutionFilePath = g_sArguments[1].Trim();
                    txtCSharpProjectFile.Text = sExistingVBSolutionFilePath;
                    txtVBProjectDirectory.Text = sVBSolutionFilePath;
                    SolutionConversion(sExistingVBSolutionFilePath, sVBSolutionFilePath, true);
                }
                else
                {
                    // The folder conversion is started with exit-when-done set, so the application
                    // closes itself once it succeeds.
                    string sVBFolderPath = g_sArguments[0].Trim();
                    string sCSharpFolderPath = g_sArguments[1].Trim();
                    txtSourceFolder.Text = sVBFolderPath;
                    txtTargetFolder.Text = sCSharpFolderPath;
                    ConvertVBFolderToCSharpFolder(true);
                }
            }
        }
        else
        {
            // A single argument is taken as a project group name; a name that ProjectGroups does
            // not know only shows a warning.
            if (g_sArguments.Length == 1)
            {
                string sProjectName = g_sArguments[0].Trim();

                if ( ProjectGroups.GroupExists ( sProjectName ) )
                {
                    UpgradeProjectGroup( sProjectName, true );
                }
                else
                {
                    MessageBox.Show(this, "The project group specified does not exist.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }
    }

    /// <summary>
    /// Clearing the source selection makes mnuCopy, which prefers a source selection, fall through
    /// to the output box; searchBox is pointed at the output so later searches run there.
    /// </summary>
    private void txtVBTarget_Enter(object sender, EventArgs e)
    {
        txtCSharpSource.SelectionLength = 0;
        searchBox = txtVBTarget;
    }

    private void mnuSourceCut_Click(object sender, EventArgs e)
    {
        txtCSharpSource.Cut();
    }

    private void mnuSourceCopy_Click(object sender, EventArgs e)
    {
        txtCSharpSource.Copy();
    }

    private void toolBarCSharpConvert_Click(object sender, EventArgs e)
    {
        ConvertSnippetController();
    }

    private void mnuTargetCopy_Click(object sender, EventArgs e)
    {
        txtVBTarget.Copy();
    }

    private void mnuESourceFolderText_Click(object sender, EventArgs e)
    {
        txtSourceFolder.SelectAll();
    }

    private void mnuETargetFolderText_Click(object sender, EventArgs e)
    {
        txtTargetFolder.SelectAll();
    }
}
