/*
 * Walks an ASP.NET site's source tree and builds a converted copy under a target root, mirroring
 * each subdirectory by substituting targetRoot for sourceRoot in its path. CountLines creates the
 * target directories and may tally page and .cs lines. ConvertAppCode gathers App_Code sources
 * into one batch conversion. ConvertDirectory handles every other folder: it batch-converts loose
 * .cs files, converts pages and config files, and copies the rest. ConvertSolutionsAndProjects
 * rewrites .sln and project files, and CleanVbFiles post-processes .vb files in place.
 * ConvertDirectory skips any folder whose target is missing, so the mirrored tree has to exist
 * before it runs.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Windows.Forms;

internal class WebDirectoryConverter
{
	private WebDirectoryConverter()
	{
	}

	/// <summary>
	/// Depth-first: a directory's matches are appended before those of its subdirectories.
	/// </summary>
	internal static void CollectFiles(string directory, string pattern, List<string> files)
	{
		string[] found = Directory.GetFiles(directory, pattern);
		files.AddRange(found);

		foreach (string subDirectory in Directory.GetDirectories(directory))
		{
			CollectFiles(subDirectory, pattern, files);
		}
	}

	internal static void CountLines(string sourceDirectory, string targetDirectory, string sourceRoot, string targetRoot, ref int aspLineCount, ref int csLineCount)
	{
		// Creates the target even when no lines are counted, so a full call builds the whole
		// mirrored directory tree.
		if (Directory.Exists(targetDirectory) == false)
		{
			Directory.CreateDirectory(targetDirectory);
		}

		// Lines are tallied only in demo mode, or when the mode is set and TextHelper.LargeLimit
		// is below 10000. A page file adds its strings_CS.Split element count to aspLineCount, and
		// a .cs file adds it to csLineCount.
		if (Conversion.Mode == Conversion.eMode.Demo
			|| (Conversion.ModeSet == true && TextHelper.LargeLimit < 10000))
		{
			string[] files = Directory.GetFiles(sourceDirectory, "*.*");
			if (files != null && files.Length > 0)
			{
				for (int index = 0; index < files.Length; index++)
				{
					bool isAspFile = (AspNetPageConverter.GetAspNetFileKind(files[index]).Length > 0);
					bool isCsFile = (strings_CS.EndsWith(files[index], ".cs"));
					if (isAspFile || isCsFile)
					{
						FileStream stream = new FileStream(files[index], FileMode.Open, FileAccess.Read);
						StreamReader reader = new StreamReader(stream, Encoding.Default);
						string content = reader.ReadToEnd();
						reader.Close();
						string[] lines = strings_CS.Split(content);
						if (isAspFile)
						{
							aspLineCount += lines.Length;
						}
						else if (isCsFile)
						{
							csLineCount += lines.Length;
						}
					}
				}
			}
		}

		string[] subDirectories = Directory.GetDirectories(sourceDirectory);
		for (int index = 0; index < subDirectories.Length; index++)
		{
			// Replace swaps every occurrence of sourceRoot in the path, giving the matching
			// directory under targetRoot.
			string subTarget = subDirectories[index].Replace(sourceRoot, targetRoot);
			CountLines(subDirectories[index], subTarget, sourceRoot, targetRoot, ref aspLineCount, ref csLineCount);
		}
	}

	internal static void CleanVbFiles(string directory)
	{
		// Each .vb file is read, passed through StylizeCode.CleanVbCode and overwritten in place
		// with leading line breaks removed.
		string[] files = Directory.GetFiles(directory, "*.vb");
		if (files != null && files.Length > 0)
		{
			for (int index = 0; index < files.Length; index++)
			{
				FileStream inputStream = new FileStream(files[index], FileMode.Open, FileAccess.Read);
				StreamReader reader = new StreamReader(inputStream, Encoding.Default);
				string content = reader.ReadToEnd();
				reader.Close();
				content = StylizeCode.CleanVbCode(content);

				FileStream outputStream = new FileStream(files[index], FileMode.Create, FileAccess.Write);
				StreamWriter writer = new StreamWriter(outputStream, Encoding.Default);
				writer.Write(content.TrimStart(new char[] { '\n', '\r' }));
				writer.Close();
			}
		}

		foreach (string subDirectory in Directory.GetDirectories(directory))
		{
			CleanVbFiles(subDirectory);
		}
	}

	internal static void ConvertAppCode(string sourceDirectory, string targetDirectory, string sourceRoot, string targetRoot, ref int convertedLineCount, ProgressBar progressBar, Label statusLabel, ref bool insideAppCode, List<string> codeFiles, List<string> codeSubFolders)
	{
		bool isAppCodeRoot = false;

		// insideAppCode is shared by ref across the recursion. A path ending in \App_Code sets it
		// and marks this call as the App_Code root, and a path without \App_Code clears it. Nested
		// folders such as \App_Code\Data keep the value they inherited.
		if (strings_CS.EndsWith(sourceDirectory, "\\App_Code", true, false))
		{
			insideAppCode = true;
			isAppCodeRoot = true;
		}
		else if (strings_CS.InStr(sourceDirectory, "\\App_Code", 0, true, false) == -1)
		{
			insideAppCode = false;
		}

		if (insideAppCode)
		{
			string[] files = Directory.GetFiles(sourceDirectory, "*.*");
			for (int index = 0; index < files.Length; index++)
			{
				FileInfo fileInfo = new FileInfo(files[index]);
				// Non-.cs files are copied straight across. Attributes on an existing target are
				// reset first so a read-only copy can be overwritten. targetDirectory must already
				// exist.
				if (strings_CS.EndsWith(fileInfo.Name, ".cs") == false)
				{
					string targetFile = targetDirectory + "\\" + fileInfo.Name;
					if (File.Exists(targetFile))
					{
						File.SetAttributes(targetFile, FileAttributes.Normal);
					}
					File.Copy(files[index], targetFile, true);
				}
			}

			string[] csFiles = Directory.GetFiles(sourceDirectory, "*.cs");
			if (csFiles.Length > 0)
			{
				codeFiles.AddRange(csFiles);
				string subFolder = "";
				if (isAppCodeRoot)
				{
					subFolder = "";
				}
				else
				{
					// The subfolder is the path after the last \App_Code\, matched
					// case-insensitively by uppercasing; C:\Site\App_Code\Data\Sql gives Data\Sql.
					// Every .cs file from this folder gets the same entry, so codeFiles and
					// codeSubFolders stay index-aligned.
					int appCodePosition = sourceDirectory.ToUpper().LastIndexOf("\\APP_CODE\\");
					if (appCodePosition > -1)
					{
						subFolder = sourceDirectory.Substring(appCodePosition + "\\App_Code\\".Length);
					}
				}
				string[] subFolders = new string[csFiles.Length];
				for (int index = 0; index < subFolders.Length; index++)
				{
					subFolders[index] = subFolder;
				}
				codeSubFolders.AddRange(subFolders);
			}
		}

		// Recursion runs before the conversion below, so when the App_Code root resumes, the lists
		// hold the .cs files of its whole subtree.
		string[] subDirectories = Directory.GetDirectories(sourceDirectory);
		for (int index = 0; index < subDirectories.Length; index++)
		{
			string subTarget = subDirectories[index].Replace(sourceRoot, targetRoot);
			ConvertAppCode(subDirectories[index], subTarget, sourceRoot, targetRoot, ref convertedLineCount, progressBar, statusLabel, ref insideAppCode, codeFiles, codeSubFolders);
		}

		// Only the App_Code root converts, in one convertFiles call, adding the converted lines to
		// convertedLineCount. It then clears both lists so a later App_Code folder starts empty.
		if (isAppCodeRoot && codeFiles.Count > 0)
		{
			int lineCount;
			Instant_VB_CS.Project.convertFiles(codeFiles, targetDirectory, out lineCount, codeSubFolders, true, progressBar, statusLabel);
			codeFiles.Clear();
			codeSubFolders.Clear();
			convertedLineCount += lineCount;
		}
	}

	/// <summary>
	/// Copies and converts a file
	/// </summary>
	/// <param name="sourceFile">Original file</param>
	/// <param name="targetDirectory">Directory in which to place the converted file</param>
	private static void ConvertPageFile(string sourceFile, string targetDirectory)
	{
		string content = "";
		try
		{
			// On a read failure the page is reported and skipped, and nothing is written.
			FileStream stream = new FileStream(sourceFile, FileMode.Open, FileAccess.Read);
			StreamReader reader = new StreamReader(stream, Encoding.Default);
			content = reader.ReadToEnd();
			reader.Close();
		}
		catch
		{
			MessageBox.Show(Conversion.MainForm, "The file " + sourceFile + " could not be accessed. You'll have to copy and modify this file manually.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			return;
		}

		// .cs references are rewritten on every page, including pages that are not C#.
		AspNetPageConverter.ReplaceCsFileReferences(ref content);

		// Short-circuit: a page not detected as C# is written with only its .cs references
		// changed. A C# page is written only if ConvertPage returns true; otherwise no target file
		// is produced.
		if (AspNetPageConverter.IsCSharpPage(content) == false
			|| AspNetPageConverter.ConvertPage(ref content))
		{
			FileInfo fileInfo = new FileInfo(sourceFile);
			string targetFile = targetDirectory + "\\" + fileInfo.Name;
			try
			{
				// Attributes are reset so FileMode.Create can replace a read-only target.
				if (File.Exists(targetFile))
				{
					File.SetAttributes(targetFile, FileAttributes.Normal);
				}

				FileStream outputStream = new FileStream(targetFile, FileMode.Create, FileAccess.Write);
				StreamWriter writer = new StreamWriter(outputStream, Encoding.Default);
				writer.Write(content);
				writer.Close();
			}
			catch
			{
				MessageBox.Show(Conversion.MainForm, "The file " + sourceFile + " could not be converted. You'll have to copy and modify this file manually.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			}
		}
	}

	/// <summary>
	/// Copies and converts a directory and all files recursively
	/// </summary>
	/// <param name="sourceDirectory">Directory being converted</param>
	/// <param name="targetDirectory">Directory receiving the converted files</param>
	/// <param name="sourceRoot">Root of the original tree</param>
	/// <param name="targetRoot">Root of the converted tree</param>
	internal static void ConvertDirectory(string sourceDirectory, string targetDirectory, string sourceRoot, string targetRoot, ProgressBar progressBar, Label statusLabel)
	{
		// Nothing happens when the target directory is missing. Any path containing \App_Code is
		// left to ConvertAppCode, along with every folder below it, because recursion happens only
		// inside this branch.
		if (Directory.Exists(targetDirectory))
		{
			if (strings_CS.InStr(sourceDirectory, "\\App_Code", 0, true, false) == -1)
			{
				string[] files = Directory.GetFiles(sourceDirectory, "*.*");
				if (files != null && files.Length > 0)
				{
					List<string> codeFiles = new List<string>();
					List<string> codeSubFolders = new List<string>();
					for (int index = 0; index < files.Length; index++)
					{
						// Files matched by projectExistsInModifiableFolder are blanked to ""
						// rather than removed. They still count toward the progress bar but are
						// skipped in the second loop. Each .cs file is paired with an empty
						// subfolder entry for convertFiles.
						if (Instant_VB_CS.Project.projectExistsInModifiableFolder(files[index]))
						{
							files[index] = "";
						}
						else if (strings_CS.EndsWith(files[index], ".cs"))
						{
							codeFiles.Add(files[index]);
							codeSubFolders.Add("");
						}
					}
					// Loose .cs files are converted in one batch before the per-file loop, and
					// their line count is not added to any total.
					if (codeFiles.Count > 0)
					{
						int lineCount;
						Instant_VB_CS.Project.convertFiles(codeFiles, targetDirectory, out lineCount, codeSubFolders, true, progressBar, statusLabel);
					}

					// Progress runs from 0 to the file count. Application.DoEvents lets the form
					// repaint and handle input during this synchronous walk.
					progressBar.Maximum = files.Length;
					progressBar.Minimum = 0;
					progressBar.Value = 0;
					progressBar.Refresh();
					Application.DoEvents();

					for (int index = 0; index < files.Length; index++)
					{
						progressBar.Value = index + 1;
						progressBar.Refresh();
						statusLabel.Text = files[index];
						statusLabel.Refresh();
						Application.DoEvents();
						if (files[index].Length > 0)
						{
							// Dispatch: page kinds go through ConvertPageFile, and .config and
							// .webinfo files are converted as text. Everything else is copied
							// unless it is a solution, project, .user or .cs file, which other
							// passes handle.
							string fileKind = AspNetPageConverter.GetAspNetFileKind(files[index]);
							if (fileKind.Length > 0)
							{
								ConvertPageFile(files[index], targetDirectory);
							}
							else if (strings_CS.EndsWith(files[index], ".config", true, false) || strings_CS.EndsWith(files[index], ".webinfo", true, false))
							{
								string content = "";
								try
								{
									FileStream inputStream = new FileStream(files[index], FileMode.Open, FileAccess.Read);
									StreamReader reader = new StreamReader(inputStream, Encoding.Default);
									content = reader.ReadToEnd();
									reader.Close();
								}
								catch
								{
									MessageBox.Show(Conversion.MainForm, "The file " + files[index] + " could not be accessed. You'll have to copy and modify this file manually.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
									continue;
								}

								// web.config is matched by name with its leading backslash and
								// takes its own path, while other .config files take the general
								// one. convertWebInfoFile receives the path by ref, and the target
								// name below is built from files[index] after that call.
								if (strings_CS.EndsWith(files[index], "\\web.config", true, false))
								{
									Instant_VB_CS.Project.convertWebConfigFile(ref content);
								}
								else if (strings_CS.EndsWith(files[index], ".config", true, false))
								{
									Instant_VB_CS.Project.convertConfigFile(ref content);
								}
								else if (strings_CS.EndsWith(files[index], ".webinfo", true, false))
								{
									string webInfoResult;
									Instant_VB_CS.Project.convertWebInfoFile(ref content, out webInfoResult, ref files[index], sourceDirectory, targetDirectory);
								}

								FileInfo fileInfo = new FileInfo(files[index]);
								string targetFile = targetDirectory + "\\" + fileInfo.Name;
								try
								{
									if (File.Exists(targetFile))
									{
										File.SetAttributes(targetFile, FileAttributes.Normal);
									}

									FileStream outputStream = new FileStream(targetFile, FileMode.Create, FileAccess.Write);
									StreamWriter writer = new StreamWriter(outputStream, Encoding.Default);
									writer.Write(content);
									writer.Close();
								}
								catch
								{
									MessageBox.Show(Conversion.MainForm, "The file " + files[index] + " could not be converted. You'll have to copy and modify this file manually.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
								}
							}
							else if (strings_CS.EndsWith(files[index], ".sln", true, false) == false && strings_CS.EndsWith(files[index], ".cs", true, false) == false && strings_CS.EndsWith(files[index], ".user", true, false) == false && strings_CS.EndsWith(files[index], ".csproj", true, false) == false && strings_CS.EndsWith(files[index], ".csproj.user", true, false) == false && strings_CS.EndsWith(files[index], ".csdproj", true, false) == false && strings_CS.EndsWith(files[index], ".csdproj.user", true, false) == false)
							{
								//Just copy
								FileInfo fileInfo = new FileInfo(files[index]);
								// Same read-only handling as the converted files, and File.Copy
								// with true overwrites any existing copy.
								string targetFile = targetDirectory + "\\" + fileInfo.Name;
								if (File.Exists(targetFile))
								{
									File.SetAttributes(targetFile, FileAttributes.Normal);
								}
								File.Copy(files[index], targetFile, true);
							}
						}
					}
					statusLabel.Text = "";
					statusLabel.Refresh();
				}

				// Subdirectories are processed only after every file in this folder is done.
				string[] subDirectories = Directory.GetDirectories(sourceDirectory);
				for (int index = 0; index < subDirectories.Length; index++)
				{
					string subTarget = subDirectories[index].Replace(sourceRoot, targetRoot);
					ConvertDirectory(subDirectories[index], subTarget, sourceRoot, targetRoot, progressBar, statusLabel);
				}
			}
		}
	}

	/// <summary>
	/// Copies and converts all .sln and .csproj/.csdproj files recursively
	/// </summary>
	/// <param name="sourceDirectory">Directory being converted</param>
	/// <param name="targetDirectory">Directory receiving the converted files</param>
	/// <param name="sourceRoot">Root of the original tree</param>
	/// <param name="targetRoot">Root of the converted tree</param>
	internal static void ConvertSolutionsAndProjects(string sourceDirectory, string targetDirectory, string sourceRoot, string targetRoot, ref int convertedLineCount, ProgressBar progressBar, Label statusLabel, bool projectOption)
	{
		string[] solutionFiles = Directory.GetFiles(sourceDirectory, "*.sln");
		for (int index = 0; index < solutionFiles.Length; index++)
		{
			// CurrentEncoding is read after ReadToEnd, once any byte-order mark has been seen, and
			// the rewritten solution is saved in that encoding.
			Encoding encoding = System.Text.Encoding.Default;
			string content = "";
			try
			{
				FileStream inputStream = new FileStream(solutionFiles[index], FileMode.Open, FileAccess.Read);
				StreamReader reader = new StreamReader(inputStream, System.Text.Encoding.Default);
				content = reader.ReadToEnd();
				encoding = reader.CurrentEncoding;
				reader.Close();
			}
			catch
			{
				MessageBox.Show(Conversion.MainForm, "The file " + solutionFiles[index] + " could not be accessed. You'll have to copy and modify this file manually.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				continue;
			}
			string sourceVirtualPath;
			string targetVirtualPath;
			// When the source virtual path is longer than one character, localhost URLs are
			// retargeted twice: first with the path as given, then with its trailing slash dropped
			// before a closing quote.
			strings_CS.RelativePathCS(sourceRoot, targetRoot, out sourceVirtualPath, out targetVirtualPath);
			if (sourceVirtualPath.Length > 1)
			{
				content = content.Replace("localhost" + sourceVirtualPath.Replace("\\", "/"), "localhost" + targetVirtualPath.Replace("\\", "/"));
				content = content.Replace("localhost" + sourceVirtualPath.Replace("\\", "/").TrimEnd(new char[] { '/' }) + "\"", "localhost" + targetVirtualPath.Replace("\\", "/").TrimEnd(new char[] { '/' }) + "\"");
			}
			// Only .csproj followed by a quote is renamed to .vbproj; ReplaceProjectTypeGuids then
			// rewrites the project type identifiers.
			content = content.Replace(".csproj\"", ".vbproj\"");

			TextHelper.ReplaceProjectTypeGuids(ref content);

			// An empty character array makes TrimStart remove leading white space.
			content = content.TrimStart(new char[0]);

			try
			{
				FileInfo fileInfo = new FileInfo(solutionFiles[index]);
				string targetFile = targetDirectory + "\\" + fileInfo.Name;
				if (File.Exists(targetFile))
				{
					File.SetAttributes(targetFile, FileAttributes.Normal);
				}

				FileStream outputStream = new FileStream(targetFile, FileMode.Create, FileAccess.Write);
				StreamWriter writer = new StreamWriter(outputStream, encoding);
				writer.Write(content);
				writer.Close();
			}
			catch
			{
				MessageBox.Show(Conversion.MainForm, "The file " + solutionFiles[index] + " could not be converted. You'll have to copy and modify this file manually.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			}
		}

		// The pattern *.cs*proj covers both .csproj and .csdproj, and ReplaceEnding maps them to
		// .vbproj and .vbdproj. convertProject gets fresh empty lists for each project.
		string[] projectFiles = Directory.GetFiles(sourceDirectory, "*.cs*proj");
		for (int index = 0; index < projectFiles.Length; index++)
		{
			FileInfo fileInfo = new FileInfo(projectFiles[index]);
			string projectName = fileInfo.Name;
			projectName = strings_CS.ReplaceEnding(projectName, ".csproj", ".vbproj", false);
			projectName = strings_CS.ReplaceEnding(projectName, ".csdproj", ".vbdproj", false);
			string targetProject = targetDirectory + "\\" + projectName;
			int lineCount;
			string projectResult;
			bool projectStatus;
			Instant_VB_CS.Project.convertProject(sourceDirectory, projectFiles[index], targetDirectory, targetProject, true, progressBar, statusLabel, out lineCount, out projectResult, projectOption, new List<string>(), new List<string>(), out projectStatus);
			convertedLineCount += lineCount;
		}

		// Unlike ConvertDirectory, this walk recurses without checking that the target exists.
		string[] subDirectories = Directory.GetDirectories(sourceDirectory);
		for (int index = 0; index < subDirectories.Length; index++)
		{
			string subTarget = subDirectories[index].Replace(sourceRoot, targetRoot);
			ConvertSolutionsAndProjects(subDirectories[index], subTarget, sourceRoot, targetRoot, ref convertedLineCount, progressBar, statusLabel, projectOption);
		}
	}

}
