using System;
using System.IO;
using System.Windows.Forms;
using System.Text;
using System.Collections.Generic;

namespace Instant_VB_CS
{
	/// <summary>
	/// A holder for static members only; the private constructor below keeps it from being created.
	/// </summary>
	class Project
	{
		/// <summary>
		/// convertFiles requires Conversion.DemoLineLimit to equal this value in demo mode; any
		/// other value stops the run before any file is read.
		/// </summary>
		internal const int DEMO_PROJECT_LINE_LIMIT = 1000;
		/// <summary>
		/// First part of the stored-setting section under which a chosen assembly file is
		/// remembered per project folder; all three reference searches build the same section name
		/// from it.
		/// </summary>
		internal const string RESOLVED_ASSEMBLY_FILES_FOLDER_NAME= "Resolved Assembly Files";
		
		/// <summary>
		/// Root namespace read from the project file by the extractFileInfo methods.
		/// </summary>
		internal static string RootNamespace = "";
		/// <summary>
		/// Replacement root namespace. The project cleanups write it only when the wizard's
		/// UseRootNamespace is on, SkipRootNamespace is off and the value is non-empty;
		/// copyAndConvertFiles checks only UseRootNamespace and the length before stripping it from
		/// XAML.
		/// </summary>
		internal static string NewRootNamespace = "";
		/// <summary>
		/// Set by initialize to the opposite of the wizard's UseRootNamespace.
		/// </summary>
		internal static bool SkipRootNamespace = false;
		/// <summary>
		/// Set by the members scan when the files declare namespaces under different roots, so no
		/// common root namespace can be taken off.
		/// </summary>
		internal static bool HasMultipleRootNamespaces = false;

		/// <summary>
		/// Upper-cased paths of every source file converted or copied; upper-casing on both add and
		/// lookup makes the match ignore case. initialize does not clear it, so it keeps growing
		/// across projects until clearCopyFilesList is called.
		/// </summary>
		private static List<string> CopiedFilesList = new List<string>();
		/// <summary>
		/// Name of the destination file being stylized in the fourth pass, empty at all other
		/// times; read through CurrentFileName.
		/// </summary>
		private static string currentFileName = "";
		/// <summary>
		/// Polled after each file in every pass of convertFiles; set through IsConversionCanceled
		/// and cleared in convertProject's finally block.
		/// </summary>
		private static bool ConversionCanceled = false;
		/// <summary>
		/// Format version chosen in convertProject; cleanUpCSharpProject adds the Option elements
		/// only for Schema2008.
		/// </summary>
		internal static ProjectFileSchema ProjFileSchema = ProjectFileSchema.None;
		// Set while a solution's projects are converted: their references to each other name the VB projects.
		internal static bool ConvertingSolutionProjects = false;

		/// <summary>
		/// Versions told apart by convertProject: the two MSBuild kinds by whether a
		/// TargetFrameworkVersion element appears, the two older kinds by whether SchemaVersion is
		/// 1.0.
		/// </summary>
		internal enum ProjectFileSchema
		{
			Schema2002,
			Schema2003,
			Schema2005,
			Schema2008,
			None
		}

		private Project()
		{
		}
		/// <summary>
		/// Any casing of the path works, since it is upper-cased to match the stored entries.
		/// </summary>
		internal static bool projectExistsInModifiableFolder(string filePath)
		{
			return CopiedFilesList.Contains(filePath.ToUpper());
		}
		internal static void clearCopyFilesList()
		{
			CopiedFilesList.Clear();
		}

		/// <summary>
		/// Initialization of project variables.
		/// </summary>
		internal static void initialize()
		{
			RootNamespace = "";
			NewRootNamespace = "";
			// Recomputed from the wizard on every reset, so a change made there applies to the
			// next project.
			SkipRootNamespace = !frmConversionWizard.UseRootNamespace;
			ProjFileSchema = ProjectFileSchema.None;
			// A fresh list per project; the reference searches test it through isAlreadyReferenced
			// and addAssemblyToReferencesList.
			Conversion.AssemblyReferences = null;
			Conversion.AssemblyReferences = new AssemblyReferenceList();
		}

		
		/// <summary>
		/// Reads the older attribute-style format: takes the RootNamespace value, then walks every
		/// RelPath entry and sorts the files that exist into three index-aligned list pairs: .cs
		/// files, ASP.NET files known to AspNetPageConverter, and all others. The subfolder kept
		/// with each file is the RelPath's own folder part, or empty for files at the project root
		/// and for linked files.
		/// </summary>
		private static void extractFileInfoFromVB6Project(ref string content, string sourcePath, List<string> csharpFileList, List<string> csharpRelativeFolderPathList, List<string> fileList, List<string> relativeFolderPathList, List<string> otherFileList, List<string> otherRelativeFolderPathList)
		{
			// Only the first RootNamespace occurrence counts; extractProjectVariableString reads
			// the first quoted value after it.
			int index = content.IndexOf("RootNamespace");
			if (index > -1)
			{
				RootNamespace = extractProjectVariableString(content.Substring(index), "RootNamespace");
			}
		
			// Runs before the searches below, which look for each key followed by a single-spaced
			// " = ".
			Conversion.normalizeEqualsSpacing(ref content, "RelPath");
			Conversion.normalizeEqualsSpacing(ref content, "Link");
			
			int index2 = -1;
			while ((index2 = strings_CS.indexOf(content, "RELPATH = ", index2 + 1)) >= 0)
			{
				// Example: for RelPath = "Forms\Main.cs" the value starts after the key, its space
				// and the opening quote, and ends at the next quote, giving Forms\Main.cs.
				int pathStartIndex = index2 + "RELPATH = ".Length + 1; // plus one skips the leading "
				int pathEndIndex = content.IndexOf("\"", pathStartIndex);
				int pathLength = pathEndIndex - pathStartIndex;
		
				string fileName = content.Substring(pathStartIndex, pathLength);
				string relativeFolderPath = "";
				string relativeSubfolderPath = "";
				
				// parse off directory names if they exist
				int lastBackslashIndex = fileName.LastIndexOf("\\");
				if (lastBackslashIndex >= 0)
				{
					relativeSubfolderPath = fileName.Substring(0, lastBackslashIndex);
					fileName = fileName.Substring(lastBackslashIndex + 1);
					
					relativeFolderPath = sourcePath + "\\" + relativeSubfolderPath;
				}
				else
				{
					// A bare file name may belong to a linked file whose real location is given by
					// a Link attribute; it is taken as a link only if the next Link comes before
					// the next RelPath, or no RelPath follows.
					int nextRelPath = strings_CS.indexOf(content, "RELPATH = ", index2 + 1);
					int nextLink = strings_CS.indexOf(content, "LINK = ", index2);
					
					bool isLink = false;
					
					if (nextLink >= 0)
					{
						if (nextRelPath == -1)
						{
							// next path is a link rather than a RelPath
							isLink = true;
						}
						else if (nextLink < nextRelPath)
						{
							// next link is found before next RelPath
							isLink = true;
						}
						
						if (isLink)
						{
							int linkStartIndex = nextLink + "LINK = ".Length + 1; // plus one skips the leading "
							int linkEndIndex = content.IndexOf("\"", linkStartIndex);
							int linkLength = linkEndIndex - linkStartIndex;
					
							string linkString = content.Substring(linkStartIndex, linkLength);
							
							int linkLastBackslashIndex = linkString.LastIndexOf("\\");
							// The folder part of the link, relative to the project folder, gives
							// the file's real location; the destination subfolder stays empty, so
							// the linked file lands at the destination root.
							string newRelativeFolderPath = linkString.Substring(0,linkLastBackslashIndex);
							
							relativeFolderPath = strings_CS.combinePaths(sourcePath, newRelativeFolderPath);
							
							// mark this link as processed
							content = content.Insert(nextLink + "LINK".Length, " FROM OLD C# PROJ");
						}
					}
					
					if (!isLink)
					{
						relativeFolderPath = sourcePath; // no need to add any directory information because it doesn't exist
					}
				}

				// The folder is accepted with or without a trailing backslash.
				string sourceFileName = "";
				if (relativeFolderPath.EndsWith("\\"))
				{
					sourceFileName = relativeFolderPath + fileName;
				}
				else
				{
					sourceFileName = relativeFolderPath + "\\" + fileName;
				}

				// Entries whose file is missing on disk are dropped without notice.
				if (File.Exists(sourceFileName))
				{
					if (strings_CS.endsWith(fileName, ".CS", true, false))
					{
						csharpFileList.Add(sourceFileName);
						csharpRelativeFolderPathList.Add(relativeSubfolderPath);
					}
					else if (AspNetPageConverter.GetAspNetFileKind(fileName).Length > 0)
					{
						fileList.Add(sourceFileName);
						relativeFolderPathList.Add(relativeSubfolderPath);
					}
					else if (!fileList.Contains(sourceFileName) && !otherFileList.Contains(sourceFileName))
					{
						// Other files are listed once each, even when several entries name the
						// same file.
						otherFileList.Add(sourceFileName);
						otherRelativeFolderPathList.Add(relativeSubfolderPath);
					}
				}
			}
		}

		/// <summary>
		/// Turns the percent escapes used in Include paths back into characters. %25 is replaced
		/// last so an escaped percent sign is not decoded twice: %2528 becomes %28, not an opening
		/// parenthesis.
		/// </summary>
		private static string unescapeVB6ProjFileEscapeChars(string content)
		{
			return content.Replace("%28", "(")
				.Replace("%29", ")")
				.Replace("%3b", ";")
				.Replace("%40", "@")
				.Replace("%24", "$")
				.Replace("&amp;", "&")
				.Replace("%25", "%");
		}

