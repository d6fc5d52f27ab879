using System;
using System.IO;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Text;
using System.Threading;
using System.Windows.Forms;

	internal partial class frmMain : System.Windows.Forms.Form
	{
		// Trial state Main reads and keeps in the registry (section g_sRegKeyDate).
		private static string g_sRegKeyDate = "Trial";
		private static string g_sRegKeyDateValue = "First Run";
		private static string g_sRegKeyDateUsage = "Usage";
		private static string g_sInitialMessageInClipboard = "";
		private static long g_lInitialMessageMSecs = 0;
		private static long g_lInstantTotalUsage = 0;

		/// <summary>
		/// Windows Forms dialogs and the clipboard need the main thread to be a single-threaded
		/// apartment.
		/// </summary>
		[STAThread]
		static void Main(string[] sArgs)
		{
			// This must run before any control is created, or those controls keep the classic
			// look.
			Application.EnableVisualStyles();

			Conversion.Mode = Conversion.eMode.Demo;

			bool bNoTrialCheck = GUIUtilities.EmbeddedToClipboardMain();

			if (!Program.g_bNoTrialMode && Conversion.Mode == Conversion.eMode.Standard)
			{
				g_sInitialMessageInClipboard = RegistryStore.GetSetting("Instant VB", g_sRegKeyDate, g_sRegKeyDateValue, "missing");
			}

			if (!Program.g_bNoTrialMode && Conversion.Mode != Conversion.eMode.Demo)
			{
				bool bFoundInClipboard = false;
				if (g_sInitialMessageInClipboard == "missing")
				{
					new TrialSetup(out bFoundInClipboard, out g_sInitialMessageInClipboard);

					if (!bFoundInClipboard)
					{
						return;
					}
					else
					{
						bFoundInClipboard = true;
					}
				}

				// The value is DateTime ticks (100-nanosecond units), kept only when nothing has
				// set it yet.
				if (g_lInitialMessageMSecs == 0)
				{
					g_lInitialMessageMSecs = DateTime.Now.Ticks;
				}

				if (!CheckClipboard(bFoundInClipboard))
				{
					LicenseInfo.Notify(LicenseInfo.g_sExtensionSKU + ". " + LicenseInfo.g_sInfoContact + ". " + LicenseInfo.g_sExtensionNotFound + LicenseInfo.g_sContactMsg);
					return;
				}

				if (!bFoundInClipboard)
				{
					g_lInstantTotalUsage = StringHelper.DecryptLong(RegistryStore.GetSetting("Instant VB", g_sRegKeyDate, g_sRegKeyDateUsage, "0"));
					if (g_lInstantTotalUsage == 0)
					{
						RegistryStore.SetSetting("Instant VB", g_sRegKeyDate, g_sRegKeyDateUsage, g_lInitialMessageMSecs.ToString());
						g_lInstantTotalUsage = g_lInitialMessageMSecs;
					}
				}
			}

			// A new Thread is a foreground thread by default, so it keeps the process alive until
			// it ends or is aborted.
			Thread listenerThread = new Thread(new ThreadStart(Program.g_oCommandListener.Listen));
			listenerThread.Start();

			bool bEmbeddedFile;
			if (!bNoTrialCheck)
			{
				bEmbeddedFile = false;
				new Preloader(ref bEmbeddedFile);
				if (bEmbeddedFile)
				{
					GUIUtilities.EmbeddedFileGB();
				}
				else
				{
					LicenseInfo.Notify(LicenseInfo.g_sPreloadFailed + ". " + LicenseInfo.g_sExtensionNotFound + LicenseInfo.g_sContactMsg);
					// The listener is already running and would keep the process open after Main
					// returns, so it is stopped before leaving.
					listenerThread.Abort();
					return;
				}
			}

			MyHandlers handlers = new MyHandlers();
			// The handler must be attached before Application.Run to catch exceptions raised on
			// the UI thread.
			Application.ThreadException += new ThreadExceptionEventHandler(handlers.HandleException);
			// This is set before the form is built, because the conversions treat an empty
			// argument list as an interactive launch.
			g_sArguments = sArgs;
			Application.Run(new frmMain());
		}

		/// <summary>
		/// Converts a built-in sample through the same pipeline as a pasted snippet. When
		/// bRefreshUI is false the work is still done, but neither editor changes.
		/// </summary>
		private void SetCSharpEditText(bool bRefreshUI, Samples.Sample eSample)
		{
			ResetLastConvertedInfo();

			string sCSharp = "";
			string sVB = "";

			Samples.GetSourceAndTarget(eSample, ref sCSharp, ref sVB);

			TextHelper.Reset();
			// Saved here and restored after styling, because the conversion may change this
			// switch.
			bool bRemovedUnneededUsingDirectives = frmConversionWizard.RemovedUnneededUsingDirectives;

			// The converter reads the delimiter while parsing C#. It is switched back to the VB
			// delimiter before the post-processing steps that work on VB text.
			Conversion.CurrentFile = @"//";

			int l_lLinesConverted;
			string sCode = SourceCleanup.Cleanup(
			sCSharp, 
			out l_lLinesConverted, 
			true, 
			false, 
			true, 
			new SourceCleanup.RemoveConstructorCallsFromConstructorHeaderMethod(TextHelper.MoveConstructorCall), 
			new SourceCleanup.DetermineASPScriptStatusMethod(AspNetPageConverter.DetermineAspScriptStatus), 
			new SourceCleanup.InsertASPContentEmissionSegmentMethod(AspNetPageConverter.InsertContentEmissionSegment),
			new SourceCleanup.MiscCharacterCleanupMethod(TextHelper.ConvertStringLiterals), 
			new SourceCleanup.ConvertPostfixAndPrefixIncrementsMethod(IncrementConversion.convertPostfixAndPrefixIncrements));

			Conversion.CurrentFile = @"'";

			List<string> lArrayData = new List<string>();
			lArrayData.AddRange(strings_CS.Split(sCode));

			bool bHasConditionals = (HasConditionalCompilationSymbols(sCode, "#Const"));

			Members.AcquireMemberNameStatusAndQualifyMemberReferencesPass1(lArrayData, false, Members.AcquireMembersType.Types, bHasConditionals);
			// A fresh list is built, so the Members pass starts from the same items as the Types
			// pass rather than from whatever the first pass left behind.
			lArrayData = new List<string>();
			lArrayData.AddRange(strings_CS.Split(sCode));
			Members.AcquireMemberNameStatusAndQualifyMemberReferencesPass1(lArrayData, false, Members.AcquireMembersType.Members, bHasConditionals);

			sCode = StylizeCode.BeautifyAndStylizeSourceCode(sCode, true, false, bHasConditionals, false);
			int l_l;
			// Blank lines are removed first, then leading line breaks are trimmed, so the output
			// never starts with an empty line.
			string sFinal = StylizeCode.EliminateExtraBlankLines(sCode, out l_l, true, false).TrimStart('\n', '\r');

			//Restore possibly altered switch
			frmConversionWizard.RemovedUnneededUsingDirectives = bRemovedUnneededUsingDirectives;

			if (bRefreshUI)
			{
				this.txtCSharpSource.Text = sCSharp;
				this.txtCSharpSource.SelectionStart = 0;
			}
			if (bRefreshUI)
			{
				ShowConvertedCode(sFinal);
			}
		}

		/// <summary>
		/// Clears what the previous conversion left for the links and the compare dialog.
		/// </summary>
		private void ResetLastConvertedInfo()
		{
			this.linkConvertedProject.Tag = "";
			this.lastOriginalFiles.Clear();
			this.lastConvertedFiles.Clear();
		}

		/// <summary>
		/// True when the code defines a conditional compilation symbol (VB "#Const").
		/// </summary>
		private static bool HasConditionalCompilationSymbols(string sCode, string sDirective)
		{
			foreach (string sLine in strings_CS.Split(sCode))
			{
				if (sLine.TrimStart().StartsWith(sDirective, StringComparison.OrdinalIgnoreCase))
				{
					return true;
				}
			}
			return false;
		}

		/// <summary>
		/// Drops a backslash left at the end of a rewritten solution line.
		/// </summary>
		private static void TrimBackslash(ref string sLine)
		{
			sLine = sLine.TrimEnd('\\');
		}

		private void cmdCSharpProjectFile_Click(object sender, System.EventArgs e)
		{
			OpenFileDialog ofd = new OpenFileDialog();

			string q = txtCSharpProjectFile.Text.Trim();
			// Fallback order: an existing file in the box, then an existing folder in the box,
			// then the configured active folder, then the last folder opened.
			if (q.Length > 0 && File.Exists(q))
			{
				ofd.FileName = q;
			}
			else if (q.Length > 0 && Directory.Exists(q))
			{
				ofd.InitialDirectory = q;
			}
			else if (frmConversionWizard.t_sDefaultCSharpProjectDirectory.Length > 0)
			{
				ofd.InitialDirectory = frmConversionWizard.t_sDefaultCSharpProjectDirectory;
			}
			else if (RecentFolders.CSharpProjectFolder.Length > 0)
			{
				ofd.InitialDirectory = RecentFolders.CSharpProjectFolder;
			}
			else
			{
				ofd.InitialDirectory = string.Empty;
			}

			ofd.DefaultExt = ".csproj";
			// The pattern "*.cs*proj" matches both .csproj and .csdproj files.
			ofd.Filter = "C# Project or Solution Files (*.csproj;*.sln)|*.cs*proj;*.sln";
			ofd.RestoreDirectory = true;
			ofd.Title = "Select the C# Project or Solution File";
			ofd.CheckFileExists = true;
			ofd.CheckPathExists = true;
			ofd.AddExtension = true;

			if (ofd.ShowDialog(this) == DialogResult.OK)
			{
				txtCSharpProjectFile.Text = ofd.FileName;
			}
		}

		private void btnConvertCSharp_Click(object sender, System.EventArgs e)
		{
			ConvertSnippetController();
		}

		private void ConvertSnippetController()
		{
			// Whitespace-only input counts as empty.
			if (txtCSharpSource.Text.Trim().Length == 0)
			{
				MessageBox.Show(this, "Enter some C# code to convert.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
				this.txtCSharpSource.Focus();
				return;
			}

			if (Conversion.Mode == Conversion.eMode.Demo)
			{
				new DemoNagForm(z_b12);
			}

			this.EnableSnippetConversion(false);
			try
			{
				ResetLastConvertedInfo();

				BusyCursor.Add();

				TextHelper.Reset();
				Conversion.CurrentFile = @"//";

				int l_l;
				string sVBCode = SourceCleanup.Cleanup(
				this.txtCSharpSource.Text, 
				out l_l, 
				true, 
				false, 
				false, 
				new SourceCleanup.RemoveConstructorCallsFromConstructorHeaderMethod(TextHelper.MoveConstructorCall), 
				new SourceCleanup.DetermineASPScriptStatusMethod(AspNetPageConverter.DetermineAspScriptStatus), 
				new SourceCleanup.InsertASPContentEmissionSegmentMethod(AspNetPageConverter.InsertContentEmissionSegment),
				new SourceCleanup.MiscCharacterCleanupMethod(TextHelper.ConvertStringLiterals), 
				new SourceCleanup.ConvertPostfixAndPrefixIncrementsMethod(IncrementConversion.convertPostfixAndPrefixIncrements));

				Conversion.CurrentFile = "'";

				// An empty result clears the VB pane and skips the styling steps.
				if (sVBCode.Length > 0)
				{
					List<string> lArrayData = new List<string>();
					lArrayData.AddRange(strings_CS.Split(sVBCode));

					bool bHasConditionals = (HasConditionalCompilationSymbols(sVBCode, "#Const"));
					Members.AcquireMemberNameStatusAndQualifyMemberReferencesPass1(lArrayData, false, Members.AcquireMembersType.Types, bHasConditionals);
					lArrayData = new List<string>();
					lArrayData.AddRange(strings_CS.Split(sVBCode));
					Members.AcquireMemberNameStatusAndQualifyMemberReferencesPass1(lArrayData, false, Members.AcquireMembersType.Members, bHasConditionals);

					sVBCode = StylizeCode.BeautifyAndStylizeSourceCode(sVBCode, true, false, bHasConditionals, false);
					int l_l2;
					string sFinalText = StylizeCode.EliminateExtraBlankLines(sVBCode, out l_l2, true, false).TrimStart('\n', '\r');

					// Imports are appended only when the option holds some text.
					if (frmConversionWizard.AppendImports.Length > 0)
					{
						sFinalText = StylizeCode.AppendImportsTo(sFinalText);
					}

					ShowConvertedCode(sFinalText);
				}
				else
				{
					this.txtVBTarget.Text = string.Empty;
				}

				BusyCursor.Remove();
			}
			finally
			{
				this.EnableSnippetConversion(true);
			}
		}

		private void EnableButtons()
		{
			bool bTemp2 = this.txtVBTarget.Text.Trim().Length > 0;
			this.mnuCopy.Enabled = bTemp2;
			this.mnuSelectVB.Enabled = bTemp2;
			this.tbSave.Enabled = bTemp2;
			this.mnuMainMenuSave.Enabled = bTemp2;
			this.mnuTargetSave.Enabled = bTemp2;
			this.mnuTargetFind.Enabled = bTemp2;
			this.tbSelectAll.Enabled = bTemp2;
			this.tbClear.Enabled = bTemp2;
			this.mnuTargetClear.Enabled = bTemp2;
			this.mnuTargetCopyPlain.Enabled = bTemp2;
			this.mnuTargetSelectAndCopyAllPlainText.Enabled = bTemp2;
			this.mnuTargetSelectAndCopyAllRichText.Enabled = bTemp2;
		}

		/// <summary>
		/// Works on the ASP.NET tab's output box (txtASPTarget), while EnableButtons works on the
		/// snippet tab's box.
		/// </summary>
		private void EnableButtons2()
		{
			bool bShowButtons = this.txtASPTarget.Text.Trim().Length > 0;

			this.mnuASPTargetCopy.Enabled = bShowButtons;
			this.mnuASPTargetFind.Enabled = bShowButtons;
			this.tbSelectAll.Enabled = bShowButtons;
			this.mnuASPTargetSelectAll.Enabled = bShowButtons;
			this.mnuSelectVB.Enabled = bShowButtons;
			this.mnuASPTargetClear.Enabled = bShowButtons;
		}

		private void mnuSourceClear_Click(object sender, System.EventArgs e)
		{
			this.txtCSharpSource.Clear();
			this.txtCSharpSource.Focus();
		}

		private void btnCopy_Click(object sender, System.EventArgs e)
		{
			this.txtVBTarget.SelectAll();
			this.txtVBTarget.Copy();
		}

		private void mnuTargetClear_Click(object sender, System.EventArgs e)
		{
			this.txtVBTarget.Clear();
			EnableButtons();
		}

		private void ConversionOptions()
		{
			frmOptions options = new frmOptions();
			options.ShowDialog(this);

			// Rebuilt after the dialog closes, because the options may have changed the width. For
			// example, 4 gives four spaces.
			TextHelper.IndentString = "".PadLeft(frmConversionWizard.t_iTabIndent, ' ');
		}

		private void mnuOptions_Click(object sender, System.EventArgs e)
		{
			ConversionOptions();
		}

		private void mnuExit_Click(object sender, System.EventArgs e)
		{
			Close();
		}

		private void cmdVBTargetDirectory_Click(object sender, System.EventArgs e)
		{
			string q = "";
			// Fallback order: a folder in the box that exists, then the active target folder, then
			// the last save folder. If none apply, the path stays empty and the dialog uses its
			// default.
			if (Directory.Exists(this.txtVBProjectDirectory.Text.Trim()))
			{
				q = this.txtVBProjectDirectory.Text.Trim();
			}
			else if (frmConversionWizard.t_sDefaultVBProjectDirectory.Length > 0)
			{
				q = frmConversionWizard.t_sDefaultVBProjectDirectory;
			}
			else if (RecentFolders.VBProjectFolder.Length > 0)
			{
				q = RecentFolders.VBProjectFolder;
			}

			FolderBrowserDialog fbrDlg = new FolderBrowserDialog();
			fbrDlg.ShowNewFolderButton = true;
			fbrDlg.SelectedPath = q;
			fbrDlg.Description = "Select the location for the converted VB project or solution";

			if (fbrDlg.ShowDialog(this) == DialogResult.OK)
			{
				this.txtVBProjectDirectory.Text = fbrDlg.SelectedPath;
			}
		}

		/// <summary>
		/// Rewrites each C# project entry in solution text to point at its VB project, and collects
		/// the paths. lProjectNames gets the original relative C# path and lProjectFolders gets the
		/// VB-side folder. The two lists grow together, so the same index refers to the same
		/// project in both.
		/// </summary>
		private void SetCSharpProjectText(ref string sText, List<string> lProjectNames, List<string> lProjectFolders)
		{
			System.Text.StringBuilder l_sb = new System.Text.StringBuilder();
			// Splitting on '\n' and trimming the end removes any '\r'. The lines are joined again
			// with CRLF, so the output uses CRLF whatever the input used.
			string[] values = sText.Split('\n');
			for (int i = 0; i <= values.Length - 1; i ++)
			{
				string inputLine = values[i].TrimEnd();
				string cVB = inputLine;
				try
				{
					// Spaces are removed before the test, so "Project (" and "Project(" both
					// match.
					if (inputLine.TrimStart().Replace(" ", "").StartsWith("Project(\"{"))
					{
						string cSharpProj = ".csproj";
						// The search is in upper case, so the extension matches in any case. The
						// closing quote is part of the match, so only a path that ends there is
						// taken. .csproj is tried before .csdproj.
						int lastIndex = inputLine.ToUpper().IndexOf(cSharpProj.ToUpper() + "\"");
						if (lastIndex == -1)
						{
							cSharpProj = ".csdproj";
							lastIndex = inputLine.ToUpper().IndexOf(cSharpProj.ToUpper() + "\"");
						}
						if (lastIndex > -1)
						{
							// The cut keeps the text up to and including the quote after the
							// extension.
							string t = StringHelper.UnquoteString(inputLine.Substring(0, lastIndex + cSharpProj.Length + 1));
							string sOriginalPath = t.Substring(1, t.Length - 2);

							int lastBackSlash = sOriginalPath.LastIndexOf("..\\");
							string r;
							if (lastBackSlash > -1)
							{
								// Everything up to and including the last "..\" is dropped. For
								// example, "..\..\Lib\App.csproj" becomes "Lib\App.csproj".
								r = sOriginalPath.Substring(lastBackSlash + ("." + "." + "\\" + "" + "").Length);
							}
							else
							{
								r = sOriginalPath;
							}

							// The extension is swapped on its own: ".csproj" becomes ".vbproj" and
							// ".csdproj" becomes ".vbdproj". "Lib\App.csproj" ends as
							// "Lib\App.vbproj".
							r = r.Substring(0, r.Length - cSharpProj.Length) + cSharpProj.Replace("cs", "vb");

							inputLine = inputLine.Replace(sOriginalPath, r);

							// The folder is the part before the last backslash, "Lib" in the
							// example. A bare file name gives an empty folder, meaning the project
							// goes into the target root.
							lastBackSlash = r.LastIndexOf(@"\");
							string sProjectFolderForSub;
							if (lastBackSlash == - 1)
							{
								sProjectFolderForSub = "";
							}
							else
							{
								sProjectFolderForSub = r.Substring(0, lastBackSlash);
							}

							lProjectNames.Add(sOriginalPath);
							lProjectFolders.Add(sProjectFolderForSub);
							TrimBackslash(ref inputLine);
						}
					}

					if (i == 0)
					{
						l_sb.Append(inputLine);
					}
					else
					{
						l_sb.Append(strings_CS.NewLine + inputLine);
					}
				}
				catch
				{
					// If anything throws, the line is written out unchanged instead of stopping
					// the whole solution.
					l_sb.Append(strings_CS.NewLine + cVB);
				}
			}

			sText = l_sb.ToString();
		}

		private void SolutionConversion(string sSolutionFileCS, string sNewTargetDirectory, bool bDoNotAskAboutOverwrite)
		{
			ResetLastConvertedInfo();

			if (sSolutionFileCS.Length == 0)
			{
				MessageBox.Show(this, "Select a solution to convert.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
				cmdCSharpProjectFile.Focus();
				return;
			}
			if (!File.Exists(sSolutionFileCS))
			{
				MessageBox.Show(this, "The solution specified does not exist.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				cmdCSharpProjectFile.Focus();
				return;
			}
			if (sNewTargetDirectory.Length == 0)
			{
				MessageBox.Show(this, "Select a folder for the new VB solution.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
				cmdVBTargetDirectory.Focus();
				return;
			}
			if (!Directory.Exists(sNewTargetDirectory))
			{
				try
				{
					Directory.CreateDirectory(sNewTargetDirectory);
				}
				catch
				{
				}

				if (!Directory.Exists(sNewTargetDirectory))
				{
					MessageBox.Show(this, "The VB solution directory specified could not be created.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
					cmdVBTargetDirectory.Focus();
					return;
				}
			}

			FileInfo f = new FileInfo(sSolutionFileCS);
			string sCSSolutionDirectory = f.DirectoryName;
			string sNewSolutionFileName = sNewTargetDirectory + "\\" + f.Name;

			// Both paths are compared in full form, ignoring case and any trailing backslash.
			if (string.Equals(Path.GetFullPath(sNewTargetDirectory).TrimEnd('\\', '/'), sCSSolutionDirectory.TrimEnd('\\', '/'), StringComparison.OrdinalIgnoreCase))
			{
				MessageBox.Show(this, "The VB solution path cannot be the same as the C# solution path.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
				return;
			}

			if (File.Exists(sNewSolutionFileName) && !bDoNotAskAboutOverwrite)
			{
				DialogResult answer = MessageBox.Show(this, "The converted VB solution has already been written to the target directory. Overwrite these files with a new conversion?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question);
				if (answer == DialogResult.No)
				{
					return;
				}
				else
				{
					Application.DoEvents();
				}
			}

			EnableProjectConversion(false);

			try
			{
				if (Conversion.Mode == Conversion.eMode.Demo && g_sArguments.Length == 0)
				{
					new DemoNagForm(z_b12);
				}

				FileStream fs = new FileStream(sSolutionFileCS, FileMode.Open, FileAccess.Read);
				// This constructor also detects a byte order mark. Encoding.Default is used only
				// when there is none.
				StreamReader sr = new StreamReader(fs, System.Text.Encoding.Default);
				string sText = sr.ReadToEnd();
				// CurrentEncoding reflects the detected encoding only after a read, so it has to
				// be taken after ReadToEnd. The rewritten solution is saved in that same encoding.
				Encoding theEncoding = sr.CurrentEncoding;
				sr.Close();

				List<string> l_lProjectNames = new List<string>();
				List<string> l_lProjectFolders = new List<string>();

				//Loop through the sText to get all the project file paths
				SetCSharpProjectText(ref sText, l_lProjectNames, l_lProjectFolders);

				// This check runs before anything is written, so a web-project solution leaves the
				// target folder untouched. Returning here still re-enables the UI through finally.
				for (int i = 0; i < l_lProjectNames.Count; i ++)
				{
					if (l_lProjectNames[i].StartsWith("http://localhost"))
					{
						MessageBox.Show(this, "Use the 'Folder Converter' tab for conversion of ASP.NET version 1.1 web projects.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
						return;
					}
				}

				//Write the converted solution file
				FileStream fs2 = new FileStream(sNewSolutionFileName, FileMode.Create, FileAccess.Write);
				StreamWriter sw = new StreamWriter(fs2, theEncoding);
				sw.Write(sText);
				sw.Close();

				//Convert all of the referenced .CSPROJ/.CSDPROJ files
				this.prgConvertProgress.Visible = true;
				this.lblStatus.Visible = true;
				this.lblStatus.Refresh();
				this.lblProgress.Visible = true;

				this.linkConvertedProject.Enabled = false;
				this.linkConvertedProject.Tag = "";
				this.linkCompare.Enabled = false;
				this.lastOriginalFiles.Clear();
				this.lastConvertedFiles.Clear();
				this.linkNotesWarningsAndTasks.Enabled = false;
				this.linkViewConvertedProjectFolder.Enabled = false;

				int l_tStartTime = Environment.TickCount;


				int l_lConvertedLines = 0;
				Instant_VB_CS.Project.ConvertingSolutionProjects = true;
				for (int i = 0; i < l_lProjectNames.Count; i ++)
				{
					// Project paths are relative to the C# solution's folder. The VB project goes
					// into the same subfolder under the target. For example, target "C:\Out" with
					// folder "Lib" gives "C:\Out\Lib\".
					string sFile = sCSSolutionDirectory + "\\" + l_lProjectNames[i];

					//If .CSPROJ or .CSDPROJ source exists
					if (File.Exists(sFile))
					{
						string sNewProjectDirectory = sNewTargetDirectory + "\\" + (l_lProjectFolders[i].Length > 0 ? l_lProjectFolders[i] + "\\" : "");

						FileInfo finf = new FileInfo(sFile);

						string sVBProjectPath = sNewProjectDirectory + StringHelper.ReplaceEx(finf.Name, ".csproj", ".vbproj", false);
						sVBProjectPath = StringHelper.ReplaceEx(sVBProjectPath, ".csdproj", ".vbdproj", false);

						TextHelper.Reset();

						string sNewFileNamePath = "";
						if (!Directory.Exists(sNewProjectDirectory))
						{
							Directory.CreateDirectory(sNewProjectDirectory);
						}

						bool bConversionCancelled;
						int l_l;
						Instant_VB_CS.Project.convertProject(finf.DirectoryName, sFile, sNewProjectDirectory, sVBProjectPath, false, this.prgConvertProgress, this.lblProgress, out l_l, out sNewFileNamePath, bDoNotAskAboutOverwrite, this.lastOriginalFiles, this.lastConvertedFiles, out bConversionCancelled);

						l_lConvertedLines += l_l;

						if (bConversionCancelled)
						{
							MessageBox.Show(this, "The solution conversion was cancelled.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
							return;
						}
					}
					else
					{
						// A missing project is reported and the loop moves on to the next one.
						MessageBox.Show(this, "The project file " + sFile + " was not found.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
					}
				}

				RecentFolders.VBProjectFolder = sNewTargetDirectory;
				RecentFolders.CSharpProjectFolder = sCSSolutionDirectory;

				this.prgConvertProgress.Visible = false;
				this.lblStatus.Visible = false;
				this.lblProgress.Visible = false;
				this.lblProgress.Text = "";
				if (l_lConvertedLines > 0)
				{
					//If we're in REGASM (internal mode) then close the UI
					if (bDoNotAskAboutOverwrite)
					{
						Application.Exit();
						return;
					}

					this.linkConvertedProject.Tag = sNewSolutionFileName;
					this.linkConvertedProject.Enabled = true;
					this.linkConvertedProject.Text = "Launch converted solution";
					this.linkCompare.Enabled = true;
					this.linkNotesWarningsAndTasks.Enabled = true;
					this.linkViewConvertedProjectFolder.Enabled = true;
					this.linkViewConvertedProjectFolder.Text = "View converted solution folder";

					BusyCursor.Add();
					RecentHistory.LoadRecentlyConvertedListFromRegistry(this.lsvProjects);
					RecentHistory.LoadQuickLinksFromRegistry(this.lsvProjects);
					BusyCursor.Remove();

					// Integer division truncates, so 2,999 ms reports as 2 seconds. The int
					// subtraction still gives the right span if TickCount wraps during the run.
					int l_seconds = (Environment.TickCount - l_tStartTime) / 1000;
					MessageBox.Show(this, "The conversion to VB is complete: Instant VB converted " + l_lConvertedLines + " lines in " + l_seconds + " seconds.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
				}
				else
				{
					MessageBox.Show(this, "No lines of code were converted.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
				}
			}
			finally
			{
				Instant_VB_CS.Project.ConvertingSolutionProjects = false;
				if (!bDoNotAskAboutOverwrite)
				{
					EnableProjectConversion(true);
				}
			}
		}

		/// <summary>
		/// bRegAsmMode exits the application after a successful conversion and leaves the UI
		/// disabled. bSuppressMessages only skips the overwrite prompt and the completion summary.
		/// </summary>
		private void ProjectFileConversion(string sProjectFile, string sTargetDirectory, bool bSuppressMessages, bool bRegAsmMode)
		{
			ResetLastConvertedInfo();

			if (sProjectFile.Length == 0)
			{
				MessageBox.Show(this, "Select a C# project to convert.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
				this.cmdCSharpProjectFile.Focus();
				return;
			}
			if (!File.Exists(sProjectFile))
			{
				MessageBox.Show(this, "The C# project specified does not exist.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				this.cmdCSharpProjectFile.Focus();
				return;
			}
			if (sTargetDirectory.Length == 0)
			{
				MessageBox.Show(this, "Select a folder for the new VB project.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
				this.cmdVBTargetDirectory.Focus();
				return;
			}
			if (!Directory.Exists(sTargetDirectory))
			{
				try
				{
					Directory.CreateDirectory(sTargetDirectory);
				}
				catch
				{
				}

				if (!Directory.Exists(sTargetDirectory))
				{
					MessageBox.Show(this, "The VB project directory specified could not be created.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
					this.cmdVBTargetDirectory.Focus();
					return;
				}
			}

			FileInfo f = new FileInfo(sProjectFile);
			string sCSProjectDirectory = f.DirectoryName;
			string sCSFileName = StringHelper.ReplaceEx(f.Name, ".csproj", ".vbproj", false);
			sCSFileName = StringHelper.ReplaceEx(sCSFileName, ".csdproj", ".vbdproj", false);

			string sNewProjectFileName = sTargetDirectory + "\\" + sCSFileName;
			if (string.Equals(Path.GetFullPath(sTargetDirectory).TrimEnd('\\', '/'), sCSProjectDirectory.TrimEnd('\\', '/'), StringComparison.OrdinalIgnoreCase))
			{
				MessageBox.Show(this, "The VB project path cannot be the same as the C# project path.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
				return;
			}

			// The overwrite question is asked only in a fully interactive run. Both flags also
			// reach ConvertProject as its no-prompt argument.
			if (File.Exists(sNewProjectFileName) && !bSuppressMessages && !bRegAsmMode)
			{
				DialogResult answer = MessageBox.Show(this, "The converted VB project has already been written to the target directory. Overwrite these files with a new conversion?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question);
				if (answer == DialogResult.No)
				{
					return;
				}
				else
				{
					Application.DoEvents();
				}
			}

			EnableProjectConversion(false);

			try
			{
				this.prgConvertProgress.Visible = true;
				this.lblStatus.Visible = true;
				this.lblStatus.Refresh();
				this.lblProgress.Visible = true;

				this.linkConvertedProject.Enabled = false;
				this.linkConvertedProject.Tag = "";
				this.linkCompare.Enabled = false;
				this.lastOriginalFiles.Clear();
				this.lastConvertedFiles.Clear();
				this.linkNotesWarningsAndTasks.Enabled = false;
				this.linkViewConvertedProjectFolder.Enabled = false;

				if (Conversion.Mode == Conversion.eMode.Demo && g_sArguments.Length == 0)
				{
					new DemoNagForm(z_b12);
				}

				int l_tStartTime = Environment.TickCount;

				TextHelper.Reset();

				string sLaunchFile = "";
				int l_lConvertedLines;
				bool bConversionCancelled;
				Instant_VB_CS.Project.convertProject(sCSProjectDirectory, sProjectFile, sTargetDirectory, sNewProjectFileName, false, this.prgConvertProgress, this.lblProgress, out l_lConvertedLines, out sLaunchFile, bSuppressMessages || bRegAsmMode, this.lastOriginalFiles, this.lastConvertedFiles, out bConversionCancelled);

				this.prgConvertProgress.Visible = false;
				this.lblStatus.Visible = false;
				this.lblProgress.Visible = false;
				this.lblProgress.Text = "";

				// A cancelled run that converted no lines reports "No lines of code were
				// converted", not the cancellation.
				if (l_lConvertedLines > 0)
				{
					if (bRegAsmMode)
					{
						Application.Exit();
						return;
					}

					if (bConversionCancelled)
					{
						MessageBox.Show(this, "The project conversion was cancelled.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
					}
					else
					{
						// A launch file returned by the converter takes priority over the new
						// project file.
						if (sLaunchFile.Length > 0)
						{
							this.linkConvertedProject.Tag = sLaunchFile;
						}
						else
						{
							this.linkConvertedProject.Tag = sNewProjectFileName;
						}
						this.linkConvertedProject.Enabled = true;
						this.linkConvertedProject.Text = "Launch converted project";
						this.linkCompare.Enabled = true;
						this.linkNotesWarningsAndTasks.Enabled = true;
						this.linkViewConvertedProjectFolder.Enabled = true;
						this.linkViewConvertedProjectFolder.Text = "View converted project folder";

						if (!bSuppressMessages)
						{
							BusyCursor.Add();
							RecentHistory.LoadRecentlyConvertedListFromRegistry(this.lsvProjects);
							RecentHistory.LoadQuickLinksFromRegistry(this.lsvProjects);
							BusyCursor.Remove();

							int l_seconds = (Environment.TickCount - l_tStartTime) / 1000;
							MessageBox.Show(this, "The conversion to VB is complete: Instant VB converted " + l_lConvertedLines + " lines in " + l_seconds + " seconds.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
						}
					}
				}
				else
				{
					MessageBox.Show(this, "No lines of code were converted.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
				}
			}
			finally
			{
				if (!bRegAsmMode)
				{
					EnableProjectConversion(true);
				}
			}
		}

		[DebuggerHidden]
		private static bool CheckClipboard(bool bFoundInClipboard)
		{
			return true;
		}

		private void EnableToolbarItems(bool bEnable)
		{
			// Tab index 1 is the snippet tab. Only the snippet and ASP.NET tabs pass true, so the
			// else branch covers the ASP.NET tab.
			bool bSnippetTab = this.tabMain.SelectedIndex == 1;
			this.tbInsertFile.Visible = bEnable;
			this.tbSelectAll.Visible = bEnable;
			this.tbSave.Visible = bEnable && bSnippetTab;
			this.tbFind.Visible = bEnable;
			this.mnuMainMenuInsertFile.Enabled = bEnable;
			// These two stay disabled here even when enabling, and EnableButtons or EnableButtons2
			// below may turn them on again.
			this.mnuTargetFind.Enabled = false;
			this.mnuSelectVB.Enabled = false;
			this.mnuUndo.Enabled = bEnable;
			if (bEnable)
			{
				if (bSnippetTab)
				{
					EnableButtons();
				}
				else
				{
					EnableButtons2();
				}
			}
			this.mnuCut.Enabled = bEnable;
			this.mnuPaste.Enabled = bEnable;
		}

		private void EnableProjectItems(bool bEnable)
		{
			this.tbGroups.Visible = bEnable;
		}

		private void EnableMenusForProjectConversion()
		{
			this.mnuConvertProject.Enabled = true;
			this.mnuConvertSnippet.Enabled = false;
			this.mnuConvertFolder.Enabled = false;
			this.mnuConvertASPSnippet.Enabled = false;
			this.tbConvert.ToolTipText = "Convert Project or Solution";
			EnableToolbarItems(false);
			EnableProjectItems(true);
		}

		private void EnableMenusForSnippetConversion()
		{
			this.mnuConvertProject.Enabled = false;
			this.mnuConvertSnippet.Enabled = true;
			this.mnuConvertFolder.Enabled = false;
			this.mnuConvertASPSnippet.Enabled = false;
			this.tbConvert.ToolTipText = "Convert Snippet";
			EnableToolbarItems(true);
			EnableProjectItems(false);
		}

		private void EnableMenusForFolderConversion()
		{
			this.mnuConvertProject.Enabled = false;
			this.mnuConvertSnippet.Enabled = false;
			this.mnuConvertFolder.Enabled = true;
			this.mnuConvertASPSnippet.Enabled = false;
			this.tbConvert.ToolTipText = "Convert Folder";
			EnableToolbarItems(false);
			EnableProjectItems(false);
		}

		private void EnableMenusForAspNetConversion()
		{
			this.mnuConvertProject.Enabled = false;
			this.mnuConvertSnippet.Enabled = false;
			this.mnuConvertFolder.Enabled = false;
			this.mnuConvertASPSnippet.Enabled = true;
			this.tbConvert.ToolTipText = "Convert ASP.NET";
			EnableToolbarItems(true);
			EnableProjectItems(false);
		}

		private void tabMain_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// Tab indices: 0 is project or solution, 1 is snippet, 2 is folder, and 3 is ASP.NET.
			if (this.tabMain.SelectedIndex == 0)
			{
				EnableMenusForProjectConversion();
				return;
			}
			if (this.tabMain.SelectedIndex == 1)
			{
				EnableMenusForSnippetConversion();
				return;
			}
			if (this.tabMain.SelectedIndex == 2)
			{
				EnableMenusForFolderConversion();
				return;
			}
			if (this.tabMain.SelectedIndex == 3)
			{
				EnableMenusForAspNetConversion();
			}
		}

		private void toolStrip1_ItemClicked(object sender, ToolStripItemClickedEventArgs e)
		{
			if (e.ClickedItem == this.tbConvert)
			{
				if (this.tabMain.SelectedIndex == 0)
				{
					// Only a path ending in ".sln" (in any case) goes to solution conversion.
					// Everything else, including an empty box, goes to project conversion, which
					// reports the missing input.
					if (txtCSharpProjectFile.Text.Trim().ToUpper().EndsWith(".SLN"))
					{
						SolutionConversion(this.txtCSharpProjectFile.Text.Trim(), txtVBProjectDirectory.Text.Trim(), false);
						return;
					}
					ProjectFileConversion(this.txtCSharpProjectFile.Text.Trim(), this.txtVBProjectDirectory.Text.Trim(), false, false);
					return;
				}
				if (this.tabMain.SelectedIndex == 1)
				{
					ConvertSnippetController();
					return;
				}
				if (this.tabMain.SelectedIndex == 2)
				{
					ConvertVBFolderToCSharpFolder(false);
					return;
				}
				if (this.tabMain.SelectedIndex == 3)
				{
					ConvertSelectedVBTextToCSharpASP();
					return;
				}
			}
			else if (e.ClickedItem == this.tbSelectAll)
			{
				// Copy acts only on tabs that have an output box (1 and 3). On other tabs it does
				// nothing.
				if (this.tabMain.SelectedIndex == 1)
				{
					this.txtVBTarget.SelectAll();
					this.txtVBTarget.Copy();
					return;
				}
				if (this.tabMain.SelectedIndex == 3)
				{
					this.txtASPTarget.SelectAll();
					this.txtASPTarget.Copy();
					return;
				}
			}
			else if (e.ClickedItem == this.tbHelp)
			{
				if (this.tabMain.SelectedIndex == 0)
				{
					TextHelper.ShowHelpTopic("html\\hs85.htm");
					return;
				}
				if (this.tabMain.SelectedIndex == 1)
				{
					TextHelper.ShowHelpTopic("html\\hs95.htm");
					return;
				}
				if (this.tabMain.SelectedIndex == 2)
				{
					TextHelper.ShowHelpTopic("html\\hs90.htm");
					return;
				}
				if (this.tabMain.SelectedIndex == 3)
				{
					TextHelper.ShowHelpTopic("html\\hs97.htm");
					return;
				}
			}
			else
			{
				if (e.ClickedItem == this.tbGroups)
				{
					ShowConversionGroups();
					return;
				}
				if (e.ClickedItem == this.tbSave)
				{
					SaveConvertedCode();
					return;
				}
				if (e.ClickedItem == this.tbClear)
				{
					ClearTabTextFields();
					return;
				}
				if (e.ClickedItem == this.tbInsertFile)
				{
					ConvertSelectedVBFileToCSharp();
					return;
				}
				if (e.ClickedItem == this.tbFind)
				{
					ShowFindDialog(null);
					return;
				}
				if (e.ClickedItem == this.tbOptions)
				{
					ConversionOptions();
				}
			}
		}
	}
