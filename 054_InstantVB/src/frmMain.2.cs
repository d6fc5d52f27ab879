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
    /// Tab indices: 0 is project or solution paths, 1 is pasted code, 2 is folders, and 3 is
    /// ASP.NET pages. Any other index clears nothing.
    /// </summary>
    private void ClearTabTextFields()
    {
        if (tabControl.SelectedIndex == 0)
        {
            txtExistingVBFile.Text = "";
            txtNewCSharpFile.Text = "";
        }
        else
        {
            if (tabControl.SelectedIndex == 1)
            {
                rtbVBSource.Clear();
                rtbCSharpConverted.Clear();
                UpdateVBSourceColumnStatistics();
            }
            else
            {
                if (tabControl.SelectedIndex == 2)
                {
                    txtSourceFolder.Text = "";
                    txtTargetFolder.Text = "";
                }
                else
                {
                    if (tabControl.SelectedIndex == 3)
                    {
                        rtbVBSourceASP.Clear();
                        rtbCSharpConvertedASP.Clear();
                        UpdateASPVBSourceColumnStatistics();
                    }
                }
            }
        }
    }

    private void mnuFileClear_Click(object sender, System.EventArgs e)
    {
        ClearTabTextFields();
    }

    private void mnuEditCopy_Click(object sender, System.EventArgs e)
    {
        if (tabControl.SelectedIndex == 1)
        {
            rtbVBSource.SelectAll();
            rtbVBSource.Copy();
        }
        else
        {
            if (tabControl.SelectedIndex == 3)
            {
                rtbVBSourceASP.SelectAll();
                rtbVBSourceASP.Copy();
            }
        }
    }

    private void mnuConvertVB_Click(object sender, System.EventArgs e)
    {
        // The solution check ignores case. Every path not ending in .sln, whatever its extension,
        // is handed to the project converter.
        if (txtExistingVBFile.Text.Trim().ToUpper().EndsWith(".SLN"))
        {
            ConvertSolution(txtExistingVBFile.Text.Trim(), txtNewCSharpFile.Text.Trim(), false);
        }
        else
        {
            ConvertVBProject(txtExistingVBFile.Text.Trim(), txtNewCSharpFile.Text.Trim(), false, false);
        }
    }

    private void btnConvert_Click(object sender, System.EventArgs e)
    {
        // The button caption doubles as the run state and must match exactly, including the
        // ampersand mnemonic. Any other caption makes a click do nothing.
        if (btnConvert.Text == "Con&vert")
        {
            if (txtExistingVBFile.Text.Trim().ToUpper().EndsWith(".SLN"))
            {
                ConvertSolution(txtExistingVBFile.Text.Trim(), txtNewCSharpFile.Text.Trim(), false);
            }
            else
            {
                ConvertVBProject(txtExistingVBFile.Text.Trim(), txtNewCSharpFile.Text.Trim(), false, false);
            }
        }
        else
        {
            if (btnConvert.Text == "Cancel")
            {
                // This only raises the shared flag. The running conversion is what has to see it
                // and stop.
                InstantVBClasses.ConversionCancelled = true;
            }
        }
    }

    private void mnuFileExit_Click(object sender, System.EventArgs e)
    {
        ConvertSelectedVBTextToCSharp();
    }

    private void mnuSampleCopy_Click(object sender, System.EventArgs e)
    {
        ConvertSelectedVBTextToCSharpASP();
    }

    private void mnuEditCut_Click(object sender, System.EventArgs e)
    {
        if (tabControl.SelectedIndex == 1)
        {
            rtbCSharpConverted.Cut();
        }
        else
        {
            if (tabControl.SelectedIndex == 3)
            {
                rtbCSharpConvertedASP.Cut();
            }
        }
    }

    private void mnuEditCopyConverted_Click(object sender, System.EventArgs e)
    {
        // A selection in the converted box wins. Otherwise the source box selection is copied, and
        // with neither selected nothing reaches the clipboard.
        if (tabControl.SelectedIndex == 1)
        {
            if (rtbCSharpConverted.SelectionLength > 0)
            {
                rtbCSharpConverted.Copy();
            }
            else
            {
                if (rtbVBSource.SelectionLength > 0)
                {
                    rtbVBSource.Copy();
                }
            }
        }
        else
        {
            if (tabControl.SelectedIndex == 3)
            {
                if (rtbCSharpConvertedASP.SelectionLength > 0)
                {
                    rtbCSharpConvertedASP.Copy();
                }
                else
                {
                    if (rtbVBSourceASP.SelectionLength > 0)
                    {
                        rtbVBSourceASP.Copy();
                    }
                }
            }
        }
    }

    private void mnuConvertCSharp_Click(object sender, System.EventArgs e)
    {
        if (tabControl.SelectedIndex == 1)
        {
            ConvertSelectedCSharpTextToVB();
        }
        else
        {
            if (tabControl.SelectedIndex == 3)
            {
                ConvertSelectedCSharpTextToVBASP();
            }
        }
    }

    private void mnuHelpAbout_Click(object sender, System.EventArgs e)
    {
        new frmAbout(this, true, PACKAGE);
    }

    private void goInheritance_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.Inheritance);
    }

    private void goNestedClasses_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.NestedClasses);
    }

    private void goStructures_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.Structures);
    }

    private void goConditionalOperator_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.ConditionalOperator);
    }

    private void goSwitch_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.Switch);
    }

    private void goForLoops_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.ForLoops);
    }

    private void goWhileLoops_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.WhileLoops);
    }

    private void goMethodHeaders_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.MethodHeaders);
    }

    private void goAPIFunctions_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.APIFunctions);
    }

    private void goAttributes_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.Attributes);
    }

    private void goEnums_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.Enums);
    }

    private void goEventsAndDelegates_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.EventsAndDelegates);
    }

    private void goProperties_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.Properties);
    }

    private void goCasting_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.Casting);
    }

    private void goInterfaces_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.Interfaces);
    }

    private void goStringLiterals_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.StringLiterals);
    }

    private void goTryCatchFinally_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.TryCatchFinally);
    }

    private void goConditionalCompilation_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.ConditionalCompilation);
    }

    private void goDebugConditional_Click(object sender, System.EventArgs e)
    {
        // This shares the ConditionalCompilation sample with goConditionalCompilation_Click.
        InsertSampleCode(true, Samples.Sample.ConditionalCompilation);
    }

    private void goComments_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.Comments);
    }

    private void goCompoundLines_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.CompoundLines);
    }

    private void goFracturedLines_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.FracturedLines);
    }

    private void goHiddenLogical_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.HiddenLogical);
    }

    private void goBlocks_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.Blocks);
    }

    private void goHiddenArrays_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.HiddenArrays);
    }

    private void goHiddenCasting_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.HiddenCasting);
    }

    private void goHiddenOO_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.HiddenOO);
    }

    private void goOperatorOverloading_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.OperatorOverloading);
    }

    private void goGenericClasses_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.GenericClasses);
    }

    private void goVariableDeclarations_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.VariableDeclarations);
    }

    private void goArrays_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.Arrays);
    }

    private void goReferenceTypeComparisons_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.ReferenceTypeComparisons);
    }

    private void goHiddenGeneric_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.HiddenGeneric);
    }

    private void goHiddenEventsAndDelegates_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.HiddenEventsAndDelegates);
    }

    private void goGenericMethods_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.GenericMethods);
    }

    private void goHiddenMisc_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.HiddenMisc);
    }

    private void goLogicalExpressions_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.LogicalExpressions);
    }

    private void goHiddenSwitch_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.HiddenSwitch);
    }

    private void goHiddenLoops_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.HiddenLoops);
    }

    private void goHiddenEnums_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.HiddenEnums);
    }

    private void goHiddenInterfaces_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.HiddenInterfaces);
    }

    private void goHiddenConditionalToIfElse_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.HiddenConditionalToIfElse);
    }

    private void goHiddenConditionalToIIf_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.HiddenConditionalToIIf);
    }

    private void goHiddenUnsafeCode_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.HiddenUnsafeCode);
    }

    private void goHiddenUnsignedTypes_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.HiddenUnsignedTypes);
    }

    private void goHiddenOverloads_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.HiddenOverloads);
    }

    private void goNullableTypes_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.NullableTypes);
    }

    private void goHiddenDefaultAccessModifiersOnTypes_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.HiddenDefaultAccessModifiersOnTypes);
    }

    private void goHiddenStringLiterals_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.HiddenStringLiterals);
    }

    private void goHiddenConditionalCompilation_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.HiddenConditionalCompilation);
    }

    private void goHiddenAssignmentsWithinExpressions_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.HiddenAssignmentsWithinExpressions);
    }

    private void goHiddenCSharpThreeTest_Click(object sender, System.EventArgs e)
    {
        InsertSampleCode(true, Samples.Sample.HiddenCSharpThreeTest);
    }

    private void lnkSchemaMapping_LinkClicked(object sender, System.Windows.Forms.LinkLabelLinkClickedEventArgs e)
    {
        lnkSchemaMapping.LinkVisited = true;
        string sDocPath = lnkSchemaMapping.Tag.ToString();
        // An empty Tag does nothing. Otherwise the document opens in its associated program, or a
        // warning is shown if it is missing.
        if (sDocPath.Length > 0)
        {
            if (File.Exists(sDocPath))
            {
                Process.Start(sDocPath);
            }
            else
            {
                MessageBox.Show(this, "The file " + sDocPath + " could not be found.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }
    }

    private void lstSmartFileListVB_DoubleClick(object sender, System.EventArgs e)
    {
        if (lstSmartFileListVB.SelectedItems.Count > 0)
        {
            // Re-adding the chosen entry before reloading the recent list and the quick links
            // keeps the list in step with the registry.
            Registry.AddRecentlyConvertedProjectToList(lstSmartFileListVB.SelectedItems[0].Text);
            Registry.LoadRecentlyConvertedListFromRegistry(lstSmartFileListVB);
            Registry.LoadQuickLinksFromRegistry(lstSmartFileListVB);
        }
    }

    private void goListItemOpenFile_Click(object sender, System.EventArgs e)
    {
        if (lstSmartFileListVB.SelectedItems.Count > 0)
        {
            string sFilePath = lstSmartFileListVB.SelectedItems[0].Text;
            if (File.Exists(sFilePath))
            {
                Process.Start(sFilePath);
            }
            else
            {
                MessageBox.Show(this, "The file " + sFilePath + " could not be found.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }
    }

    /// <summary>
    /// Collects the code and ASP.NET files in the selected file's folder, one extension pattern
    /// after another, and passes them to frmOptionsCompiler. A missing file only shows a warning.
    /// </summary>
    private void OpenVBFileInApp( string sFilePath )
    {
        if (File.Exists(sFilePath))
        {
            WaitCursor.Add();

            FileInfo oFileInfo = new FileInfo(sFilePath);
            string sFolderPath = oFileInfo.DirectoryName;
            List<string> filePaths = new List<string>();
            FileHelper.AddFilesToList(sFolderPath, "*.vb", filePaths);
            FileHelper.AddFilesToList(sFolderPath, "*.aspx", filePaths);
            FileHelper.AddFilesToList(sFolderPath, "*.asax", filePaths);
            FileHelper.AddFilesToList(sFolderPath, "*.ashx", filePaths);
            FileHelper.AddFilesToList(sFolderPath, "*.asmx", filePaths);
            FileHelper.AddFilesToList(sFolderPath, "*.ascx", filePaths);

            new frmOptionsCompiler( this, filePaths );

            WaitCursor.Remove();
        }
        else
        {
            MessageBox.Show(this, "The file " + sFilePath + " could not be found.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }
    }

    private void cbList_Click(object sender, System.EventArgs e)
    {
        if (lstSmartFileListVB.SelectedItems.Count > 0)
        {
            string sFilePath = lstSmartFileListVB.SelectedItems[0].Text;
            OpenVBFileInApp(sFilePath);
        }
    }

    private void mnuFileOpenSource_Click(object sender, System.EventArgs e)
    {
        ConvertSelectedVBFileToCSharp();
    }

    private void ConvertSelectedVBFileToCSharp()
    {
        OpenFileDialog openFileDialog1;
        openFileDialog1 = new OpenFileDialog();

        // Only tabs 1 and 3 set the folder, filter and title. On any other tab the dialog uses its
        // defaults, and a chosen file is neither loaded nor converted.
        if (tabControl.SelectedIndex == 1)
        {
            openFileDialog1.InitialDirectory = Registry.RecentlyOpenedVBFolder;
            openFileDialog1.DefaultExt = ".cs";
            openFileDialog1.Filter = "C# Code Files (*.cs)|*.cs|All Files (*.*)|*.*";
            openFileDialog1.Title = "Select a C# Code File to Convert";
        }
        else
        {
            if (tabControl.SelectedIndex == 3)
            {
                openFileDialog1.InitialDirectory = Registry.RecentlyOpenedASPFolder;
                openFileDialog1.DefaultExt = ".aspx";
                openFileDialog1.Filter = "ASP Code Files (*.aspx)|*.aspx|All Files (*.*)|*.*";
                openFileDialog1.Title = "Select an ASP.NET File to Convert";
            }
        }

        openFileDialog1.RestoreDirectory = true;
        openFileDialog1.CheckFileExists = true;
        openFileDialog1.CheckPathExists = true;
        openFileDialog1.AddExtension = true;

        if (openFileDialog1.ShowDialog(this) == DialogResult.OK)
        {
            string sPath;
            sPath = openFileDialog1.FileName;

            // Checked again after the dialog because the file may be removed between selection and
            // reading. A missing file leaves the remembered folder unchanged.
            if (!File.Exists(sPath))
            {
                MessageBox.Show(this, "The file selected does not exist.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            FileInfo oFileInfo = new FileInfo(sPath);

            if (tabControl.SelectedIndex == 1)
            {
                Registry.RecentlyOpenedVBFolder = oFileInfo.DirectoryName;
            }
            else
            {
                if (tabControl.SelectedIndex == 3)
                {
                    Registry.RecentlyOpenedASPFolder = oFileInfo.DirectoryName;
                }
            }

            FileStream fs = new FileStream(sPath, FileMode.Open, FileAccess.Read);
            // The file is read as the system ANSI code page unless it starts with a byte order
            // mark. Closing the reader also closes the stream.
            StreamReader sr = new StreamReader (fs, Encoding.Default);

            if (tabControl.SelectedIndex == 1)
            {
                // The file text goes into the input box that the conversion below reads. For the
                // ASP tab, ConvertSelectedVBTextToCSharpASP reads rtbCSharpConvertedASP.
                rtbCSharpConverted.Text = sr.ReadToEnd();
            }
            else
            {
                if (tabControl.SelectedIndex == 3)
                {
                    rtbCSharpConvertedASP.Text = sr.ReadToEnd();
                }
            }
            sr.Close();

            if (tabControl.SelectedIndex == 1)
            {
                ConvertSelectedVBTextToCSharp();
            }
            else
            {
                if (tabControl.SelectedIndex == 3)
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

    private void ConvertSelectedVBTextToCSharpASP()
    {
        // Input that is empty or only whitespace is refused before any demo notice or menu change.
        if (rtbCSharpConvertedASP.Text.Trim().Length == 0)
        {
            MessageBox.Show(this, "Enter some ASP.NET script to convert.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
            rtbCSharpConvertedASP.Focus();
            return;
        }

        if (Globals.EditionID == Editions.Demo)
        {
            new frmDemoNotice(DemoNoticeText);
        }

        // Menus are disabled for the whole run, and the finally block re-enables them even if the
        // conversion throws.
        EnableDisableMenuItems(false);

        try
        {
            SaveUpTextFromRegistry();

            string sVB = rtbCSharpConvertedASP.Text;

            // Only script that passes IsMixedASPScriptVB is converted. Other text leaves the
            // output box unchanged and shows a message.
            if (AspConverter.IsMixedASPScriptVB(sVB))
            {
                WaitCursor.Add();
                // Settings are initialized for every conversion, so options changed since the last
                // run take effect.
                ConversionSettings.Initialize();
                AspConverter.ConvertVBScript(ref sVB);
                // When FinishConversion reports failure, the output box is emptied rather than
                // left holding a partial result.
                if (AspConverter.FinishConversion(ref sVB))
                {
                    rtbVBSourceASP.Text = sVB;
                }
                else
                {
                    rtbVBSourceASP.Text = "";
                }
                WaitCursor.Remove();
            }
            else
            {
                MessageBox.Show(this, "This ASP.NET script is not currently coded in C#.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
            }

            // Statistics are refreshed whether or not anything was converted.
            UpdateASPVBSourceColumnStatistics();
        }
        finally
        {
            EnableDisableMenuItems(true);
        }
    }

    private void ShowOptions()
    {
        // ApplyOptions runs after the options form returns, so settings changed there take effect
        // at once.
        new frmOptions(this);
        ApplyOptions();
    }

    private void mnuToolsOptions_Click(object sender, EventArgs e)
    {
        ShowOptions();
    }

    private void mnuEExistingFileText_Click(object sender, EventArgs e)
    {
        txtExistingVBFile.SelectAll();
    }

    private void mnuENewFileText_Click(object sender, EventArgs e)
    {
        txtNewCSharpFile.SelectAll();
    }

    private void mnuRefreshRecentList_Click(object sender, EventArgs e)
    {
        WaitCursor.Add();
        // Each listed entry is re-added before the list is reloaded once. The list is not changed
        // inside the loop, so its count stays fixed while iterating.
        for (int i = 0; i < lstSmartFileListVB.Items.Count; i++)
        {
            Registry.AddRecentlyConvertedProjectToList(lstSmartFileListVB.Items[i].Text);
        }
        Registry.LoadRecentlyConvertedListFromRegistry(lstSmartFileListVB);
        WaitCursor.Remove();
    }

    private void mnuASPConvert_Click(object sender, EventArgs e)
    {
        ConvertSelectedVBTextToCSharpASP();
    }

    private void toolBarCSharpClear_Click(object sender, EventArgs e)
    {
        rtbCSharpConvertedASP.Clear();
        rtbCSharpConvertedASP.Focus();
    }

    private void mnuFOpenASP_Click(object sender, EventArgs e)
    {
        ConvertSelectedVBFileToCSharp();
    }

    private void mnuEDeleteVBASP_Click(object sender, EventArgs e)
    {
        rtbCSharpConvertedASP.Cut();
    }

    private void mnuECopyVBASP_Click(object sender, EventArgs e)
    {
        rtbCSharpConvertedASP.Copy();
    }

    private void mnuEConvertASP_Click(object sender, EventArgs e)
    {
        ConvertSelectedCSharpTextToVBASP();
    }

    private void mnuECopyCSharpASP_Click(object sender, EventArgs e)
    {
        rtbVBSourceASP.SelectAll();
        rtbVBSourceASP.Copy();
    }

    private void mnuEClearCSharp_Click(object sender, EventArgs e)
    {
        rtbVBSourceASP.Clear();
        UpdateASPVBSourceColumnStatistics();
    }

    private void mnuECopyASP_Click(object sender, EventArgs e)
    {
        rtbVBSourceASP.Copy();
    }

    private void rbWebApp_CheckedChanged(object sender, EventArgs e)
    {
    }

    private void rbVBFolderToCSharpFolder_CheckedChanged(object sender, EventArgs e)
    {
        ConvertVBFolderToCSharpFolder(false);
    }

    private void btnConvertVBFolder_Click(object sender, EventArgs e)
    {
        ConvertVBFolderToCSharpFolder(false);
    }

    /// <summary>
    /// Converts every file under the source folder into the target folder. Both must be filled in,
    /// the source must exist, and the two must differ. The target is created if missing.
    /// bExitWhenDone is true only for command-line runs.
    /// </summary>
    private void ConvertVBFolderToCSharpFolder(bool bExitWhenDone)
    {
        SaveUpTextFromRegistry();

        string sourceFolderPath = txtSourceFolder.Text.Trim();
        if (sourceFolderPath.Length == 0)
        {
            MessageBox.Show(this, "Select a source folder.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
            btnSourceFolder.Focus();
            return;
        }

        if (!Directory.Exists(sourceFolderPath))
        {
            MessageBox.Show(this, "The source folder specified does not exist.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
            btnSourceFolder.Focus();
            return;
        }

        string targetFolderPath = txtTargetFolder.Text.Trim();
        if (targetFolderPath.Length == 0)
        {
            MessageBox.Show(this, "Select a target folder.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
            btnTargetFolder.Focus();
            return;
        }

        if (sourceFolderPath == targetFolderPath)
        {
            MessageBox.Show(this, "The target folder cannot be the same as the source folder.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
            return;
        }

        if (StringHelper.InCount(targetFolderPath, sourceFolderPath + "\\", 0, true, false) == 0)
        {
            MessageBox.Show(this, "The target folder cannot be within the source folder.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
            return;
        }

        // Any exception from CreateDirectory is swallowed. Whether the folder exists afterwards is
        // the only signal of success, so a failure from any cause produces the same message.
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
                btnTargetFolder.Focus();
                return;
            }
        }

        EnableDisableWithinConvert(false);

        try
        {
            WaitCursor.Add();

            // The chosen folders are saved before the size checks, so they are remembered even
            // when the run is refused.
            Registry.SourceFolder = sourceFolderPath;
            Registry.TargetFolder = targetFolderPath;

            lnkOpenTargetFolder.Enabled = false;
            lnkOpenSourceFolder.Enabled = false;

            m_sSaveTargetFilePath = targetFolderPath;

            if (Globals.EditionID == Editions.Demo)
            {
                new frmDemoNotice(DemoNoticeText);
            }

            int depth = 0;

            ConversionSettings.Initialize();
            // The cancel flag and statistics are reset per run. Without this, a Cancel pressed
            // during an earlier conversion or its counts would carry into this one.
            InstantVBClasses.ResetConversionCancelled();
            ConversionStatistics.Reset();

            int nASPLines = 0;
            int nCodeLines = 0;

            // Lines are counted before anything is written, so a run refused for size leaves the
            // target untouched apart from a folder created above. The counts come back through the
            // two ref locals, which both start at zero.
            FileHelper.CountLinesInFolderStructure(sourceFolderPath, targetFolderPath, sourceFolderPath, targetFolderPath, ref nASPLines, ref nCodeLines);

            if (Globals.EditionID == Editions.Demo)
            {
                // Demo runs go ahead only while DemoLineLimit is exactly 1000. Any other value
                // ends the program through UnlicensedFinalExit, before any file is copied or
                // converted.
                if (ConversionSettings.DemoLineLimit != 1000)
                {
                    Licensing.UnlicensedFinalExit(Licensing.UnlicensedMessage);
                    // The finally block only restores the convert controls. So every early return
                    // inside the try must drop the wait cursor it added, or the cursor stays busy.
                    WaitCursor.Remove();
                    return;
                }

                // ASP.NET lines and code lines are each checked against the limit on their own,
                // not summed. With a limit of 1000, a folder with 900 page lines and 900 code
                // lines converts, but one with 1001 code lines is refused.
                if (nASPLines > ConversionSettings.DemoLineLimit || nCodeLines > ConversionSettings.DemoLineLimit)
                {
                    new frmDemoNotice("The Demo Edition of Instant VB doesn't allow conversion of more than " + ConversionSettings.DemoLineLimit.ToString() + " lines in ASP.NET pages and " + ConversionSettings.DemoLineLimit.ToString() + " lines in C# code files.");
                    WaitCursor.Remove();
                    return;
                }
            }
            else if (Globals.IsEvaluation && ConversionSettings.EvaluationLineLimit < 10000)
            {
                if (nASPLines > ConversionSettings.EvaluationLineLimit || nCodeLines > ConversionSettings.EvaluationLineLimit)
                {
                    new frmDemoNotice("The Evaluation Edition of Instant VB doesn't allow conversion of more than " + ConversionSettings.EvaluationLineLimit.ToString() + " lines in ASP.NET pages and " + ConversionSettings.EvaluationLineLimit.ToString() + " lines in C# code files.");
                    WaitCursor.Remove();
                    return;
                }
            }

            pgbSubtaskProgress.Visible = true;
            lblOverallProgress.Visible = true;
            lblOverallProgress.Refresh();
            lblSubtaskProgress.Visible = true;

            // The folder tree is copied before any file is converted, and project files are
            // handled only after all folders are done. Headers are inserted last, so they land on
            // converted output. The same depth counter is passed by ref to both the copy and the
            // convert pass.
            FileHelper.CopyFolderStructure(sourceFolderPath, targetFolderPath, sourceFolderPath, targetFolderPath, ref depth, pgbSubtaskProgress, lblSubtaskProgress, bExitWhenDone);

            bool bCancelled = false;

            FileHelper.ConvertFolder(
                sourceFolderPath,
                targetFolderPath,
                sourceFolderPath,
                targetFolderPath,
                ref depth,
                pgbSubtaskProgress,
                lblSubtaskProgress,
                ref bCancelled,
                new List<string>(),
                new List<string>());

            FileHelper.ConvertProjectFiles(sourceFolderPath, targetFolderPath, sourceFolderPath, targetFolderPath, pgbSubtaskProgress, lblSubtaskProgress);

            // Headers are added only when the options hold header text. An empty header leaves the
            // files as the converter wrote them.
            if (Options.FileHeaderText.Length > 0)
            {
                FileHelper.InsertFileHeaders(targetFolderPath);
            }

            pgbSubtaskProgress.Visible = false;
            lblOverallProgress.Visible = false;
            lblSubtaskProgress.Visible = false;
            lblSubtaskProgress.Text = "";

            WaitCursor.Remove();

            Registry.AddRecentlyConvertedFolderToList(targetFolderPath, ConversionStatistics.FileCount, ConversionStatistics.LineCount, ConversionStatistics.WarningCount);

            // An unattended run started from the command line exits as soon as the recent-folder
            // list is updated. It skips the completion message, and the finally block skips
            // re-enabling the controls of a form that is closing.
            if ( bExitWhenDone )
            {
                Application.Exit();
                return;
            }

            MessageBox.Show(this, "The conversion to VB.NET is complete.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
            lnkOpenTargetFolder.Enabled = true;
            lnkOpenSourceFolder.Enabled = true;

            WaitCursor.Add();
            Registry.LoadRecentlyConvertedFoldersFromRegistry(lstSmartFolderList);
            Registry.LoadQuickLinksFromRegistry(lstSmartFolderList);
            WaitCursor.Remove();
        }
        finally
        {
            // Controls stay disabled when exiting, because Application.Exit has already been
            // requested above.
            if ( !bExitWhenDone )
            {
                EnableDisableWithinConvert(true);
            }
        }
    }

    private void btnSourceFolder_Click(object sender, System.EventArgs e)
    {
        FolderBrowserDialog folderBrowserDialog1;
        folderBrowserDialog1 = new FolderBrowserDialog();

        string sSourceFolder = txtSourceFolder.Text.Trim();
        // The starting folder comes from the text box if it names an existing folder, then the
        // last folder in the options, then the registry. Otherwise no folder is preselected.
        if (sSourceFolder.Length > 0 && Directory.Exists(sSourceFolder))
        {
            folderBrowserDialog1.SelectedPath = sSourceFolder;
        }
        else if (Options.LastSourceFolder.Length > 0)
        {
            folderBrowserDialog1.SelectedPath = Options.LastSourceFolder;
        }
        else if (Registry.SourceFolder.Length > 0)
        {
            folderBrowserDialog1.SelectedPath = Registry.SourceFolder;
        }
        else
        {
            folderBrowserDialog1.SelectedPath = "";
        }

        // The source must already exist, so no new folder button is offered. The target dialog
        // allows one, since a missing target is created anyway.
        folderBrowserDialog1.ShowNewFolderButton = false;
        folderBrowserDialog1.Description = "Select the source folder";
        if (folderBrowserDialog1.ShowDialog(this) == DialogResult.OK)
        {
            txtSourceFolder.Text = folderBrowserDialog1.SelectedPath;
        }
    }

    private void btnTargetFolder_Click(object sender, System.EventArgs e)
    {
        FolderBrowserDialog folderBrowserDialog1;
        folderBrowserDialog1 = new FolderBrowserDialog();

        string sTargetFolder = txtTargetFolder.Text.Trim();
        if (sTargetFolder.Length > 0 && Directory.Exists(sTargetFolder))
        {
            folderBrowserDialog1.SelectedPath = sTargetFolder;
        }
        else if (Options.LastTargetFolder.Length > 0)
        {
            folderBrowserDialog1.SelectedPath = Options.LastTargetFolder;
        }
        else if (Registry.TargetFolder.Length > 0)
        {
            folderBrowserDialog1.SelectedPath = Registry.TargetFolder;
        }
        else
        {
            folderBrowserDialog1.SelectedPath = "";
        }

        folderBrowserDialog1.ShowNewFolderButton = true;
        folderBrowserDialog1.Description = "Select the target folder";
        if (folderBrowserDialog1.ShowDialog(this) == DialogResult.OK)
        {
            txtTargetFolder.Text = folderBrowserDialog1.SelectedPath;
        }
    }

    private void Main_Closing(System.Object sender, System.ComponentModel.CancelEventArgs e)
    {
        // Runs started with arguments never save window layout, so scripted conversions leave the
        // interactive user's layout as it was.
        if ( s_commandLine.Length > 0 )
        {
            return;
        }

        string sWindowState = WindowState.ToString();
        RegistryAccess.WriteValueToRegistry("Instant VB", REGISTRY_KEY_PATH, REGISTRY_KEY_MAIN_WINDOW_STATE, sWindowState);
        // Position, size and pane width are stored only in the Normal state, so the bounds of a
        // maximized or minimized window never replace the restorable ones.
        if (sWindowState == "Normal")
        {
            RegistryAccess.WriteValueToRegistry("Instant VB", REGISTRY_KEY_PATH, REGISTRY_KEY_MAIN_WINDOW_LEFT, Left.ToString());
            RegistryAccess.WriteValueToRegistry("Instant VB", REGISTRY_KEY_PATH, REGISTRY_KEY_MAIN_WINDOW_TOP, Top.ToString());
            RegistryAccess.WriteValueToRegistry("Instant VB", REGISTRY_KEY_PATH, REGISTRY_KEY_MAIN_WINDOW_WIDTH, Width.ToString());
            RegistryAccess.WriteValueToRegistry("Instant VB", REGISTRY_KEY_PATH, REGISTRY_KEY_MAIN_WINDOW_HEIGHT, Height.ToString());
            RegistryAccess.WriteValueToRegistry("Instant VB", REGISTRY_KEY_PATH, REGISTRY_KEY_CSHARP_PANE_WIDTH, rtbCSharpConverted.Width.ToString());
        }
    }

    private void Main_Load(System.Object sender, System.EventArgs e)
    {
        Registry.LoadQuickLinksFromRegistry(lstSmartFileListVB);
        Registry.LoadQuickLinksFromRegistry(lstSmartFolderList);

        UpdateVBSourceColumnStatistics();
        UpdateASPVBSourceColumnStatistics();

        // Set once the lists and statistics are loaded and before any command-line conversion
        // starts.
        Globals.MainForm = this;

        string sWindowState = RegistryAccess.GetValueFromRegistry("Instant VB", REGISTRY_KEY_PATH, REGISTRY_KEY_MAIN_WINDOW_STATE, "Normal");
        // Only Maximized is reapplied. Any other saved state, including Minimized, restores the
        // stored bounds, so the window never opens minimized. Missing values default to the
        // current bounds.
        if (sWindowState == "Maximized")
        {
            WindowState = FormWindowState.Maximized;
        }
        else
        {
            int iLeft = StringHelper.LongFromString(RegistryAccess.GetValueFromRegistry("Instant VB", REGISTRY_KEY_PATH, REGISTRY_KEY_MAIN_WINDOW_LEFT, Left.ToString()));
            Left = iLeft;
            int iTop = StringHelper.LongFromString(RegistryAccess.GetValueFromRegistry("Instant VB", REGISTRY_KEY_PATH, REGISTRY_KEY_MAIN_WINDOW_TOP, Top.ToString()));
            Top = iTop;
            int iWidth = StringHelper.LongFromString(RegistryAccess.GetValueFromRegistry("Instant VB", REGISTRY_KEY_PATH, REGISTRY_KEY_MAIN_WINDOW_WIDTH, Width.ToString()));
            Width = iWidth;
            int iHeight = StringHelper.LongFromString(RegistryAccess.GetValueFromRegistry("Instant VB", REGISTRY_KEY_PATH, REGISTRY_KEY_MAIN_WINDOW_HEIGHT, Height.ToString()));
            Height = iHeight;
            int iCSharpPaneWidth = StringHelper.LongFromString(RegistryAccess.GetValueFromRegistry("Instant VB", REGISTRY_KEY_PATH, REGISTRY_KEY_CSHARP_PANE_WIDTH, rtbCSharpConverted.Width.ToString()));
            // A stored pane width is applied only if it is narrower than the restored window, so
            // the converted pane cannot exceed the form.
            if (iCSharpPaneWidth < Width) 
                rtbCSharpConverted.Width = iCSharpPaneWidth;
        }

        // Two arguments mean an unattended conversion. A first argument ending in .csproj converts
        // a project, one ending in .sln converts a solution, and anything else is taken as a
        // source and target folder pair. The true passed in each call marks the command-line run.
        if (s_commandLine.Length == 2)
        {
            if (StringHelper.EndsWith(s_commandLine[0].Trim(), ".csproj"))
            {
                string sExistingVBProjFilePath = s_commandLine[0].Trim();
                string sVBProjFilePath = s_commandLine[1].Trim();
                txtExistingVBFile.Text = sExistingVBProjFilePath;
                txtNewCSharpFile.Text = sVBProjFilePath;
                ConvertVBProject(sExistingVBProjFilePath, sVBProjFilePath, false, true);
            }
            else
            {
                if (StringHelper.EndsWith(s_commandLine[0].Trim(), ".sln"))
                {
                    string sExistingVBSolutionFilePath = s_commandLine[0].Trim();
                    string sVBSolutionFilePath = s_commandLine[1].Trim();
                    txtExistingVBFile.Text = sExistingVBSolutionFilePath;
                    txtNewCSharpFile.Text = sVBSolutionFilePath;
                    ConvertSolution(sExistingVBSolutionFilePath, sVBSolutionFilePath, true);
                }
                else
                {
                    string sVBFolderPath = s_commandLine[0].Trim();
                    string sCSharpFolderPath = s_commandLine[1].Trim();
                    txtSourceFolder.Text = sVBFolderPath;
                    txtTargetFolder.Text = sCSharpFolderPath;
                    ConvertVBFolderToCSharpFolder(true);
                }
            }
        }
        else
        {
            // A single argument is taken as a project group name and opened only if that group
            // exists. Any other argument count just shows the form.
            if (s_commandLine.Length == 1)
            {
                string sProjectName = s_commandLine[0].Trim();

                if ( ProjectGroups.GroupExists ( sProjectName ) )
                {
                    OpenFromProjectGroup( sProjectName, true );
                }
                else
                {
                    MessageBox.Show(this, "The project group specified does not exist.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }
    }

    private void mnuEditSelectAllMainSelectionTextBoxVB_Click(object sender, EventArgs e)
    {
        rtbCSharpConverted.SelectionLength = 0;
        pbgMainTextBox = rtbVBSource;
    }

    private void mnuEditCutVB_Click(object sender, EventArgs e)
    {
        rtbCSharpConverted.Cut();
    }

    private void mnuEditCopyVB_Click(object sender, EventArgs e)
    {
        rtbCSharpConverted.Copy();
    }

    private void toolBarCSharpConvert_Click(object sender, EventArgs e)
    {
        ConvertSelectedCSharpTextToVB();
    }

    private void mnuConvertToVB_Click(object sender, EventArgs e)
    {
        rtbVBSource.Copy();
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