		/// <summary>
		/// Reads the MSBuild format: takes the RootNamespace element, then walks every quoted
		/// Include attribute except those on Reference, Import, AppDesigner and ProjectReference
		/// items, and sorts the files that exist into .cs, ASP.NET or XAML, and other lists. Files
		/// under Properties get My Project as their destination subfolder, matching the Include
		/// rewrite in cleanUpCSharpProject.
		/// </summary>
		private static void extractFileInfoFromCSharpProject(ref string content, string sourcePath, List<string> csharpFileList, List<string> csharpRelativeFolderPathList, List<string> fileList, List<string> relativeFolderPathList, List<string> otherFileList, List<string> otherRelativeFolderPathList)
		{
			int index;

			index = content.IndexOf("<RootNamespace>");
			if (index > -1)
			{
				int projectOptionsClosingTag = content.IndexOf("</RootNamespace>", index);
				
				if (projectOptionsClosingTag < 0)
				{
					projectOptionsClosingTag = content.IndexOf("</RootNamespace>", index);
				}
				
				if (projectOptionsClosingTag > -1)
				{
					int startIndex = index + "<RootNamespace>".Length;
					int pathLength = projectOptionsClosingTag - startIndex;
					// The value between the tags is trimmed, so surrounding spaces and line breaks
					// are dropped.
					RootNamespace = content.Substring(startIndex, pathLength).Trim();
				}
			}
			
			Conversion.normalizeAttributeSpacing(ref content, "Include");
			
			int index2 = -1;
			while ((index2 = strings_CS.indexOf(content, "Include=", index2 + 1)) >= 0)
			{
				// The element name before Include decides whether the match is a file item;
				// reference, import, designer-folder and project-reference items are not collected
				// here.
				string prevText = strings_CS.getTextBeforeIndex(content.Substring(0, index2));
				
				if (strings_CS.equalsIgnoreCase(prevText, "Reference")
				|| strings_CS.equalsIgnoreCase(prevText, "Import")
				|| strings_CS.equalsIgnoreCase(prevText, "AppDesigner")
				|| strings_CS.equalsIgnoreCase(prevText, "ProjectReference"))
				{
					continue;
				}
				
				int startIndex = index2 + "Include=".Length + 1;
				
				// Only an attribute whose value starts with a quote right after the equals sign is
				// read; unquoted ones are skipped.
				if (startIndex - 1 != content.IndexOf("\"", startIndex - 1))
				{
					continue;
				}
				
				int endIndex = content.IndexOf("\"", startIndex);
				int length = endIndex - startIndex;
		
				string filename = content.Substring(startIndex, length);
				// One Include may hold several paths separated by semicolons; each is handled on
				// its own.
				string[] filenameSplit = filename.Split(new char[]{';'});
				foreach (string item in filenameSplit)
				{
					string lastItem = item.Trim();
					string includeFileRelPathParsedOffFile = "";
					string lastItemRelPath = "";

					// parse off pathnames if they exist
					int lastBackslashIndex = lastItem.LastIndexOf("\\");
					if (lastBackslashIndex >= 0)
					{
						lastItemRelPath = lastItem.Substring(0, lastBackslashIndex);
						lastItem = lastItem.Substring(lastBackslashIndex + 1);
						includeFileRelPathParsedOffFile = sourcePath + "\\" + lastItemRelPath;
					}
					else
					{
						includeFileRelPathParsedOffFile = sourcePath;
					}
					
					string sourceFileName = "";
					if (includeFileRelPathParsedOffFile.EndsWith("\\"))
					{
						sourceFileName = includeFileRelPathParsedOffFile + lastItem;
					}
					else
					{
						sourceFileName = includeFileRelPathParsedOffFile + "\\" + lastItem;
					}				

					// A name that is missing as written is retried with escapes decoded, and the
					// decoded subfolder is used for the destination too; for a%28b%29.cs the retry
					// looks for a(b).cs.
					if (!File.Exists(sourceFileName))
					{
						sourceFileName = unescapeVB6ProjFileEscapeChars(sourceFileName);
						lastItemRelPath = unescapeVB6ProjFileEscapeChars(lastItemRelPath);
					}
					
					string lastItemReplacement = lastItemRelPath;

					// Example: Properties\AssemblyInfo.cs gets the subfolder My Project, and
					// Properties\Sub\x.resx gets My Project\Sub.
					if (lastItemReplacement == "Properties")
					{
						lastItemReplacement = "My Project";
					}
					else if (lastItemReplacement.StartsWith("Properties\\"))
					{
						lastItemReplacement = lastItemReplacement.Replace("Properties\\", "My Project\\");
					}
					
					if (File.Exists(sourceFileName))
					{
						if (strings_CS.endsWith(lastItem, ".CS", true, false))
						{
							csharpFileList.Add(sourceFileName);
							csharpRelativeFolderPathList.Add(lastItemReplacement);
						}
						else if (AspNetPageConverter.GetAspNetFileKind(lastItem).Length > 0)
						{
							fileList.Add(sourceFileName);
							relativeFolderPathList.Add(lastItemReplacement);
						}
						else if (strings_CS.endsWith(lastItem, ".XAML", true, false))
						{
							// XAML files go into the same list as ASP.NET files, so
							// copyAndConvertFiles strips the new root namespace from x:Class and
							// renames App.xaml.
							fileList.Add(sourceFileName);
							relativeFolderPathList.Add(lastItemReplacement);
						}
						else if (!fileList.Contains(sourceFileName) && !otherFileList.Contains(sourceFileName))
						{
							otherFileList.Add(sourceFileName);
							otherRelativeFolderPathList.Add(lastItemReplacement);
						}
					}
				}
			}
		}

