using System;
using System.IO;
using System.Text;
using Microsoft.Win32;
using System.Windows.Forms;
using System.ComponentModel;
using System.Diagnostics;
using CSharpCodeProvider=Microsoft.CSharp.CSharpCodeProvider;
using System.Collections.Generic;


partial class frmMain : Form {
	private static long z_b10=633565548761810000L;
	private static string z_b12="This is the Demo Edition of Instant VB.  We hope you enjoy our fully supported Demo Edition and find it useful.";
	// Purchase date (ticks) of the registered copy; 0 while none is registered.
	private static long z_b11=0;
	// Original and converted files of the last project conversion, for the compare dialog.
	private List<string> lastOriginalFiles=new List<string>();
	private List<string> lastConvertedFiles=new List<string>();
	// Target folder of the last folder conversion.
	private string lastTargetFolder="";
	// Last find term and options, and the box searched.
	private string findTerm="";
	private bool findMatchCase;
	private bool findWholeWord;
	private RichTextBox searchBox;
	// First double-click on the toolbar seen (diagnostics mode).
	private bool toolbarDoubleClickSeen;
	
	private enum ConversionKind {
		Project,
		Snippet,
		Folder,
		ASPSnippet,
	}
	
	///<summary>
	///Converts all the Visual Basic .NET files in a given directory.
	///</summary>
	private void ShowFolderNotesWarningsAndTasks(string folder) {
		// A missing folder only shows a message, and neither BusyCursor call is made.
		if (Directory.Exists(folder)) {
			BusyCursor.Add();

			List<string> files = new List<string>();
			// All patterns append into one shared list in this order before a single frmNotesAndWarnings run
			// handles them all.
			WebDirectoryConverter.CollectFiles(folder, "*.vb", files);
			WebDirectoryConverter.CollectFiles(folder, "*.aspx", files);
			WebDirectoryConverter.CollectFiles(folder, "*.asax", files);
			WebDirectoryConverter.CollectFiles(folder, "*.ashx", files);
			WebDirectoryConverter.CollectFiles(folder, "*.asmx", files);
			WebDirectoryConverter.CollectFiles(folder, "*.ascx", files);
			
			new frmNotesAndWarnings(this, files);

			BusyCursor.Remove();
		} else {
			MessageBox.Show(this, "The folder " + folder + " could not be found.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
		}
	}
	
	///<summary>
	///Converts all the files in the selected folder item.
	///</summary>
	private void mnuFolderNotesWarningsAndTasks_Click(object sender, EventArgs e) {
		if (lsvFolders.SelectedItems.Count > 0) {
			string folder = lsvFolders.SelectedItems[0].Text;
			ShowFolderNotesWarningsAndTasks(folder);
		}
	}
	
	///<summary>
	///Removes the selected folder item.
	///</summary>
	private void mnuFolderDeleteFromList_Click(object sender, EventArgs e) {
		if (lsvFolders.SelectedItems.Count > 0) {
			// Removes the entry, then calls LoadRecentlyConvertedFoldersFromRegistry and LoadQuickLinksFromRegistry on lsvFolders.
			RecentHistory.RemoveFromHistory(lsvFolders.SelectedItems[0].Text);
			RecentHistory.LoadRecentlyConvertedFoldersFromRegistry(lsvFolders);
			RecentHistory.LoadQuickLinksFromRegistry(lsvFolders);
		}
	}
	
	///<summary>
	///Removes all the folder items.
	///</summary>
	private void mnuFolderClearEntireList_Click(object sender, EventArgs e) {
		BusyCursor.Add();
		
		// Every entry is removed first and LoadRecentlyConvertedFoldersFromRegistry refreshes the list once afterwards. Calling it
		// inside the loop would change lsvFolders.Items while indexing through it.
		for (int index=0; index<lsvFolders.Items.Count; index++) {
			RecentHistory.RemoveFromHistory(lsvFolders.Items[index].Text);
		}
		
		RecentHistory.LoadRecentlyConvertedFoldersFromRegistry(lsvFolders);
		
		BusyCursor.Remove();
	}

	///<summary>
	///Adds ignore warning comment marks.
	///</summary>
	private void ShowConvertedCode(string text) {
		TextHelper.HighlightSyntax(txtVBTarget, text, Conversion.VBKeywords, Conversion.PreprocessorDirectives, "'", false);
		
		EnableButtons();
	}
	
	private void z_b405(object sender, EventArgs e) {

	}

	///<summary>
	///gets .NET Framework Type Information.
	///</summary>
	private void WaitForTypeInformation() {
		if (!Conversion.IsConverting) {
			// The wait dialog is shown only when the type information is not yet extracted. IsTypeInformationExtracted
			// is the delegate it is given.
			frmWait waitForm=new frmWait("Extracting .NET Framework Type Information...", "Please wait for the extraction of .NET framework type information", new frmWait.WaitCompletedDelegate(IsTypeInformationExtracted));
			
			waitForm.ShowDialog(this);
		}
	}

	///<summary>
	///Checks if .NET Framework Type Information has been extracted.
	///</summary>
	internal bool IsTypeInformationExtracted() {
		return Conversion.IsConverting;
	}

	///<summary>
	///Saves the converted code.
	///</summary>
	private void mnuTargetSave_Click(object sender, EventArgs e) {
		SaveConvertedCode();
	}

	///<summary>
	///Saves the converted code.
	///</summary>
	private void mnuMainMenuSave_Click(object sender, EventArgs e) {
		SaveConvertedCode();
	}

	///<summary>
	///Saves the converted code.
	///</summary>
	private void SaveConvertedCode() {
		// Whitespace-only results count as nothing to save.
		if (txtVBTarget.Text.Trim().Length == 0) {
			MessageBox.Show(this, "There are no conversion results to save at this time", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
		} else {
			SaveFileDialog dialog=new SaveFileDialog();
			
			dialog.DefaultExt=".vb";
			dialog.Title="Save Instant VB Results";
			
			dialog.Filter="VB Code Files (*.vb)|*.vb|All Files (*.*)|*.*";

			dialog.RestoreDirectory=true;
			
			dialog.AddExtension=true;
			dialog.OverwritePrompt=true;
			
			if (RecentHistory.SavedSnippetsFolder.Length > 0) {
				dialog.InitialDirectory=RecentHistory.SavedSnippetsFolder;
			}
			
			if (dialog.ShowDialog(this) == DialogResult.OK) {
				string fileName=dialog.FileName;
				
				// An existing file is never overwritten. The first backup is "name.bak", and later
				// ones take the lowest free numbered suffix. For example, with out.vb.bak and
				// out.vb.bak1 present, out.vb moves to out.vb.bak2.
				if (File.Exists(fileName)) {
					if (!File.Exists(fileName + ".bak")) {
						File.Move(fileName, fileName + ".bak");
					} else {
						int backupIndex=1;
						
						// The search starts at 1 because the plain ".bak" name counts as the first
						// backup.
						while (File.Exists(fileName + ".bak" + backupIndex.ToString())) {
							backupIndex++;
						}
						File.Move(fileName, fileName + ".bak" + backupIndex.ToString());
					}
				}

				// FileMode.Create truncates the file, but the old file has already been moved
				// aside by this point.
				FileStream f=new FileStream(fileName, FileMode.Create, FileAccess.Write);
				StreamWriter w=new StreamWriter(f, Encoding.Default);
				// The RichTextBox keeps line breaks as bare '\n' (Mono's keeps "\r\n", hence the "\r"
				// dropped first), so each one becomes
				// strings_CS.NewLine before writing. Encoding.Default is the system ANSI code page, not
				// UTF-8.
				w.Write(txtVBTarget.Text.Trim().Replace("\r", "").Replace('\n'.ToString(), strings_CS.NewLine));
				w.Close();
				
				FileInfo fileInfo=new FileInfo(fileName);
				// This folder becomes the InitialDirectory for the next save dialog.
				RecentHistory.SavedSnippetsFolder=fileInfo.DirectoryName;
			}
		}
	}
	
	///<summary>
	///Shows the folder for a project file.
	///</summary>
	private void ShowProjectFolder(string projectFile) {
		if (File.Exists(projectFile)) {
			FileInfo fileInfo=new FileInfo(projectFile);
			string folder=fileInfo.DirectoryName;
			
			if (Directory.Exists(folder)) {
				Process process=new Process();
				process.StartInfo=Environment.OSVersion.Platform == PlatformID.Unix ? new ProcessStartInfo("xdg-open", "\"" + folder.Replace('\\', '/') + "\"") : new ProcessStartInfo(folder);
				process.Start();
			} else {
				MessageBox.Show(this, "The path " + folder + " could not be found.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			}
		} else {
			MessageBox.Show(this, "The project file " + projectFile + " could not be found.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
		}
	}
	
	///<summary>
	///Shows the folder for a project file.
	///</summary>
	private void mnuViewProjectFolder_Click(object sender, EventArgs e) {
		if (lsvProjects.SelectedItems.Count > 0) {
			string projectFile=lsvProjects.SelectedItems[0].SubItems[0].Text;
			ShowProjectFolder(projectFile);
		}
	}
	
	///<summary>
	///Shows the selected folder item.
	///</summary>
	private void ShowFolder(string folder) {
		if (Directory.Exists(folder)) {
			Process process=new Process();
			process.StartInfo=Environment.OSVersion.Platform == PlatformID.Unix ? new ProcessStartInfo("xdg-open", "\"" + folder.Replace('\\', '/') + "\"") : new ProcessStartInfo(folder);
			process.Start();
		} else {
			MessageBox.Show(this, "The path " + folder + " could not be found.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
		}
	}
	
	///<summary>
	///Shows the selected folder item.
	///</summary>
	private void mnuViewFolder_Click(object sender, EventArgs e) {
		if (lsvFolders.SelectedItems.Count > 0) {
			string folder=lsvFolders.SelectedItems[0].SubItems[0].Text;
			ShowFolder(folder);
		}
	}
	
	private void txtVBProjectDirectory_Enter(object sender, EventArgs e) {
		if (txtVBProjectDirectory.Text.Trim().Length == 0) {
			// The output name is filled only while empty, and only for an existing .csproj or .sln
			// file. For example, C:\Src\App.sln gives "C:\Src - VB".
			if (strings_CS.EndsWith(txtCSharpProjectFile.Text.Trim(), ".csproj") || strings_CS.EndsWith(txtCSharpProjectFile.Text.Trim(), ".sln")) {
				string projectFile=txtCSharpProjectFile.Text.Trim();
				
				if (File.Exists(projectFile)) {
					FileInfo fileInfo=new FileInfo(projectFile);
					txtVBProjectDirectory.Text=fileInfo.DirectoryName + " - VB";
				}
			}
		}
	}

	private void txtTargetFolder_Enter(object sender, EventArgs e) {
		// Same rule for folders. An existing input C:\Src with an empty output gives "C:\Src -
		// VB".
		if (txtTargetFolder.Text.Trim().Length == 0 && txtSourceFolder.Text.Trim().Length > 0 && Directory.Exists(txtSourceFolder.Text.Trim())) {
			txtTargetFolder.Text=txtSourceFolder.Text.Trim() + " - VB";
		}
	}
	
	private void txtCSharpProjectFile_Enter(object sender, EventArgs e) {

	}

	private void txtSourceFolder_Enter(object sender, EventArgs e) {

	}

	private void z_b418(object sender, EventArgs e) {

	}
	
	private void z_b419(object sender, EventArgs e) {

	}

	private void z_b420(object sender, EventArgs e) {

	}

	private void mnuSourceSelectAll_Click(object sender, EventArgs e) {
		txtCSharpSource.Focus();
		txtCSharpSource.SelectAll();
		txtCSharpSource.Copy();
	}

	private void mnuASPSourceSelectAll_Click(object sender, EventArgs e) {
		txtASPSource.Focus();
		txtASPSource.SelectAll();
		txtASPSource.Copy();
	}

	private void mnuCompareToOriginal_Click(object sender, EventArgs e) {
		if (txtVBTarget.Text.Length > 0 && txtCSharpSource.Text.Length > 0) {
			// Moves the caret in txtCSharpSource to the same relative position as in txtVBTarget. For example,
			// caret 250 of 1000 gives 0.25, so with 2000 characters the target is 500. Both
			// lengths must be non-zero, which keeps the division valid.
			double ratio=(double)txtVBTarget.SelectionStart / txtVBTarget.Text.Length;

			txtCSharpSource.SelectionStart=(int)(Math.Floor(ratio * txtCSharpSource.Text.Length));

			txtCSharpSource.Focus();
			txtCSharpSource.ScrollToCaret();
		}
	}

	private void linkCompare_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e) {
		linkCompare.LinkVisited = true;
		
		new frmCompareCode(this, lastOriginalFiles, lastConvertedFiles, "C#", Conversion.VBKeywords, "//", "'", "VB", Conversion.PreprocessorDirectives, true, false);
	}

	private void linkViewConvertedProjectFolder_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e) {
		linkViewConvertedProjectFolder.LinkVisited=true;
		string projectFile=linkConvertedProject.Tag.ToString();
		
		ShowProjectFolder(projectFile);
	}

	private void linkNotesWarningsAndTasks_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e) {
		linkNotesWarningsAndTasks.LinkVisited=true;
		string projectFile=linkConvertedProject.Tag.ToString();
		
		OpenVBFileInApp(projectFile);
	}

	private void linkViewTargetFolder_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e) {
		linkViewTargetFolder.LinkVisited=true;
		
		ShowFolder(lastTargetFolder);
	}

	private void linkFolderNotesWarningsAndTasks_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e) {
		linkFolderNotesWarningsAndTasks.LinkVisited=true;
		
		ShowFolderNotesWarningsAndTasks(lastTargetFolder);
	}

	///<summary>
	///Finds all instances of search term.
	///</summary>
	internal void FindInCode(string term, bool matchCase, bool wholeWord) {
		findTerm=term;
		findMatchCase=matchCase;
		findWholeWord=wholeWord;
		
		RichTextBoxFinds options;
		
		if (matchCase && wholeWord != false) {
			options=(RichTextBoxFinds.MatchCase | RichTextBoxFinds.WholeWord);
		} else if (matchCase) {
			options=RichTextBoxFinds.MatchCase;
		} else if (wholeWord) {
			options=RichTextBoxFinds.WholeWord;
		} else {
			options=RichTextBoxFinds.None;
		}
		
		int position=-1;
		
		// The search starts one character past the current selection, so Find Next does not land
		// on the match just found. It wraps to the start when nothing is found or the caret is at
		// the end.
		if (searchBox.SelectionStart + 1 < searchBox.Text.Length) {
			position=searchBox.Find(term, searchBox.SelectionStart + 1, options);
		}
		
		if (position == -1) {
			position=searchBox.Find(term, 0, options);
			
			// The message appears only after the wrapped search from position 0 also fails.
			if (position == -1) {
				MessageBox.Show(this, "The term \"" + term + "\" was not found.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
			}
		}
		
		// The match is selected here: Mono's RichTextBox.Find only returns its position.
		if (position > -1) {
			searchBox.Select(position, term.Length);
		}
		
		// Find Next is enabled only while a non-empty term is stored.
		mnuMainMenuFindAgain.Enabled=(findTerm.Length > 0);
	}

	///<summary>
	///Find in converted code.
	///</summary>
	private void mnuTargetFind_Click(object sender, EventArgs e) {
		ShowFindDialog(txtVBTarget);
	}
	
	///<summary>
	///Find in original code.
	///</summary>
	private void mnuSourceFind_Click(object sender, EventArgs e) {
		ShowFindDialog(txtCSharpSource);
	}
	
	///<summary>
	///Find in original code.
	///</summary>
	private void mnuASPSourceFind_Click(object sender, EventArgs e) {
		ShowFindDialog(txtASPSource);
	}
	
	///<summary>
	///Find in converted code.
	///</summary>
	private void mnuASPTargetFind_Click(object sender, EventArgs e) {
		ShowFindDialog(txtASPTarget);
	}

	private void txtASPSource_Enter(object sender, EventArgs e) {
		searchBox=txtASPSource;
	}

	private void txtASPTarget_Enter(object sender, EventArgs e) {
		searchBox=txtASPTarget;
	}

	private void txtCSharpSource_Enter(object sender, EventArgs e) {
		searchBox=txtCSharpSource;
	}
	
	///<summary>
	///Shows the find dialog for the current code.
	///</summary>
	private void ShowFindDialog(RichTextBox target) {
		// Only tabs 1 and 3 hold searchable text, and any other tab does nothing. With a null
		// target, the focused original-code box is searched, otherwise the converted box of that
		// tab.
		switch (tabMain.SelectedIndex) {
			case 1:
			case 3:
				if (target == null) {
					if (tabMain.SelectedIndex == 1) {
						if (txtCSharpSource.Focused) {
							searchBox=txtCSharpSource;
						} else {
							searchBox=txtVBTarget;
						}
					} else if (tabMain.SelectedIndex == 3) {
						if (txtASPSource.Focused) {
							searchBox=txtASPSource;
						} else {
							searchBox=txtASPTarget;
						}
					}
				} else {
					searchBox=target;
				}
				
				// Empty text shows a message and returns without opening the dialog. Focus still
				// moves to the chosen box.
				if (searchBox.Text.Trim().Length == 0) {
					if (searchBox == txtCSharpSource || searchBox == txtASPSource) {
						MessageBox.Show(this, "There is no original code to search.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
					} else {
						MessageBox.Show(this, "There is no converted code to search.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
					}

					searchBox.Focus();
					return;
				}
				
				string title;
				
				if (searchBox == txtCSharpSource || searchBox == txtASPSource) {
					title="Find in Original Code";
				} else {
					title="Find in Converted Code";
				}
				
				// The dialog opens with the last term and options, and every search calls back
				// into FindInCode.
				frmFind findForm=new frmFind(title, findTerm, findMatchCase, findWholeWord, new frmFind.SearchMethodDelegate(FindInCode));			
				findForm.ShowDialog(this);
				
				break;
		}
	}

	///<summary>
	///Shows the find dialog for the current code.
	///</summary>
	private void mnuMainMenuFind_Click(object sender, EventArgs e) {
		ShowFindDialog(null);
	}

	///<summary>
	///Finds next instance of search term.
	///</summary>
	private void mnuMainMenuFindAgain_Click(object sender, EventArgs e) {
		if (findTerm.Length > 0) {
			FindInCode(findTerm, findMatchCase, findWholeWord);
		}
	}

	///<summary>
	///Shows help.
	///</summary>
	private void mnuHelpContents_Click(object sender, EventArgs e) {
		Help.ShowHelp(this, HelpProvider1.HelpNamespace);
	}
	
	///<summary>
	///Copies converted code to clipboard.
	///</summary>
	private void mnuTargetSelectAndCopyAllPlainText_Click(object sender, EventArgs e) {
		txtVBTarget.SelectAll();

		// SelectAll only highlights the text. The clipboard receives the full text with converted
		// line breaks, not the selection.
		Clipboard.SetDataObject(txtVBTarget.Text.Replace("\r", "").Replace('\n'.ToString(), strings_CS.NewLine));
	}

	///<summary>
	///Copies selected text to clipboard.
	///</summary>
	private void mnuTargetCopyPlain_Click(object sender, EventArgs e) {
		Clipboard.SetDataObject(txtVBTarget.SelectedText.Replace("\r", "").Replace('\n'.ToString(), strings_CS.NewLine));
	}

	///<summary>
	///Enables or disables file context menu items.
	///</summary>
	private void contextMenuStrip1_Opening(object sender, CancelEventArgs e) {
		bool hasSelection=(lsvProjects.SelectedItems.Count > 0);

		mnuProjectDeleteFromList.Enabled=hasSelection;
		mnuLaunchProject.Enabled=hasSelection;
		mnuNotesWarningsAndTasks.Enabled=hasSelection;
		mnuViewProjectFolder.Enabled=hasSelection;

		mnuClearEntireList.Enabled=(lsvProjects.Items.Count > 0);
	}
	
	///<summary>
	///Enables or disables folder context menu items.
	///</summary>
	private void contextMenuStrip2_Opening(object sender, CancelEventArgs e) {
		bool hasSelection=(lsvFolders.SelectedItems.Count > 0);

		mnuFolderDeleteFromList.Enabled=hasSelection;
		mnuFolderNotesWarningsAndTasks.Enabled=hasSelection;
		mnuViewFolder.Enabled=hasSelection;

		mnuFolderClearEntireList.Enabled=(lsvFolders.Items.Count > 0);
	}

	///<summary>
	///Converts Snippet.
	///</summary>
	private void mnuConvertSnippet_Click(object sender, EventArgs e) {
		ConvertSnippetController();
	}
	
	private void mnuPasteAndConvert_Click(object sender, EventArgs e) {
		if (tabMain.SelectedIndex == 1) {
			PasteSnippetSource();
			
			// The conversion runs only if the paste left any text.
			if (txtCSharpSource.Text.Length > 0) {
				ConvertSnippetController();
			}
		}
	}

	private void mnuASPPasteAndConvert_Click(object sender, EventArgs e) {
		if (tabMain.SelectedIndex == 3) {
			PasteASPSource();

			if (txtASPSource.Text.Length > 0) {
				ConvertSelectedVBTextToCSharpASP();
			}
		}
	}

	private void EnableSnippetConversion(bool enabled) {
		tbConvert.Enabled=enabled;
		mnuConvertSnippet.Enabled=enabled;
		mnuSourceConvert.Enabled=enabled;
	}

	private void EnableProjectConversion(bool enabled) {
		tbConvert.Enabled=enabled;
		
		// While disabled, the convert button's caption reads "Cancel".
		if (enabled) {
			cmdConvertProject.Text="Con&vert";
		} else {
			cmdConvertProject.Text="Cancel";
		}

		mnuConvertProject.Enabled=enabled;
	}

	private void EnableFolderConversion(bool enabled) {
		tbConvert.Enabled=enabled;
		cmdConvertFolder.Enabled=enabled;
		mnuConvertFolder.Enabled=enabled;
	}

	private void EnableASPConversion(bool enabled) {
		tbConvert.Enabled=enabled;
		mnuConvertASPSnippet.Enabled=enabled;
		mnuASPSourceConvert.Enabled=enabled;
	}

	private void mnuSourceUndo_Click(object sender, EventArgs e) {
		txtCSharpSource.Undo();
	}

	private void mnuUndo_Click(object sender, EventArgs e) {
		if (tabMain.SelectedIndex == 1) {
			txtCSharpSource.Undo();
		} else if (tabMain.SelectedIndex == 3) {
			txtASPSource.Undo();
		}
	}

	private void mnuASPSourceUndo_Click(object sender, EventArgs e) {
		txtASPSource.Undo();
	}

	private void toolStrip1_DoubleClick(object sender, EventArgs e) {
		if (frmConversionWizard.CreateLogFiles) {
			if (MessageBox.Show(this, "Leave diagnostics mode?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes) {
				frmConversionWizard.CreateLogFiles=false;
			}
		} else if (toolbarDoubleClickSeen) {
			if (MessageBox.Show(this, "Enter diagnostics mode? (running on .NET version: " + Conversion.RuntimeVersion + ")", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes) {
				frmConversionWizard.CreateLogFiles=true;
			}
		} else {
			toolbarDoubleClickSeen=true;
		}
	}

	private void PasteSnippetSource() {
		// Pasting as Unicode text drops any rich formatting from the clipboard.
		DataFormats.Format format=DataFormats.GetFormat(DataFormats.UnicodeText);
		txtCSharpSource.Paste(format);
	}
	
	private void PasteASPSource() {
		DataFormats.Format format=DataFormats.GetFormat(DataFormats.UnicodeText);
		txtASPSource.Paste(format);
	}

	private void mnuUpdates_Click(object sender, EventArgs e) {
		z_b463();
	}

	private static void z_b463() {
		new frmUpdateAndUpgrade(Conversion.MainForm, Application.ProductName, z_b11, z_b9, "http://www.updates.example/Updates/Instant_VB_Update.htm", "http://www.updates.example/Order/Instant_VB/Order_Upgrade.htm");
	}

	///<summary>
	///True when the stored registration code (z_b9) verifies and, with checkForExpiry, the update
	///period of the purchase has not run out. A code that doesn't verify registers nothing.
	///</summary>
	private static bool z_b277(bool checkForExpiry) {
		int licenseType=Registration.VerifyCode(z_b9 ?? "");
		if (licenseType == 0) {
			return false;
		}
		Registration.LicenseType=licenseType;
		return !checkForExpiry || z_b11 == 0 || DateTime.Now.Ticks - z_b11 < TimeSpan.FromDays(365).Ticks;
	}

	///<summary>
	///Checks if software is registered and the trial period has expired.
	///</summary>
	internal static void ApplyRegistrationCode(string value, bool checkForUpdates) {
		// The value is stored before the check because the update dialog in z_b463 reads z_b9.
		z_b9=value;
		
		// Updates are checked only when z_b277(true) passes. Otherwise the composed z_a555 message
		// is passed to z_a732.
		if (z_b277(true)) {
			if (checkForUpdates) {
				z_b463();
			}
		} else {
			z_a555.z_a732(z_a555.z_a727 + ". " + z_a555.z_a730 + ". " + z_a555.z_a728 + z_a555.z_a733);
		}
	}
}