		/// <summary>
		/// Converts one project end to end. The order matters: references are gathered and may be
		/// resolved in a dialog before any output, the destination bin folder is cleared, files are
		/// listed, the .cs files are converted, and only when some lines were converted are the
		/// project file, supporting files and other files written and the run logged.
		/// sourceFileList and destinationFileList receive the .cs paths and their .vb destinations
		/// for the caller; conversionCanceled is set only when a pass stopped on cancel, after
		/// which this project's converted files are deleted.
		/// </summary>
		internal static void convertProject(string projectFolderPath, string projectFilePath, string destinationFolder, string destinationProjectFilePath, bool convertingSolution, ProgressBar progressBar, Label fileNameLabel, out int linesConverted, out string webUrl, bool suppressReferencePrompt, List<string> sourceFileList, List<string> destinationFileList, out bool conversionCanceled)
		{
			webUrl = "";
			linesConverted = 0;
			conversionCanceled = false;

			// The project is read with the system default encoding and written back the same way
			// at the end.
			FileStream inStream = new FileStream(projectFilePath, FileMode.Open, FileAccess.Read);
			StreamReader reader = new StreamReader(inStream, Encoding.Default);
			string content = reader.ReadToEnd();
			reader.Close();

			// A quote directly before a closing Package tag is removed before any parsing.
			content = content.Replace("\"</Package>", "</Package>");
			
			// A file without a VisualStudioProject element is taken as MSBuild format; every later
			// choice between the two parser and cleanup pairs follows this flag.
			bool isVS2005Project = strings_CS.indexOf(content, "<VisualStudioProject", 0, true, false) == -1;
			
			// The per-user settings file beside the project supplies reference paths and is later
			// copied and converted with the supporting files.
			string projectUserFilePath = projectFilePath + ".user";
			bool projectUserFileExists = File.Exists(projectUserFilePath);

			List<AssemblyReferenceList.AssemblyReference> referenceList = new List<AssemblyReferenceList.AssemblyReference>();
			if (isVS2005Project)
			{
				List<string> referencePathList = new List<string>();
				if (projectUserFileExists)
				{
					parseBinFolderFromReferencePaths(projectUserFilePath, referencePathList); // add paths from references paths chosen in project settings
				}
				
				parseReferencePathsFromProjectFile(projectFolderPath, content, referenceList, referencePathList);
			}
			else
			{
				parseReferencePathsFromVB6ProjectFile(projectFolderPath, content, referenceList);
			}

			// If the form clears continueConversion, this return happens before
			// BusyCursor.Add, so the finally block below has nothing to undo.
			if (referenceList.Count > 0 && !suppressReferencePrompt)
			{
				bool continueConversion = true;
				FileInfo projectFileInfo = new FileInfo(projectFilePath);
				string projectFileName = projectFileInfo.Name;
				// The dialog takes the collected references and reports through continueConversion
				// whether to go on; a false answer returns with nothing written and
				// conversionCanceled still false.
				new frmAssemblyResolution(Conversion.MainForm, projectFolderPath, projectFileName, referenceList, ref continueConversion);
				if (!continueConversion)
				{
					return;
				}
			}

			try
			{
				BusyCursor.Add();
				// The session folders are set before any file is converted or copied.
				ConversionSession.DestinationFolder = destinationFolder;
				ConversionSession.SourceFolder = projectFolderPath;

				// Any existing destination bin folder is deleted with its contents; a failure to
				// delete is ignored and conversion goes on.
				if (Directory.Exists(destinationFolder + "\\bin"))
				{
					try
					{
						Directory.Delete(destinationFolder + "\\bin", true);
					}
					catch
					{
					}
				}

				if (isVS2005Project)
				{
					if (strings_CS.indexOf(content, "TargetFrameworkVersion", 0) > -1)
					{
						ProjFileSchema = ProjectFileSchema.Schema2008;
					}
					else
					{
						ProjFileSchema = ProjectFileSchema.Schema2005;
					}
				}
				else if (strings_CS.indexOf(content, "SchemaVersion = \"1.0\"", 0) > -1 || strings_CS.indexOf(content, "SchemaVersion=\"1.0\"", 0) > -1)
				{
					ProjFileSchema = ProjectFileSchema.Schema2002;
				}
				else
				{
					ProjFileSchema = ProjectFileSchema.Schema2003;
				}

				List<string> csharpFileList = new List<string>();
				List<string> csharpRelativeFolderPathList = new List<string>();
				List<string> fileList = new List<string>();
				List<string> relativeFolderPathList = new List<string>();
				List<string> otherFileList = new List<string>();
				List<string> otherRelativeFolderPathList = new List<string>();

				// Supporting files at fixed locations are added first with an empty subfolder, so
				// they go to the destination root; the parsers then append the project's own
				// entries.
				if (projectUserFileExists)
				{
					fileList.Add(projectUserFilePath);
					relativeFolderPathList.Add("");
				}

				string webInfoFilePath = projectFilePath + ".webinfo";
				if (File.Exists(webInfoFilePath))
				{
					fileList.Add(webInfoFilePath);
					relativeFolderPathList.Add("");
				}

				string webConfigFilePath = projectFolderPath + "\\Web.config";
				if (File.Exists(webConfigFilePath))
				{
					fileList.Add(webConfigFilePath);
					relativeFolderPathList.Add("");
				}

				string appConfigFilePath = projectFolderPath + "\\app.config";
				if (File.Exists(appConfigFilePath))
				{
					fileList.Add(appConfigFilePath);
					relativeFolderPathList.Add("");
				}

				if (isVS2005Project)
				{
					extractFileInfoFromCSharpProject(ref content, projectFolderPath, csharpFileList, csharpRelativeFolderPathList, fileList, relativeFolderPathList, otherFileList, otherRelativeFolderPathList);
				}
				else
				{
					extractFileInfoFromVB6Project(ref content, projectFolderPath, csharpFileList, csharpRelativeFolderPathList, fileList, relativeFolderPathList, otherFileList, otherRelativeFolderPathList);
				}

				// Destination paths are computed here without creating folders; convertFiles
				// creates them in its first pass.
				for (int i = 0; i < csharpFileList.Count; i++)
				{
					sourceFileList.Add(csharpFileList[i]);
					FileInfo fi = new FileInfo(csharpFileList[i]);
					destinationFileList.Add(getDestinationFilePath(fi.Name, destinationFolder, csharpRelativeFolderPathList[i], false));
				}

				// Counter snapshots taken before conversion, so the log below records only this
				// project's lines, errors and warnings.
				int linesBefore = ConversionStatistics.LineCount;
				int warningsBefore = comment_tag.ErrorCount;
				int notesBefore = comment_tag.WarningCount;

				if (csharpFileList.Count > 0)
				{
					// convertFiles returns early on a line limit or on cancel; when a limit stops
					// it, linesConverted stays 0, which later skips writing this project.
					convertFiles(csharpFileList, destinationFolder, out linesConverted, csharpRelativeFolderPathList, convertingSolution, progressBar, fileNameLabel);
					if (ConversionCanceled)
					{
						conversionCanceled = true;
						// On cancel, every destination file listed for this project is deleted,
						// including ones written before the cancel.
						deleteConvertedFiles(csharpFileList, destinationFolder, csharpRelativeFolderPathList);
						return;
					}
				}
				else
				{
					// With no .cs files, a message is shown, linesConverted stays 0 and so nothing
					// for this project is written.
					FileInfo projectFileInfo = new FileInfo(projectFilePath);
					MessageBox.Show(Conversion.MainForm, "The .cs code files could not be parsed from the project file (" + projectFileInfo.Name + "). Contact Brightline Labs Inc. (support@brightline.example)", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
				}

				if (isVS2005Project)
				{
					// Inside a solution, .csproj references in the project text become .vbproj
					// through the cleanup's .cs renaming loop.
					cleanUpCSharpProject(ref content, convertingSolution || ConvertingSolutionProjects);
				}
				else
				{
					cleanUpVB6Project(ref content);
				}

				// The project file, supporting files and other files are written only when at
				// least one line was converted.
				if (linesConverted > 0)
				{
					FileStream outStream = new FileStream(destinationProjectFilePath, FileMode.Create, FileAccess.Write);
					StreamWriter writer = new StreamWriter(outStream, Encoding.Default);
					writer.Write(content);
					writer.Close();

					// webUrl comes from a .webinfo file when one was listed; otherwise it stays
					// empty.
					copyAndConvertFiles(fileList, destinationFolder, projectFolderPath, relativeFolderPathList, out webUrl);

					if (otherFileList.Count > 0)
					{
						copyOtherFiles(otherFileList, destinationFolder, otherRelativeFolderPathList, progressBar, fileNameLabel);
					}

					ConversionSession.logProjectConversion(destinationProjectFilePath, ConversionStatistics.LineCount - linesBefore, comment_tag.ErrorCount - warningsBefore, comment_tag.WarningCount - notesBefore);
				}
			}
			finally
			{
				// Runs on every exit after the reference prompt, including cancel returns and
				// exceptions, so the next project starts with a cleared cancel flag, default
				// namespace settings, no schema and an empty reference list.
				ConversionCanceled = false;
				initialize();
				BusyCursor.Remove();
			}
		}

		private static bool isAlreadyReferenced(string assemblyName, bool isCom)
		{
			if (Conversion.AssemblyReferences.contains(assemblyName, isCom))
			{
				return true;
			}
			
			return false;
		}

		/// <summary>
		/// found is true whenever the file exists, even when nothing is added because the file is
		/// already in Conversion.AssemblyReferences.
		/// </summary>
		private static void addAssemblyToReferencesList(string filePath, string assemblyName, List<AssemblyReferenceList.AssemblyReference> referenceList, out bool found, bool isCom)
		{
			// The shared list is checked by file path, while the new entry carries only the
			// assembly name.
			if (File.Exists(filePath))
			{
				found = true;
				if (!Conversion.AssemblyReferences.contains(filePath, isCom))
				{
					AssemblyReferenceList.AssemblyReference assemblyRef = new AssemblyReferenceList.AssemblyReference();
					assemblyRef.Name = assemblyName;
					referenceList.Add(assemblyRef);
				}
			}
			else
			{
				found = false;
			}
		}
		
		/// <summary>
		/// Returns the first quoted value after key followed by " =", trimmed, or an empty string
		/// when no complete quoted pair follows. Example: for key RootNamespace and the text
		/// RootNamespace = "MyApp" it returns MyApp. Spacing is normalized on the local copy only,
		/// so the caller's string is unchanged.
		/// </summary>
		private static string extractProjectVariableString(string content, string key)
		{
			Conversion.normalizeEqualsSpacing(ref content, key);
			
			int keyIndex = content.IndexOf(key + " =", 0);
			int startIndex = content.IndexOf("\"", keyIndex);
			
			if (startIndex > -1)
			{
				int endIndex = content.IndexOf("\"", startIndex + 1);
				
				if (endIndex > startIndex)
				{
					return content.Substring(startIndex + 1, endIndex - startIndex - 1).Trim();
				}
			}
			
			return "";
		}
		
		/// <summary>
		/// Reads the first ReferencePath element of the per-user settings file and appends each
		/// listed folder that exists, without its trailing backslash and without duplicates.
		/// Example: a value of lib\;shared adds lib and shared if both exist. Any read or parse
		/// error is swallowed and leaves the list as filled so far.
		/// </summary>
		private static void parseBinFolderFromReferencePaths(string path, List<string> binFolderPathList)
		{
			FileStream inStream = null;
			StreamReader reader = null;
			
			try
			{
				inStream = new FileStream(path, FileMode.Open, FileAccess.Read);
				reader = new StreamReader(inStream, Encoding.Default);
				string content = reader.ReadToEnd();  
				
				int index = content.IndexOf("<ReferencePath>");
			
				if (index > -1)
				{
					int startIndex = index + "<ReferencePath>".Length;
					int endIndex = content.IndexOf("</ReferencePath>", index);
					
					if (endIndex > startIndex)
					{
						string pathStr = content.Substring(startIndex, endIndex - startIndex).Trim();
						if (pathStr.Length > 0)
						{
							foreach (string pathItem in strings_CS.split(pathStr, ';'))
							{
								string path_item_trimmedEnd = pathItem.Trim().TrimEnd('\\');
								if (Directory.Exists(path_item_trimmedEnd) && !binFolderPathList.Contains(path_item_trimmedEnd))
								{
									binFolderPathList.Add(path_item_trimmedEnd);
								}
							}
						}
					}
				}
			}
			catch
			{
			}
			finally
			{
				// Closing the reader also closes the file stream beneath it.
				if (reader != null)
				{
					reader.Close();
				}
			}
		}
		
		/// <summary>
		/// Framework assemblies are never offered for resolution: System and System.* names,
		/// mscorlib and Microsoft.VisualBasic names through the strings_CS checks, and the three
		/// WPF assemblies by exact name.
		/// </summary>
		private static bool isMSReference(string assemblyName)
		{
			if (strings_CS.equalsIgnoreCase(assemblyName, "SYSTEM") ||
				strings_CS.startsWith(assemblyName, "SYSTEM.", true, false) ||
				strings_CS.startsWith(assemblyName, "MSCORLIB", true, false) ||
				strings_CS.startsWith(assemblyName, "MICROSOFT.VISUALBASIC", true, false) || 
				assemblyName == "WindowsBase" ||
				assemblyName == "PresentationCore" ||
				assemblyName == "PresentationFramework" )
			{
				return true;
			}
			
			return false;
		}
		
		/// <summary>
		/// Collects the non-framework references of an MSBuild project file and looks for their assemblies.
		/// </summary>
		/// <param name="projectFolderPath">Path of folder that contains the project file</param>
		/// <param name="content">Contents of the project file</param>
		/// <param name="referenceList">Receives the references</param>
		/// <param name="referencePathList">Reference path list</param>
		private static void parseReferencePathsFromProjectFile(string projectFolderPath, string content, List<AssemblyReferenceList.AssemblyReference> referenceList, List<string> referencePathList)
		{
			// Each build output folder is checked once up front; the Debug subfolders count only
			// when their parent folder exists.
			string binfolderOfThisProj = projectFolderPath + "\\bin";
			bool hasBinfolderOfThisProj = Directory.Exists(binfolderOfThisProj);

			string debugBinfolderOfThisProj = projectFolderPath + "\\bin\\Debug";
			bool hasDebugBinfolderOfThisProj = hasBinfolderOfThisProj && Directory.Exists(debugBinfolderOfThisProj);
		
			string objfolderOfThisProj = projectFolderPath + "\\obj";
			bool hasObjfolderOfThisProj = Directory.Exists(objfolderOfThisProj);
			
			string debugObjfolderOfThisProj = projectFolderPath + "\\obj\\Debug";
			bool hasDebugObjfolderOfThisProj = hasObjfolderOfThisProj && Directory.Exists(debugObjfolderOfThisProj);
			
			int index = -1;
			int nextStartIndex = -1;
			// Plain references are matched first; only once none remains after the current
			// position does the search turn to COM references from that position, so
			// nextStartIndex always moves forward and the loop ends.
			while ((index = strings_CS.indexOf(content, "<Reference Include", nextStartIndex + 1)) > -1 || (index = strings_CS.indexOf(content, "<COMReference Include", nextStartIndex + 1)) > -1)
			{
				nextStartIndex = index;
				
				string assemblyName;
				bool isCom;
				
				if (strings_CS.startsWith(content.Substring(index), "<Reference Include"))
				{
					assemblyName = extractProjectVariableString(content.Substring(index), "<Reference Include");
					isCom = false;
				}
				else
				{
					assemblyName = extractProjectVariableString(content.Substring(index), "<COMReference Include");
					isCom = true;
				}

				if (isMSReference(assemblyName))
				{
					continue;
				}

				// A known assembly is skipped only when the shared list already holds it.
				if (Conversion.IsKnownAssembly(assemblyName) && isAlreadyReferenced(assemblyName, isCom))
				{
					continue;
				}
					
				// handle cases where projects have "Include" strings with comma-delimited full names
				int commaIndex = assemblyName.IndexOf(',');
				if (commaIndex > -1)
				{
					// Example: Foo, Culture=neutral becomes Foo.
					assemblyName = assemblyName.Substring(0, commaIndex).Trim();
				}

				string dllFile_interopPrefixIfNeeded;
				// A COM reference is looked for as its interop wrapper, such as Interop.Foo.dll;
				// any other as Foo.dll.
				if (isCom)
				{
					dllFile_interopPrefixIfNeeded = "Interop." + assemblyName + ".dll";
				}
				else
				{
					dllFile_interopPrefixIfNeeded = assemblyName + ".dll";
				}
				
				// Search order: each user reference path, then obj, obj\Debug, bin, bin\Debug, the
				// session ReferenceFolder and the path saved for this project folder; the first
				// existing file ends the search for this reference.
				bool assemblyFound = false;
				foreach (string binFolder in referencePathList)
				{
					string sourceFilePath = binFolder + "\\" + dllFile_interopPrefixIfNeeded;
					
					bool found;
					addAssemblyToReferencesList(sourceFilePath, assemblyName, referenceList, out found, isCom);
					if (found)
					{
						assemblyFound = true;
						break; // stop looping more referencePaths because we've found the correct assembly
					}
				}
				
				if (!assemblyFound)
				{
					if (hasObjfolderOfThisProj)
					{
						string sourceFilePath = objfolderOfThisProj + "\\" + dllFile_interopPrefixIfNeeded;
						bool found;
						addAssemblyToReferencesList(sourceFilePath, assemblyName, referenceList, out found, isCom);
						if (found)
						{
							continue;
						}
						
						if (hasDebugObjfolderOfThisProj)
						{
							sourceFilePath = debugObjfolderOfThisProj + "\\" + dllFile_interopPrefixIfNeeded;
							addAssemblyToReferencesList(sourceFilePath, assemblyName, referenceList, out found, isCom);
							if (found)
							{
								continue;
							}
						}
					}
					
					if (hasBinfolderOfThisProj)
					{
						string sourceFilePath = binfolderOfThisProj + "\\" + dllFile_interopPrefixIfNeeded;
						bool found;
						addAssemblyToReferencesList(sourceFilePath, assemblyName, referenceList, out found, isCom);
						if (found)
						{
							continue;
						}

						if (hasDebugBinfolderOfThisProj)
						{
							sourceFilePath = debugBinfolderOfThisProj + "\\" + dllFile_interopPrefixIfNeeded;
							addAssemblyToReferencesList(sourceFilePath, assemblyName, referenceList, out found, isCom);
							if (found)
							{
								continue;
							}
						}
					}
					
					if (ConversionSession.ReferenceFolder.Length > 0)
					{
						string sourceFilePath = ConversionSession.ReferenceFolder + "\\" + dllFile_interopPrefixIfNeeded;
						bool found;
						addAssemblyToReferencesList(sourceFilePath, assemblyName, referenceList, out found, isCom);
						if (found)
						{
							continue;
						}
					}
					
					// The section name is the folder constant, one backslash, then the project
					// folder with its backslashes turned to slashes, so the folder path stays a
					// single segment after that separator.
					string relativeSavePath = RESOLVED_ASSEMBLY_FILES_FOLDER_NAME + "\\" + projectFolderPath.Replace("\\", "/");
					string assemblyFile = RegistryStore.GetSetting("Instant VB", relativeSavePath, assemblyName, "");
					if (assemblyFile.Length > 0)
					{
						bool found;
						addAssemblyToReferencesList(assemblyFile, assemblyName, referenceList, out found, isCom);
						if (found)
						{
							continue;
						}
					}
					
					// When nothing was found anywhere, an entry with the name and COM kind is
					// added, unless the shared list already has the assembly.
					if (!isAlreadyReferenced(assemblyName, isCom))
					{
						AssemblyReferenceList.AssemblyReference assemblyRef = new AssemblyReferenceList.AssemblyReference();
						assemblyRef.Name = assemblyName;
						assemblyRef.IsCom = isCom;
						referenceList.Add(assemblyRef);
					}
				}
			}
			
			// Project references are read next from each ProjectReference element's Name child and
			// looked for as Name.dll in the same folders, without the user reference paths; when
			// none holds it, an entry carrying ProjectName is added.
			index = -1;
			while ((index = strings_CS.indexOf(content, "<ProjectReference Include", index + 1)) > -1)
			{
				// An element without a closing tag, or without a non-empty Name, is skipped.
				int endIndex = strings_CS.indexOf(content, "</ProjectReference>", index);

				if (endIndex != -1)
				{
					string projText = content.Substring(index, endIndex - index);

					int indexName = strings_CS.indexOf(projText, "<Name>", 0);

					if (indexName != -1)
					{
						int endIndexName = strings_CS.indexOf(projText, "</Name>", indexName);
	
						if (endIndexName != -1)
						{
							int startIndexName = indexName + "<Name>".Length;
							string assemblyName = projText.Substring(startIndexName, endIndexName - startIndexName);
		
							if (assemblyName.Length != 0)
							{
								string dllFile = assemblyName + ".dll";
	
								if (hasObjfolderOfThisProj)
								{
									string sourceFilePath = objfolderOfThisProj + "\\" + dllFile;
									bool found;
									addAssemblyToReferencesList(sourceFilePath, assemblyName, referenceList, out found, false);
									if (found)
									{
										continue;
									}
	
									if (hasDebugObjfolderOfThisProj)
									{
										sourceFilePath = debugObjfolderOfThisProj + "\\" + dllFile;
										addAssemblyToReferencesList(sourceFilePath, assemblyName, referenceList, out found, false);
										if (found)
										{
											continue;
										}
									}
								}
								
								if (hasBinfolderOfThisProj)
								{
									string sourceFilePath = binfolderOfThisProj + "\\" + dllFile;
									bool found;
									addAssemblyToReferencesList(sourceFilePath, assemblyName, referenceList, out found, false);
									if (found)
									{
										continue;
									}
	
									if (hasDebugBinfolderOfThisProj)
									{
										sourceFilePath = debugBinfolderOfThisProj + "\\" + dllFile;
										addAssemblyToReferencesList(sourceFilePath, assemblyName, referenceList, out found, false);
										if (found)
										{
											continue;
										}
									}
								}
	
								if (ConversionSession.ReferenceFolder.Length > 0)
								{
									string sourceFilePath = ConversionSession.ReferenceFolder + "\\" + dllFile;
									bool found;
									addAssemblyToReferencesList(sourceFilePath, assemblyName, referenceList, out found, false);
									if (found)
									{
										continue;
									}
								}
								
								string relativeSavePath = RESOLVED_ASSEMBLY_FILES_FOLDER_NAME + "\\" + projectFolderPath.Replace("\\", "/");
		
								string assemblyFile = RegistryStore.GetSetting("Instant VB", relativeSavePath, assemblyName, "");
								if (assemblyFile.Length > 0)
								{
									bool found;
									addAssemblyToReferencesList(assemblyFile, assemblyName, referenceList, out found, false);
									if (found)
									{
										continue;
									}
								}
		
								AssemblyReferenceList.AssemblyReference assemblyRef = new AssemblyReferenceList.AssemblyReference();
								assemblyRef.ProjectName = assemblyName;
								referenceList.Add(assemblyRef);
							}
						}
					}
				}
			}
		}
		
		/// <summary>
		/// Reads the References section of the older format. Each Reference element up to its /&gt;
		/// is one of three kinds: an AssemblyName attribute makes an assembly reference, a Project
		/// mention without Guid makes a project reference by Name, and a Guid without Project makes
		/// a COM reference looked for as Interop.Name.dll; a reference with both or neither is
		/// skipped. Each is looked for through addFoundAssemblyFromProjectFolders, and an
		/// unresolved one is added to referenceList.
		/// </summary>
		private static void parseReferencePathsFromVB6ProjectFile(string projectFolderPath, string content, List<AssemblyReferenceList.AssemblyReference> referenceList)
		{
			int referencesTagStartIndex = strings_CS.indexOf(content, "<References>", 0);
			if (referencesTagStartIndex == -1)
			{
				return; // no reference are included in this project
			}
			
			int referencesTagStopIndex = strings_CS.indexOf(content, "</References>", referencesTagStartIndex);
			if (referencesTagStopIndex == -1)
			{
				return; // no reference are included in this project
			}

			// Folder checks are made once and shared by every reference; bin\Debug counts only
			// when bin exists.
			string fileBinFolder = projectFolderPath + "\\bin";
			bool fileBinFolderExists = Directory.Exists(fileBinFolder);
		
			string fileBinDebugFolder = projectFolderPath + "\\bin\\Debug";
			bool fileBinDebugFolderExists = fileBinFolderExists && Directory.Exists(fileBinDebugFolder);
		
			string objFolder = projectFolderPath + "\\obj";
			bool objFolderExists = Directory.Exists(objFolder);

			string referencesSectionString = content.Substring(referencesTagStartIndex, referencesTagStopIndex - referencesTagStartIndex);
			Conversion.normalizeEqualsSpacing(ref referencesSectionString, "AssemblyName");
			Conversion.normalizeEqualsSpacing(ref referencesSectionString, "Name");
			
			int nextStartIndex = -1;
			while ((nextStartIndex = strings_CS.indexOf(referencesSectionString, "<Reference", nextStartIndex + 1)) > -1)
			{
				// A Reference without a closing /> is skipped.
				int thisEndIndex = strings_CS.indexOf(referencesSectionString, "/>", nextStartIndex);
				
				if (thisEndIndex != -1)
				{
					string thisReference = referencesSectionString.Substring(nextStartIndex, thisEndIndex - nextStartIndex);

					string nameIndexToken = "AssemblyName = \"";
					int indexName = strings_CS.indexOf(thisReference, nameIndexToken, 0);
					if (indexName > -1)
					{
						// endIndexName lands on the opening quote of the value, so the name runs
						// from the next character to the next quote; AssemblyName = "Foo" gives
						// Foo.
						int endIndexName = indexName + nameIndexToken.Length - 1;
					
						int closingQuoteIndex = thisReference.IndexOf("\"", endIndexName + 1);
						string assemblyName = thisReference.Substring(endIndexName + 1, closingQuoteIndex - endIndexName - 1);
						// Framework assemblies are skipped, as are known assemblies already in the
						// shared list.
						if (!isMSReference(assemblyName) && (!Conversion.IsKnownAssembly(assemblyName) || !isAlreadyReferenced(assemblyName, false)))
						{
							// handle cases where projects have "Include" strings with comma-delimited full names
							int commaIndex = assemblyName.IndexOf(',');
							if (commaIndex > -1)
							{
								assemblyName = assemblyName.Substring(0, commaIndex).Trim();
							}

							string dllFile = assemblyName + ".dll";

							if (addFoundAssemblyFromProjectFolders(projectFolderPath, objFolder, objFolderExists, fileBinFolder, fileBinFolderExists, fileBinDebugFolder, fileBinDebugFolderExists, dllFile, assemblyName, referenceList, false))
							{
								continue;
							}

							// An unresolved assembly is added only when the shared list does not
							// already hold it.
							if (!isAlreadyReferenced(assemblyName, false))
							{
								AssemblyReferenceList.AssemblyReference assemblyRef = new AssemblyReferenceList.AssemblyReference();
								assemblyRef.Name = assemblyName;
								assemblyRef.IsCom = false;
								referenceList.Add(assemblyRef);
							}
						}
					}
					else if (strings_CS.indexOf(thisReference, "Project", 0) > -1 && strings_CS.indexOf(thisReference, "Guid", 0) == -1)
					{
						string projectNameToken = "Name = \"";
						int projectNameIndex = strings_CS.indexOf(thisReference, projectNameToken, 0);
						if (projectNameIndex > -1)
						{
							int valueStartIndex = projectNameIndex + projectNameToken.Length - 1;
							int closingQuoteIndex = thisReference.IndexOf("\"", valueStartIndex + 1);
							string projectName = thisReference.Substring(valueStartIndex + 1, closingQuoteIndex - valueStartIndex - 1);
							string dllFile = projectName + ".dll";

							if (addFoundAssemblyFromProjectFolders(projectFolderPath, objFolder, objFolderExists, fileBinFolder, fileBinFolderExists, fileBinDebugFolder, fileBinDebugFolderExists, dllFile, projectName, referenceList, false))
							{
								continue;
							}

							AssemblyReferenceList.AssemblyReference assemblyRef = new AssemblyReferenceList.AssemblyReference();
							assemblyRef.ProjectName = projectName;
							assemblyRef.IsCom = false;
							referenceList.Add(assemblyRef);
						}
					}
					else if (strings_CS.indexOf(thisReference, "Project", 0) == -1 && strings_CS.indexOf(thisReference, "Guid", 0) > -1)
					{
						string comNameToken = "Name = \"";
						int comNameIndex = strings_CS.indexOf(thisReference, comNameToken, 0);
						if (comNameIndex > -1)
						{
							int valueStartIndex = comNameIndex + comNameToken.Length - 1;
							int closingQuoteIndex = thisReference.IndexOf("\"", valueStartIndex + 1);
							// Example: Name = "Foo" gives Interop.Foo, looked for as
							// Interop.Foo.dll.
							string interopName = "Interop." + thisReference.Substring(valueStartIndex + 1, closingQuoteIndex - valueStartIndex - 1);
							string dllFile = interopName + ".dll";

							if (addFoundAssemblyFromProjectFolders(projectFolderPath, objFolder, objFolderExists, fileBinFolder, fileBinFolderExists, fileBinDebugFolder, fileBinDebugFolderExists, dllFile, interopName, referenceList, true))
							{
								continue;
							}

							AssemblyReferenceList.AssemblyReference assemblyRef = new AssemblyReferenceList.AssemblyReference();
							assemblyRef.Name = interopName;
							assemblyRef.IsCom = true;
							referenceList.Add(assemblyRef);
						}
					}
				}
			}
		}

		/// <summary>
		/// Looks for dllFile in obj, bin, bin\Debug, the session ReferenceFolder and finally the
		/// path saved for this project folder, and returns true at the first existing file, which
		/// addAssemblyToReferencesList adds unless the shared list has it. Unlike the MSBuild
		/// search, obj\Debug is not checked.
		/// </summary>
		private static bool addFoundAssemblyFromProjectFolders(string projectFolderPath, string objFolder, bool objFolderExists, string binFolder, bool binFolderExists, string binDebugFolder, bool binDebugFolderExists, string dllFile, string assemblyName, List<AssemblyReferenceList.AssemblyReference> referenceList, bool isCom)
		{
			bool found;

			if (objFolderExists)
			{
				addAssemblyToReferencesList(objFolder + "\\" + dllFile, assemblyName, referenceList, out found, isCom);
				if (found)
				{
					return true;
				}
			}

			if (binFolderExists)
			{
				addAssemblyToReferencesList(binFolder + "\\" + dllFile, assemblyName, referenceList, out found, isCom);
				if (found)
				{
					return true;
				}

				if (binDebugFolderExists)
				{
					addAssemblyToReferencesList(binDebugFolder + "\\" + dllFile, assemblyName, referenceList, out found, isCom);
					if (found)
					{
						return true;
					}
				}
			}

			if (ConversionSession.ReferenceFolder.Length > 0)
			{
				addAssemblyToReferencesList(ConversionSession.ReferenceFolder + "\\" + dllFile, assemblyName, referenceList, out found, isCom);
				if (found)
				{
					return true;
				}
			}

			string relativeSavePath = RESOLVED_ASSEMBLY_FILES_FOLDER_NAME + "\\" + projectFolderPath.Replace("\\", "/");
			string assemblyFile = RegistryStore.GetSetting("Instant VB", relativeSavePath, assemblyName, "");
			if (assemblyFile.Length > 0)
			{
				addAssemblyToReferencesList(assemblyFile, assemblyName, referenceList, out found, isCom);
				if (found)
				{
					return true;
				}
			}

			return false;
		}

		/// <summary>
		/// Non-empty only while the fourth pass stylizes a file, when it holds that destination
		/// file's name.
		/// </summary>
		internal static string CurrentFileName
		{
			get
			{
				return currentFileName;
			}
		}
		
		/// <summary>
		/// Rewrites an MSBuild C# project line by line into its VB form: drops C#-only elements,
		/// splits DefineConstants into DefineDebug, DefineTrace and VB-style constants, sets or
		/// clears RootNamespace, fixes StartupObject and DocumentationFile, renames .cs files,
		/// Properties and App.xaml, and for Schema2008 adds Option elements. A line that throws is
		/// kept as read, end-trimmed.
		/// </summary>
		private static void cleanUpCSharpProject(ref string content, bool convertingSolution)
		{
			StringBuilder sb = new StringBuilder();
			bool isPocketPCProject = false;

			// Lines are split on line feeds only and each is end-trimmed, which also drops a
			// trailing carriage return; output is rejoined with NEW_LINE.
			string[] lines = content.Split(new char[] { '\n' });
			for (int lineIndex = 0; lineIndex < lines.Length; lineIndex++)
			{
				string cleanedUpLine = lines[lineIndex].TrimEnd();
				string lineTrimmedEnd = cleanedUpLine;

				try
				{
					// remove unnecessary XML lines
					if (strings_CS.startsWith(cleanedUpLine.Trim(), "</DEFINECONSTANTS>"))
						continue;
					// A line starting with one of these closing tags was joined onto the line
					// above by the DefineConstants, RootNamespace or StartupObject handler when
					// the element was split over two lines, so it is dropped here.
					if (strings_CS.startsWith(cleanedUpLine.Trim(), "</RootNamespace>"))
						continue;
					if (strings_CS.startsWith(cleanedUpLine.Trim(), "</StartupObject>"))
						continue;
					// Once a PocketPC platform line is seen, later mscorlib reference lines are
					// dropped; the PlatformFamilyName line itself is kept.
					if (strings_CS.startsWith(cleanedUpLine.Trim(), "<PlatformFamilyName>"))
					{
						if (strings_CS.indexOf(cleanedUpLine, "PocketPC", 0) > -1)
						{
							isPocketPCProject = true;
						}
					}
					else if (isPocketPCProject && cleanedUpLine.Trim().Replace(" ", "") == "<ReferenceInclude=\"mscorlib\"/>")
					{
						continue;
					}
					
					// WarningLevel and AppDesignerFolder elements are removed.
					if (strings_CS.startsWith(cleanedUpLine.Trim(), "<WarningLevel>") || strings_CS.startsWith(cleanedUpLine.Trim(), "</WarningLevel>"))
						continue;

					if (strings_CS.startsWith(cleanedUpLine.Trim(), "<AppDesignerFolder>") || strings_CS.startsWith(cleanedUpLine.Trim(), "</AppDesignerFolder>"))
						continue;

					// DefineConstants
					if (strings_CS.indexOf(cleanedUpLine, "<DefineConstants>", 0) > -1)
					{
						int startIndex = strings_CS.indexOf(cleanedUpLine, "<DefineConstants>", 0);
						int valueStartIndex = startIndex + "<DefineConstants>".Length;
						// lastIndex is the last character of the value, one before the closing
						// tag, or -1 when the tag is not on this line.
						int lastIndex = strings_CS.indexOf(cleanedUpLine, "</DEFINECONSTANTS>", 0) - 1;

						// the closing tag may be on the next line
						if (lastIndex < 0)
						{
							// The next line is appended here and, if it starts with the closing
							// tag, skipped on its own turn; on the last line the lookup throws and
							// the catch keeps the line as read.
							cleanedUpLine += lines[lineIndex + 1].Trim();
							lastIndex = strings_CS.indexOf(cleanedUpLine, "</DEFINECONSTANTS>", 0) - 1;
						}
						
						if (lastIndex > -1)
						{	
							int valueLength = 1 + lastIndex - valueStartIndex;

							string defineConstantsString = cleanedUpLine.Substring(valueStartIndex, valueLength).Trim();
							
							bool hasOtherConstants;
							bool debug;
							bool trace;
							
							// Example: DEBUG;TRACE;BETA sets debug and trace and returns
							// BETA=True.
							string newConstants = parseCSharpDefConstString(defineConstantsString, out hasOtherConstants, out debug, out trace);
							
							string debugStr;
							if (debug)
							{
								debugStr = "true";
							}
							else
							{
								debugStr = "false";
							}
							
							string traceStr;
							if (trace)
							{
								traceStr = "true";
							}
							else
							{
								traceStr = "false";
							}
							
							// The DefineDebug and DefineTrace lines are written ahead of this
							// line, with its indentation.
							string defDebugText = "<DefineDebug>" + debugStr + "</DefineDebug>";
							sb.Append(strings_CS.NEW_LINE + strings_CS.getWhitespaceHead(cleanedUpLine) + defDebugText);
							
							string defTraceText = "<DefineTrace>" + traceStr + "</DefineTrace>";
							sb.Append(strings_CS.NEW_LINE + strings_CS.getWhitespaceHead(cleanedUpLine) + defTraceText);
							
							// With other constants the value becomes the VB form; with only DEBUG
							// and TRACE the DefineConstants line is dropped, leaving just the two
							// new lines.
							if (hasOtherConstants)
							{
								strings_CS.replaceTextBetweenIndices(ref cleanedUpLine, valueStartIndex, valueLength, newConstants);
							}
							else
							{
								continue;
							}
						}
					}

					// RootNamespace
					int rootNamespaceStartIndex = strings_CS.indexOf(cleanedUpLine, "<RootNamespace>", 0);
					if (rootNamespaceStartIndex > -1)
					{
						int rootNamespaceStopIndex = strings_CS.indexOf(cleanedUpLine, "</RootNamespace>", rootNamespaceStartIndex);
						
						// the closing tag may be on the next line
						if (rootNamespaceStopIndex < 0)
						{
							cleanedUpLine += lines[lineIndex + 1].Trim();
							rootNamespaceStopIndex = strings_CS.indexOf(cleanedUpLine, "</RootNamespace>", rootNamespaceStartIndex);
						}
						
						if (rootNamespaceStopIndex > -1)
						{
							int valueStartIndex = rootNamespaceStartIndex + "<RootNamespace>".Length;
							string rootNamespaceString = cleanedUpLine.Substring(valueStartIndex, rootNamespaceStopIndex - valueStartIndex).Trim();
							
							if (rootNamespaceString.Length > 0)
							{
								// The existing value is replaced by NewRootNamespace when the
								// wizard uses root namespaces, SkipRootNamespace is off and a new
								// name is set; otherwise it is emptied.
								if (frmConversionWizard.UseRootNamespace && !SkipRootNamespace && NewRootNamespace.Length > 0)
								{
									strings_CS.replaceTextBetweenIndices(ref cleanedUpLine, valueStartIndex, rootNamespaceString.Length, NewRootNamespace);
								}
								else
								{
									// remove the existing root namespace name and leave it empty
									strings_CS.replaceTextBetweenIndices(ref cleanedUpLine, valueStartIndex, rootNamespaceString.Length, "");
								}
							}
							else if (frmConversionWizard.UseRootNamespace && !SkipRootNamespace && NewRootNamespace.Length > 0) // there was no root namespace in the project file
							{
								// An empty element gets the new name inserted right after the
								// opening tag.
								cleanedUpLine = cleanedUpLine.Insert(valueStartIndex, NewRootNamespace);
							}
						}
					}
					
					// ProjectTypeGuids
					if (strings_CS.startsWith(cleanedUpLine.Trim(), "<ProjectTypeGuids>", true, false))
					{
						TextHelper.ReplaceProjectTypeGuids(ref cleanedUpLine);
					}

					// DocumentationFile
					if (strings_CS.startsWith(cleanedUpLine.Trim().Replace(" ", ""), "<DocumentationFile>$(SolutionDir)"))
					{
						// Example: $(SolutionDir)docs\Foo.xml becomes Foo.xml; with no backslash,
						// the text after the closing parenthesis is kept, so $(SolutionDir)Foo.xml
						// also becomes Foo.xml.
						int stopIndex = strings_CS.indexOf(cleanedUpLine, "</DocumentationFile>", 0);
						if (stopIndex > -1)
						{
							int startIndex = cleanedUpLine.IndexOf("$");
							String filename = cleanedUpLine.Substring(startIndex, stopIndex - startIndex);

							int lastParenIndex = filename.IndexOf(")");
							if (lastParenIndex > -1)
							{
								string filePart;
								
								int lastSlashIndex = filename.LastIndexOf("\\");
								if (lastSlashIndex == -1)
								{
									filePart = filename.Substring(lastParenIndex + 1).Trim();
								}
								else
								{
									filePart = filename.Substring(lastSlashIndex + 1).Trim();
								}

								strings_CS.replaceTextBetweenIndices(ref cleanedUpLine, startIndex, stopIndex - startIndex, filePart);
							}
						}
					}
					
					//StartupObject
					int startupObjectStartIndex = strings_CS.indexOf(cleanedUpLine, "<StartupObject>", 0);
					if (startupObjectStartIndex > -1)
					{
						int startupObjectStopIndex = strings_CS.indexOf(cleanedUpLine, "</StartupObject>", startupObjectStartIndex);
						
						// the closing tag may be on the next line
						if (startupObjectStopIndex < 0)
						{
							cleanedUpLine += lines[lineIndex + 1].Trim();
							startupObjectStopIndex = strings_CS.indexOf(cleanedUpLine, "</StartupObject>", startupObjectStartIndex);
						}
						
						if (startupObjectStopIndex > -1)
						{
							int valueStartIndex = startupObjectStartIndex + "<StartupObject>".Length;
							string oldStartupObjectString = cleanedUpLine.Substring(valueStartIndex, startupObjectStopIndex - valueStartIndex).Trim();
							
							// Only the exact value Not set is changed, to Sub Main.
							if (oldStartupObjectString =="Not set")
							{
								strings_CS.replaceTextBetweenIndices(ref cleanedUpLine, valueStartIndex, oldStartupObjectString.Length, "Sub Main");
							}
						}
					}

					// This turns names such as Microsoft.CSharp.targets into
					// Microsoft.VisualBasic.targets.
					cleanedUpLine = cleanedUpLine.Replace(".CSharp.", ".VisualBasic.");
					cleanedUpLine = cleanedUpLine.Replace(".CSHARP.", ".VisualBasic.");

					// These match the My Project destination subfolder that
					// extractFileInfoFromCSharpProject gives files under Properties.
					cleanedUpLine = cleanedUpLine.Replace(" Include=\"Properties\\", " Include=\"My Project\\");
					cleanedUpLine = cleanedUpLine.Replace(" Include = \"Properties\\", " Include=\"My Project\\");
					cleanedUpLine = cleanedUpLine.Replace("Properties\\AppManifest.xml", "My Project\\AppManifest.xml");

					// App.xaml references follow the Application.xaml names given by
					// getDestinationFilePath and copyAndConvertFiles.
					cleanedUpLine = cleanedUpLine.Replace("\"App.xaml", "\"Application.xaml");
					cleanedUpLine = cleanedUpLine.Replace("\"App.xaml.cs", "\"Application.xaml.vb");
					cleanedUpLine = cleanedUpLine.Replace("\"App.xaml.CS", "\"Application.xaml.vb");
					cleanedUpLine = cleanedUpLine.Replace(">App.xaml", ">Application.xaml");
					cleanedUpLine = cleanedUpLine.Replace("> App.xaml", ">Application.xaml");
					
					// replace all filenames ending with CS with VB
					int csIndex = -1;
					// The search restarts one past each hit on an upper-cased copy, and each
					// replacement keeps the length at three characters, so indices stay valid.
					// Example: Main.cs" becomes Main.vb"; .csproj is kept because a letter follows
					// .cs, unless a solution is being converted, when it becomes .vbproj.
					while ((csIndex = cleanedUpLine.ToUpper().IndexOf(".CS", csIndex + 1)) > -1)
					{
						// replace where .CS ends the line or is followed by a non-alphabetic character
						if (cleanedUpLine.Length <= csIndex + 3
							|| (convertingSolution && cleanedUpLine.Substring(csIndex).ToUpper().StartsWith(".CSPROJ")
							|| !char.IsLetter(cleanedUpLine[csIndex + 3])))
						{
							strings_CS.replaceTextBetweenIndices(ref cleanedUpLine, csIndex, 3, ".vb");
						}
					}

					// Every line after the first is preceded by NEW_LINE.
					if (lineIndex == 0)
					{
						sb.Append(cleanedUpLine);
					}
					else
					{
						sb.Append(strings_CS.NEW_LINE + cleanedUpLine);
					}

					// For the newest schema, Option elements are added right after a
					// TargetFrameworkVersion line that holds both tags, with its indentation.
					if (ProjFileSchema == ProjectFileSchema.Schema2008 && strings_CS.indexOf(cleanedUpLine, "<TargetFrameworkVersion>", 0) > -1 && strings_CS.indexOf(cleanedUpLine, "</TargetFrameworkVersion>", 0) > -1)
					{
						string whitespaceHead = strings_CS.getWhitespaceHead(cleanedUpLine);
						
						sb.Append(strings_CS.NEW_LINE + whitespaceHead + "<OptionExplicit>On</OptionExplicit>"
						+ strings_CS.NEW_LINE + whitespaceHead + "<OptionCompare>Binary</OptionCompare>"
						+ strings_CS.NEW_LINE + whitespaceHead + "<OptionStrict>Off</OptionStrict>"
						+ strings_CS.NEW_LINE + whitespaceHead + "<OptionInfer>On</OptionInfer>");
					}
				}
				catch
				{
					// The line is kept as read, end-trimmed, with none of the rewrites.
					sb.Append(strings_CS.NEW_LINE + lineTrimmedEnd);
				}
			}
			
			content = sb.ToString();
		}

		/// <summary>
		/// Splits a semicolon list of constants, reports DEBUG and TRACE through the out flags, and
		/// returns the rest as NAME=True pairs joined by a comma and a space. A surrounding pair of
		/// quotes is removed first, and empty entries are skipped. Example: DEBUG;TRACE;A;B returns
		/// A=True, B=True with all three flags true; DEBUG alone returns an empty string with
		/// hasOtherConstants false.
		/// </summary>
		private static string parseCSharpDefConstString(string defineConstants, out bool hasOtherConstants, out bool debug, out bool trace)
		{
			hasOtherConstants = false;
			debug = false;
			trace = false;

			if (defineConstants.StartsWith("\""))
			{
				defineConstants = defineConstants.Substring(1);
				if (defineConstants.EndsWith("\""))
				{
					defineConstants = defineConstants.Substring(0, defineConstants.Length - 1);
				}
			}

			string newConstants = "";
			string[] constants = strings_CS.split(defineConstants, ';');
			for (int i = 0; i < constants.Length; i++)
			{
				if (constants[i].Trim().Length == 0)
				{
					continue;
				}

				if (strings_CS.equalsIgnoreCase(constants[i].Trim(), "debug"))
				{
					debug = true;
				}
				else if (strings_CS.equalsIgnoreCase(constants[i].Trim(), "trace"))
				{
					trace = true;
				}
				else
				{
					if (hasOtherConstants)
					{
						newConstants += ", ";
					}
					else
					{
						hasOtherConstants = true;
					}
					newConstants = newConstants + constants[i].Trim() + "=True";
				}
			}

			return newConstants;
		}
				
		/// <summary>
		/// Rewrites an older attribute-style project line by line. It tracks whether a line lies
		/// inside a Config element and whether that config is Release, rewrites DefineConstants
		/// into VB-style values and adds DefineDebug and DefineTrace attributes, sets each
		/// WarningLevel 0 to 4 to 1, drops AllowUnsafeBlocks lines, handles RootNamespace and
		/// StartupObject as the MSBuild cleanup does, renames .cs files and CSHARP tags, and adds
		/// OptionCompare and OptionExplicit after the OutputType attribute.
		/// </summary>
		private static void cleanUpVB6Project(ref string content)
		{
			// configAccess is set inside a Config element and releaseConfig when that config is
			// named Release; both clear when a line ends with />.
			bool configAccess = false;
			bool releaseConfig = false;
			// foundDebug and foundTrace come from the latest DefineConstants parse and are cleared
			// when their attributes are written.
			bool foundDebug = false;
			bool foundTrace = false;
			bool releaseConfigAccess = false;
			bool outputTypeOnLine = false;
			
			StringBuilder sb = new StringBuilder();

			string[] lines = content.Split(new char[] { '\n' });
			for (int lineIndex = 0; lineIndex < lines.Length; lineIndex++)
			{
				string lineTrimmedEnd = lines[lineIndex].TrimEnd();
				string lineTrimmedEnd_copy = lineTrimmedEnd;
				
				try
				{
					bool singleTagJustClosed = strings_CS.endsWith(lineTrimmedEnd.Trim(), "/>"); // endsWith is important in case of nested-tag lines
					// openMultiTagClosed marks a line ending with > but not />, such as an opening
					// tag whose attributes end there.
					bool openMultiTagClosed;
					if (singleTagJustClosed)
					{
						openMultiTagClosed = false;
					}
					else
					{
						openMultiTagClosed = strings_CS.endsWith(lineTrimmedEnd.Trim(), ">");
					}
						
					if (singleTagJustClosed || openMultiTagClosed)
					{
						lineTrimmedEnd = lineTrimmedEnd.TrimEnd();
					}

					//grab configurations out of the project file
					if (strings_CS.indexOf(lineTrimmedEnd, "<Config", 0) > -1)
					{
						configAccess = true;
						releaseConfig = false;
					}

					Conversion.normalizeEqualsSpacing(ref lineTrimmedEnd, "Name");
					// A Name starting with Release, on a line without a Debug name, marks the
					// release configuration when inside a Config.
					if (strings_CS.indexOf(lineTrimmedEnd, "Name = \"Debug", 0, true, false) <= -1 && strings_CS.indexOf(lineTrimmedEnd, "Name = \"Release", 0, true, false) > -1)
					{
						if (configAccess)
						{
							releaseConfig = true;
						}
					}

					Conversion.normalizeEqualsSpacing(ref lineTrimmedEnd, "DefineConstants");
					if (strings_CS.indexOf(lineTrimmedEnd, "DefineConstants =", 0) > -1)
					{
						// The value runs from after the equals sign to the last quote on the line,
						// or to the line end when there is none, and is replaced by a space and
						// the quoted VB-style constants. Example: DefineConstants =
						// "DEBUG;TRACE;X" becomes DefineConstants = "X=True" with both flags set.
						int keyStart = strings_CS.indexOf(lineTrimmedEnd, "DefineConstants =", 0);
						int valueStart = keyStart + "DefineConstants =".Length;
						
						int delimEnd;
						if (lineTrimmedEnd.IndexOf("\"") > -1)
						{
							delimEnd = lineTrimmedEnd.LastIndexOf("\"");
						}
						else
						{
							delimEnd = lineTrimmedEnd.Length - 1;
						}
						
						int valueLength = 1 + delimEnd - valueStart;
						
						bool hasOtherConstants;
						string newConstants = parseCSharpDefConstString(lineTrimmedEnd.Substring(valueStart, valueLength).Trim(), out hasOtherConstants, out foundDebug, out foundTrace);
						
						strings_CS.replaceTextBetweenIndices(ref lineTrimmedEnd, valueStart, valueLength, " \"" + newConstants + "\"");
						
						if (releaseConfig)
						{	
							// Queued for the release configuration; a DefineDebug false attribute
							// is written only when no DEBUG flag is pending.
							releaseConfigAccess = true;
						}
					}

					if (strings_CS.indexOf(lineTrimmedEnd, "AllowUnsafeBlocks", 0) > -1 && strings_CS.startsWith(lineTrimmedEnd.Trim(), "AllowUnsafeBlocks", true, false))
					{
						// Lines starting with AllowUnsafeBlocks are dropped.
						continue;
					}
					
					Conversion.normalizeEqualsSpacing(ref lineTrimmedEnd, "WarningLevel");
					if (strings_CS.indexOf(lineTrimmedEnd, "WarningLevel = ", 0) > -1)
					{
						// Every WarningLevel value from 0 to 4 becomes 1.
						int level = 1;
						string newWarningLevel = "WarningLevel = \"" + level.ToString() + "\"";
						for (int i = 0; i <= 4; i++)
						{
							lineTrimmedEnd = lineTrimmedEnd.Replace("WarningLevel = \"" + i.ToString() + "\"", newWarningLevel);
						}
					}
					
					if (singleTagJustClosed)
					{
						// A line ending in /> closes the current Config element.
						configAccess = false;
						releaseConfig = false;
					}
					
					// find the line we need to add the option attributes to
					Conversion.normalizeEqualsSpacing(ref lineTrimmedEnd, "OutputType");
					if (strings_CS.indexOf(lineTrimmedEnd, "OutputType =", 0) > -1)
					{
						// Marks the line so the Option attributes are added after its rewrite
						// below.
						outputTypeOnLine = true;
					}
					
					int rootNamespaceIndex = strings_CS.indexOf(lineTrimmedEnd, "RootNamespace", 0);
					if (rootNamespaceIndex > -1)
					{
						// Same rule as the MSBuild cleanup: replace with NewRootNamespace when
						// enabled and set, else empty the value; valueStartIndex is just past the
						// first quote after the key.
						string currentRootNamespace = extractProjectVariableString(lineTrimmedEnd, "RootNamespace");
						if (currentRootNamespace.Length > 0)
						{
							int valueStartIndex = strings_CS.indexOf(lineTrimmedEnd, "\"", rootNamespaceIndex) + 1;

							if (frmConversionWizard.UseRootNamespace && !SkipRootNamespace && NewRootNamespace.Length > 0)
							{
								strings_CS.replaceTextBetweenIndices(ref lineTrimmedEnd, valueStartIndex, currentRootNamespace.Length, NewRootNamespace);
							}
							else
							{
								// remove the existing root namespace name and leave it empty
								strings_CS.replaceTextBetweenIndices(ref lineTrimmedEnd, valueStartIndex, currentRootNamespace.Length, "");
							}
						}
						else if (frmConversionWizard.UseRootNamespace && !SkipRootNamespace && NewRootNamespace.Length > 0) // there was no root namespace in the project file
						{
							// An empty value is replaced by a whole RootNamespace attribute
							// holding the new name, keeping the line's indentation.
							lineTrimmedEnd = strings_CS.getWhitespaceHead(lineTrimmedEnd) + "RootNamespace = \"" + NewRootNamespace + "\"";
						}
					}

					Conversion.normalizeEqualsSpacing(ref lineTrimmedEnd, "StartupObject");
					if (strings_CS.indexOf(lineTrimmedEnd, "StartupObject = ", 0) > -1 && strings_CS.indexOf(lineTrimmedEnd, "StartupObject = \"Not set\"", 0) > -1)
					{
						strings_CS.replaceValue(ref lineTrimmedEnd, "StartupObject = \"Not set\"", "StartupObject = \"Sub Main\"", false);
					}
					
					// global text replacements
					strings_CS.replaceValue(ref lineTrimmedEnd, "<CSHARP",  "<VisualBasic", true);
					strings_CS.replaceValue(ref lineTrimmedEnd, "<ECSHARP",  "<EVisualBasic", true);
					strings_CS.replaceValue(ref lineTrimmedEnd, "</CSHARP",  "</VisualBasic", true);
					strings_CS.replaceValue(ref lineTrimmedEnd, "</ECSHARP",  "</EVisualBasic", true);
					
					// replace all filenames ending with CS with VB
					int csIndex = -1;
					// Same .cs renaming as the MSBuild cleanup, without the solution .csproj case.
					while ((csIndex = lineTrimmedEnd.ToUpper().IndexOf(".CS", csIndex + 1)) > -1)
					{
						// replace where .CS ends the line or is followed by a non-alphabetic character
						if (lineTrimmedEnd.Length <= csIndex + 3 || !char.IsLetter(lineTrimmedEnd[csIndex + 3]))
						{
							strings_CS.replaceTextBetweenIndices(ref lineTrimmedEnd, csIndex, 3, ".vb");
						}
					}
					
					string newLineString = lineTrimmedEnd;
					// The Option attributes take precedence: when they are added, pending debug or
					// trace attributes wait for a later line.
					if (outputTypeOnLine)
					{
						outputTypeOnLine = false; // done writing down info on line containing OutputType 
						// add Option statements after the OutputType tag was found
						if (openMultiTagClosed)
						{
							// Example: a line ending OutputType = "Exe"> becomes OutputType =
							// "Exe" OptionCompare = "Binary" OptionExplicit = "On">.
							newLineString = newLineString.Substring(0, newLineString.Length-1) + " OptionCompare = \"Binary\" OptionExplicit = \"On\">";
						}
						else
						{
							newLineString += strings_CS.NEW_LINE + strings_CS.getWhitespaceHead(lineTrimmedEnd) + "OptionCompare = \"Binary\"";
							newLineString += strings_CS.NEW_LINE + strings_CS.getWhitespaceHead(lineTrimmedEnd) + "OptionExplicit = \"On\"";
						}
					}
					else
					{
						if (foundDebug)
						{
							foundDebug = false; // done writing down info on line containing debug tag

							// add debug constant flags after the DefineConstants info tag was found
							if (singleTagJustClosed)
							{
								// On a self-closing line the attribute goes before the closing />;
								// otherwise it goes on its own line with the line's indentation.
								newLineString = newLineString.Substring(0, newLineString.Length-2) + "DefineDebug = \"true\" />";
							}
							else
							{
								newLineString += strings_CS.NEW_LINE + strings_CS.getWhitespaceHead(lineTrimmedEnd) + "DefineDebug = \"true\"";
							}
						}
						else if (releaseConfigAccess)
						{
							releaseConfigAccess = false; // done writing down info on line containing release configuration tag

							// add release constant flags after the Release info tag was found
							if (singleTagJustClosed)
							{
								newLineString = newLineString.Substring(0, newLineString.Length-2) + "DefineDebug = \"false\" />";
							}
							else
							{
								newLineString += strings_CS.NEW_LINE + strings_CS.getWhitespaceHead(lineTrimmedEnd) + "DefineDebug = \"false\"";
							}
						}
		
						if (foundTrace)
						{
							foundTrace = false; // done writing down info on line containing trace tag

							// add trace constant flags after the DefineConstants info tag was found
							if (singleTagJustClosed)
							{
								newLineString = newLineString.Substring(0, newLineString.Length-2) + "DefineTrace = \"true\" />";
							}
							else
							{
								newLineString += strings_CS.NEW_LINE + strings_CS.getWhitespaceHead(lineTrimmedEnd) + "DefineTrace = \"true\"";
							}
						}
					}
					
					if (lineIndex == 0)
					{
						sb.Append(newLineString);
					}
					else
					{
						sb.Append(strings_CS.NEW_LINE + newLineString);
					}
				}
				catch
				{
					// On error, the line as read is kept.
					sb.Append(strings_CS.NEW_LINE + lineTrimmedEnd_copy);
				}
			}
			
			content = sb.ToString();
		}
		
		/// <summary>
		/// Setting it true stops convertFiles at its next per-file check; convertProject reads it
		/// after convertFiles and resets it in its finally block.
		/// </summary>
		internal static bool IsConversionCanceled
		{
			get
			{
				return ConversionCanceled;
			}
			set
			{
				ConversionCanceled = value;
			}
		}

		/// <summary>
		/// Deletes the destination file computed for each source exactly as convertFiles computes
		/// it, skipping any not written yet; the two lists must be index-aligned.
		/// </summary>
		private static void deleteConvertedFiles(List<string> sourceFileList, string destinationFolder, List<string> relativeFolderPathList)
		{
			for (int i = 0; i < sourceFileList.Count; i++)
			{
				FileInfo fi = new FileInfo(sourceFileList[i]);
				string destinationFilePath = getDestinationFilePath(fi.Name, destinationFolder, relativeFolderPathList[i], false);
				if (File.Exists(destinationFilePath))
				{
					File.Delete(destinationFilePath);
				}
			}
		}

		/// <summary>
		/// Builds the .vb destination path: the .cs suffix becomes .vb, App.xaml.vb becomes
		/// Application.xaml.vb, and a non-empty relative folder is added under destinationFolder,
		/// created only when createFolder is true. Example: Form1.cs with subfolder Forms gives
		/// destinationFolder\Forms\Form1.vb.
		/// </summary>
		private static string getDestinationFilePath(string fileName, string destinationFolder, string relativeFolderPath, bool createFolder)
		{
			string destinationFileName = strings_CS.replaceSuffix(fileName, ".cs", ".vb", true);
			if (destinationFileName == "App.xaml.vb")
			{
				destinationFileName = "Application.xaml.vb";
			}

			if (relativeFolderPath == null || relativeFolderPath.Length == 0)
			{
				return destinationFolder + "\\" + destinationFileName;
			}

			string destinationSubfolder = destinationFolder + "\\" + relativeFolderPath;
			if (createFolder && !Directory.Exists(destinationSubfolder))
			{
				Directory.CreateDirectory(destinationSubfolder);
			}

			return destinationSubfolder + "\\" + destinationFileName;
		}

		/// <summary>
		/// Reads and writes use the system default encoding, matching the project file handling.
		/// </summary>
		private static string readFile(string filePath)
		{
			FileStream inStream = new FileStream(filePath, FileMode.Open, FileAccess.Read);
			StreamReader reader = new StreamReader(inStream, Encoding.Default);
			string content = reader.ReadToEnd();
			reader.Close();
			return content;
		}

		private static void writeFile(string filePath, string content)
		{
			FileStream outStream = new FileStream(filePath, FileMode.Create, FileAccess.Write);
			StreamWriter writer = new StreamWriter(outStream, Encoding.Default);
			writer.Write(content);
			writer.Close();
		}

		/// <summary>
		/// Total line count across all files, used for the edition line limits; each file is read
		/// whole.
		/// </summary>
		private static int countLines(List<string> sourceFileList)
		{
			int lineCount = 0;
			foreach (string sourceFilePath in sourceFileList)
			{
				string[] lines = strings_CS.splitByNewlines(readFile(sourceFilePath));
				lineCount += lines.Length;
			}
			return lineCount;
		}

		/// <summary>
		/// The bar shows fileIndex + 1 of the file count; Application.DoEvents processes pending
		/// window messages so the form repaints during the pass.
		/// </summary>
		private static void showPass(ProgressBar progressBar, Label fileNameLabel, int fileIndex, string passName, string sourceFilePath)
		{
			progressBar.Value = fileIndex + 1;
			progressBar.Refresh();
			fileNameLabel.Text = passName + " " + sourceFilePath;
			fileNameLabel.Refresh();
			Application.DoEvents();
		}

		/// <summary>
		/// Converts the .cs files in six passes over the whole list, each pass finishing every file
		/// before the next pass begins. Pass one cleans each source and writes the result to its
		/// .vb destination; passes two and three gather type and then member information from all
		/// written files; pass four stylizes statements; pass five finalizes code and adds missing
		/// Imports; pass six applies user replacements. Passes two onward read the files pass one
		/// wrote, so each pass must compute the destination paths the same way.
		/// </summary>
		internal static void convertFiles(List<string> sourceFileList, string destinationFolder, out int linesConverted, List<string> relativeFolderPathList, bool convertingSolution, ProgressBar progressBar, Label fileNameLabel)
		{
			linesConverted = 0;

			// Line limits apply only when converting a single project, not a solution.
			if (!convertingSolution)
			{
				if (Conversion.Mode == Conversion.eMode.Demo)
				{
					if (Conversion.DemoLineLimit != DEMO_PROJECT_LINE_LIMIT)
					{
						Registration.reportTampering(Registration.TamperingMessage);
						return;
					}

					// Example: with a limit of 1000, a project of 1001 lines shows the form and
					// converts nothing, leaving linesConverted at 0.
					if (countLines(sourceFileList) > Conversion.DemoLineLimit)
					{
						new DemoNagForm("The Demo Edition of Instant VB doesn't allow conversion of projects with more than " + Conversion.DemoLineLimit.ToString() + " lines.");
						return;
					}
				}
				else if (Conversion.ModeSet && Conversion.EvaluationLineLimit < 10000)
				{
					// Reached only when the mode is set and the evaluation limit is under 10000.
					if (countLines(sourceFileList) > Conversion.EvaluationLineLimit)
					{
						new DemoNagForm("The Evaluation Edition of Instant VB doesn't allow conversion of projects with more than " + Conversion.EvaluationLineLimit.ToString() + " lines.");
						return;
					}
				}
			}

			// The bar is scaled to the file count and reused by every pass.
			progressBar.Maximum = sourceFileList.Count;
			progressBar.Minimum = 0;
			progressBar.Value = 0;
			progressBar.Refresh();
			Application.DoEvents();

			string destinationFilePath = "";

			// first pass: C# code is converted with C#-style comment markers
			Conversion.CurrentFile = "//";
			for (int i = 0; i < sourceFileList.Count; i++)
			{
				showPass(progressBar, fileNameLabel, i, "First pass", sourceFileList[i]);

				FileInfo fi = new FileInfo(sourceFileList[i]);
				destinationFilePath = getDestinationFilePath(fi.Name, destinationFolder, relativeFolderPathList[i], true);
				// Each source is recorded as copied; only this pass creates destination
				// subfolders.
				CopiedFilesList.Add(sourceFileList[i].ToUpper());

				string content = readFile(sourceFileList[i]);
				int fileLines;
				// SourceCleanup receives the helper methods it calls as delegates and reports each
				// file's line count, which is summed into linesConverted.
				string convertedContent = SourceCleanup.Cleanup(content, out fileLines, false, false, false,
					new SourceCleanup.RemoveConstructorCallsFromConstructorHeaderMethod(TextHelper.MoveConstructorCall),
					new SourceCleanup.DetermineASPScriptStatusMethod(AspNetPageConverter.DetermineAspScriptStatus),
					new SourceCleanup.InsertASPContentEmissionSegmentMethod(AspNetPageConverter.InsertContentEmissionSegment),
					new SourceCleanup.MiscCharacterCleanupMethod(TextHelper.ConvertStringLiterals),
					new SourceCleanup.ConvertPostfixAndPrefixIncrementsMethod(IncrementConversion.convertPostfixAndPrefixIncrements));
				linesConverted = linesConverted + fileLines;

				// A cancel here leaves the current file unwritten.
				if (ConversionCanceled)
				{
					return;
				}

				writeFile(destinationFilePath, convertedContent);
			}
			// From here on the comment marker is the VB apostrophe.
			Conversion.CurrentFile = "'";

			// second pass: collect type information
			for (int i = 0; i < sourceFileList.Count; i++)
			{
				// Every file's types are gathered before any member scan, and both scans finish
				// before statement conversion in the fourth pass.
				showPass(progressBar, fileNameLabel, i, "Second pass", sourceFileList[i]);

				FileInfo fi = new FileInfo(sourceFileList[i]);
				destinationFilePath = getDestinationFilePath(fi.Name, destinationFolder, relativeFolderPathList[i], false);

				List<string> lines = new List<string>();
				lines.AddRange(strings_CS.splitByNewlines(readFile(destinationFilePath)));
				Members.AcquireMemberNameStatusAndQualifyMemberReferencesPass1(lines, false, Members.AcquireMembersType.Types, false);

				if (ConversionCanceled)
				{
					return;
				}
			}

			// third pass: collect member information
			for (int i = 0; i < sourceFileList.Count; i++)
			{
				showPass(progressBar, fileNameLabel, i, "Third pass", sourceFileList[i]);

				FileInfo fi = new FileInfo(sourceFileList[i]);
				destinationFilePath = getDestinationFilePath(fi.Name, destinationFolder, relativeFolderPathList[i], false);

				List<string> lines = new List<string>();
				lines.AddRange(strings_CS.splitByNewlines(readFile(destinationFilePath)));
				Members.AcquireMemberNameStatusAndQualifyMemberReferencesPass1(lines, false, Members.AcquireMembersType.Members, false);

				if (ConversionCanceled)
				{
					return;
				}
			}

			// fourth pass: statement conversion
			for (int i = 0; i < sourceFileList.Count; i++)
			{
				showPass(progressBar, fileNameLabel, i, "Fourth pass", sourceFileList[i]);

				FileInfo fi = new FileInfo(sourceFileList[i]);
				destinationFilePath = getDestinationFilePath(fi.Name, destinationFolder, relativeFolderPathList[i], false);
				string content = readFile(destinationFilePath);

				FileInfo destinationFileInfo = new FileInfo(destinationFilePath);
				// CurrentFileName holds this name only while the file is stylized.
				currentFileName = destinationFileInfo.Name;
				string convertedContent = StylizeCode.BeautifyAndStylizeSourceCode(content, false, false, false, false);
				currentFileName = "";

				if (ConversionCanceled)
				{
					return;
				}

				writeFile(destinationFilePath, convertedContent);
			}

			// fifth pass: finish the code and add the standard Imports
			for (int i = 0; i < sourceFileList.Count; i++)
			{
				showPass(progressBar, fileNameLabel, i, "Fifth pass", sourceFileList[i]);

				FileInfo fi = new FileInfo(sourceFileList[i]);
				destinationFilePath = getDestinationFilePath(fi.Name, destinationFolder, relativeFolderPathList[i], false);
				string content = readFile(destinationFilePath);

				int importsInsertIndex;
				// FinalizeCode reports where imports go; missing Imports Microsoft.VisualBasic and
				// Imports System lines are inserted one character past that index, after a leading
				// line break.
				content = StylizeCode.FinalizeCode(content, out importsInsertIndex, false, false);

				string imports = strings_CS.NEW_LINE;
				if (strings_CS.indexOf(content, "Imports Microsoft.VisualBasic", 0) == -1)
				{
					imports = imports + "Imports Microsoft.VisualBasic" + strings_CS.NEW_LINE;
				}
				if (strings_CS.indexOf(content, "Imports System", 0) == -1)
				{
					imports = imports + "Imports System" + strings_CS.NEW_LINE;
				}
				content = content.Insert(importsInsertIndex + 1, imports);

				if (ConversionCanceled)
				{
					return;
				}

				// Leading line breaks are trimmed before writing.
				writeFile(destinationFilePath, content.TrimStart('\n', '\r'));
			}

			// sixth pass: user-defined replacements
			if (!convertingSolution && frmConversionWizard.t_colPostConversionStringReplacements.Count > 0)
			{
				for (int i = 0; i < sourceFileList.Count; i++)
				{
					// Runs only for a single-project conversion with at least one user-defined
					// replacement.
					showPass(progressBar, fileNameLabel, i, "Sixth pass", sourceFileList[i]);

					FileInfo fi = new FileInfo(sourceFileList[i]);
					destinationFilePath = getDestinationFilePath(fi.Name, destinationFolder, relativeFolderPathList[i], false);
					string content = readFile(destinationFilePath);

					content = StylizeCode.ApplyCustomReplacements(content);

					if (ConversionCanceled)
					{
						return;
					}

					writeFile(destinationFilePath, content.TrimStart('\n', '\r'));
				}
			}

			fileNameLabel.Text = "";
			fileNameLabel.Refresh();
		}

		/// <summary>
		/// Copies the files that need no conversion, creating destination subfolders as needed and
		/// overwriting existing files. An existing destination has its attributes set to Normal
		/// first, since File.Copy cannot overwrite a read-only file.
		/// </summary>
		private static void copyOtherFiles(List<string> fileList, string destinationFolder, List<string> relativeFolderPathList, ProgressBar progressBar, Label fileNameLabel)
		{
			if (fileList.Count > 0)
			{
				progressBar.Maximum = fileList.Count;
				progressBar.Minimum = 0;
				progressBar.Value = 0;
				progressBar.Refresh();
				Application.DoEvents();

				for (int i = 0; i < fileList.Count; i++)
				{
					string sourceFilePath = fileList[i];
					progressBar.Value = i + 1;
					progressBar.Refresh();

					fileNameLabel.Text = "Copying " + sourceFilePath;
					fileNameLabel.Refresh();
					Application.DoEvents();

					FileInfo fi = new FileInfo(sourceFilePath);
					string destinationFilePath = "";
					string relativeFolderPath = relativeFolderPathList[i];
					if (relativeFolderPath == null || relativeFolderPath.Length == 0)
					{
						destinationFilePath = destinationFolder + "\\" + fi.Name;
					}
					else
					{
						string destinationSubfolder = destinationFolder + "\\" + relativeFolderPath;
						destinationFilePath = destinationSubfolder + "\\" + fi.Name;
						if (!Directory.Exists(destinationSubfolder))
						{
							Directory.CreateDirectory(destinationSubfolder);
						}
					}

					// Upper-cased like the other entries so projectExistsInModifiableFolder can
					// find it.
					CopiedFilesList.Add(sourceFilePath.ToUpper());

					if (File.Exists(destinationFilePath))
					{
						File.SetAttributes(destinationFilePath, FileAttributes.Normal);
					}
					File.Copy(sourceFilePath, destinationFilePath, true);
				}
			}

			fileNameLabel.Text = "";
			fileNameLabel.Refresh();
		}

		/// <summary>
		/// web.config files also have their namespaces collected by GlobalImports after the
		/// language settings are rewritten.
		/// </summary>
		internal static void convertWebConfigFile(ref string content)
		{
			convertConfigFile(ref content);
			GlobalImports.AddConfigNamespaces(content);
		}

		/// <summary>
		/// Rewrites C# language settings in a config file to VB for each spacing of the equals
		/// sign, with and without quotes, and also changes the C# code provider and the .cs
		/// extension setting.
		/// </summary>
		internal static void convertConfigFile(ref string content)
		{
			strings_CS.replaceText(ref content, "defaultLanguage=\"c#\"", "defaultLanguage = \"vb\"", true);
			strings_CS.replaceText(ref content, "defaultLanguage= \"c#\"", "defaultLanguage = \"vb\"", true);
			strings_CS.replaceText(ref content, "defaultLanguage =\"c#\"", "defaultLanguage = \"vb\"", true);
			strings_CS.replaceText(ref content, "defaultLanguage = \"c#\"", "defaultLanguage = \"vb\"", true);
			strings_CS.replaceText(ref content, "defaultLanguage=c#", "defaultLanguage = vb", true);
			strings_CS.replaceText(ref content, "defaultLanguage= c#", "defaultLanguage = vb", true);
			strings_CS.replaceText(ref content, "defaultLanguage =c#", "defaultLanguage = vb", true);
			strings_CS.replaceText(ref content, "defaultLanguage = c#", "defaultLanguage = vb", true);
			strings_CS.replaceText(ref content, "Language=\"c#\"", "Language = \"vb\"", true);
			strings_CS.replaceText(ref content, "Language= \"c#\"", "Language = \"vb\"", true);
			strings_CS.replaceText(ref content, "Language =\"c#\"", "Language = \"vb\"", true);
			strings_CS.replaceText(ref content, "Language = \"c#\"", "Language = \"vb\"", true);
			strings_CS.replaceText(ref content, "Language=c#", "Language = vb", true);
			strings_CS.replaceText(ref content, "Language= c#", "Language = vb", true);
			strings_CS.replaceText(ref content, "Language =c#", "Language = vb", true);
			strings_CS.replaceText(ref content, "Language = c#", "Language = vb", true);
			strings_CS.replaceText(ref content, "CSharp.CSharpCodeProvider", "VisualBasic.VBCodeProvider", true);
			strings_CS.replaceText(ref content, "extension=\".cs\"", "extension = \".vb\"", true);
			strings_CS.replaceText(ref content, "extension= \".cs\"", "extension = \".vb\"", true);
			strings_CS.replaceText(ref content, "extension =\".cs\"", "extension = \".vb\"", true);
			strings_CS.replaceText(ref content, "extension = \".cs\"", "extension = \".vb\"", true);
		}

		/// <summary>
		/// Renames project file references in a .webinfo file and in its destination path, so
		/// App.csproj.webinfo becomes App.vbproj.webinfo, then moves the URLPath from the source
		/// folder's name to the destination folder's name and returns the resulting URL. Example:
		/// with source folder Src and destination SrcVB, localhost/Src/ becomes localhost/SrcVB/
		/// throughout the file.
		/// </summary>
		internal static void convertWebInfoFile(ref string content, out string webUrl, ref string destinationFilePath, string sourceFolder, string destinationFolder)
		{
			webUrl = "";
			content = content.Replace(".csproj", ".vbproj");
			content = content.Replace(".CSPROJ", ".vbproj");
			content = content.Replace(".csdproj", ".vbdproj");
			strings_CS.replaceValue(ref destinationFilePath, ".csproj.", ".vbproj.", false);
			strings_CS.replaceValue(ref destinationFilePath, ".csdproj.", ".vbdproj.", false);

			int urlPathIndex = strings_CS.indexOf(content, "URLPath = ", 0);
			// URLPath must appear after the first character of the text; the URL is the first
			// quoted value after it.
			if (urlPathIndex > 0)
			{
				int quoteStartIndex = content.IndexOf("\"", urlPathIndex);
				if (quoteStartIndex > -1)
				{
					int quoteEndIndex = content.IndexOf("\"", quoteStartIndex + 1);
					if (quoteEndIndex > -1)
					{
						DirectoryInfo sourceDirectory = new DirectoryInfo(sourceFolder);
						DirectoryInfo destinationDirectory = new DirectoryInfo(destinationFolder);
						content = content.Replace("localhost/" + sourceDirectory.Name + "/", "localhost/" + destinationDirectory.Name + "/");
						// The closing quote is found again because the folder rename can change
						// the text's length.
						quoteEndIndex = content.IndexOf("\"", quoteStartIndex + 1);
						webUrl = content.Substring(quoteStartIndex + 1, quoteEndIndex - quoteStartIndex - 1);
					}
				}
			}
		}

		/// <summary>
		/// Copies the supporting files, converting each by kind: ASP.NET pages, web.config, other
		/// .config files, .webinfo, XAML and .user files; then every occurrence of the source
		/// folder path, with backslashes or slashes, becomes the destination path. A file that
		/// cannot be read or written shows a message and is skipped, as is an ASP.NET page whose
		/// conversion fails.
		/// </summary>
		private static void copyAndConvertFiles(List<string> fileList, string destinationFolder, string sourceFolder, List<string> relativeFolderPathList, out string webUrl)
		{
			webUrl = "";

			for (int i = 0; i < fileList.Count; i++)
			{
				FileInfo fi = new FileInfo(fileList[i]);
				string fileName = fi.Name;
				string destinationFilePath;
				string relativeFolderPath = relativeFolderPathList[i];
				if (relativeFolderPath == null || relativeFolderPath.Length == 0)
				{
					destinationFilePath = destinationFolder + "\\" + fileName;
				}
				else
				{
					string destinationSubfolder = destinationFolder + "\\" + relativeFolderPath;
					destinationFilePath = destinationSubfolder + "\\" + fileName;
					if (!Directory.Exists(destinationSubfolder))
					{
						Directory.CreateDirectory(destinationSubfolder);
					}
				}

				// Recorded as copied before reading, so it stays recorded even if the read fails.
				CopiedFilesList.Add(fileList[i].ToUpper());

				string content = "";
				try
				{
					content = readFile(fileList[i]);
				}
				catch
				{
					MessageBox.Show(Conversion.MainForm, "The file " + fileList[i] + " could not be accessed. You'll have to copy and modify this file manually.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
					continue;
				}

				string aspFileType = AspNetPageConverter.GetAspNetFileKind(fileName);
				if (aspFileType.Length > 0)
				{
					AspNetPageConverter.ReplaceLanguageAttributes(ref content);
					// Language attributes are replaced on every page; the full conversion runs
					// only on C# pages and only when the wizard's ASP option is on.
					if (frmConversionWizard.t_bConvertASPPages && AspNetPageConverter.IsCSharpPage(content) && !AspNetPageConverter.ConvertPage(ref content))
					{
						continue;
					}
				}
				else if (strings_CS.endsWith(fileName, "WEB.CONFIG", true, false))
				{
					// The WEB.CONFIG test comes before the general .CONFIG test so web.config also
					// gets its namespaces collected.
					convertWebConfigFile(ref content);
				}
				else if (strings_CS.endsWith(fileName, ".CONFIG", true, false))
				{
					convertConfigFile(ref content);
				}
				else if (strings_CS.endsWith(fileName, ".WEBINFO", true, false))
				{
					convertWebInfoFile(ref content, out webUrl, ref destinationFilePath, sourceFolder, destinationFolder);
				}
				else if (strings_CS.endsWith(fileName, ".XAML", true, false))
				{
					if (frmConversionWizard.UseRootNamespace && NewRootNamespace.Length > 0)
					{
						// Example: with NewRootNamespace Root, :Class="Root.MainWindow" becomes
						// :Class="MainWindow".
						string classPrefix = ":Class=\"" + NewRootNamespace + ".";
						content = content.Replace(classPrefix, ":Class=\"");
					}

					if (strings_CS.equalsIgnoreCase(fileName, "App.xaml"))
					{
						fileName = "Application.xaml";
						destinationFilePath = destinationFilePath.Replace("App.xaml", fileName);
					}
				}
				else if (strings_CS.endsWith(fileName, ".USER", true, false))
				{
					// The tag and destination name changes match those made to the project file,
					// so the settings file pairs with the renamed .vbproj.
					content = content.Replace("<CSHARP", "<VisualBasic");
					content = content.Replace("<ECSHARP", "<EVisualBasic");
					content = content.Replace("</CSHARP", "</VisualBasic");
					content = content.Replace("</ECSHARP", "</EVisualBasic");
					strings_CS.replaceValue(ref destinationFilePath, ".csproj.", ".vbproj.", false);
					strings_CS.replaceValue(ref destinationFilePath, ".csdproj.", ".vbdproj.", false);
				}

				// Example: a source folder path written inside the file becomes the destination
				// folder path, in both its backslash and its slash form.
				strings_CS.replaceValue(ref content, sourceFolder, destinationFolder, true);
				strings_CS.replaceValue(ref content, sourceFolder.Replace("\\", "/"), destinationFolder.Replace("\\", "/"), true);

				try
				{
					// A read-only destination is made writable before it is overwritten.
					if (File.Exists(destinationFilePath))
					{
						File.SetAttributes(destinationFilePath, FileAttributes.Normal);
					}
					writeFile(destinationFilePath, content);
				}
				catch
				{
					MessageBox.Show(Conversion.MainForm, "The file " + fileList[i] + " could not be converted. You'll have to copy and modify this file manually.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				}
			}
		}
	}

}
