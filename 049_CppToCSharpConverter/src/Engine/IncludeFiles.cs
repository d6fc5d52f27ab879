using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class IncludeFiles
{
	private const string ProcessOnlyStart = "Dorbevo Process Only Start";
	private const string ProcessOnlyEnd = "Dorbevo Process Only End";
	private const string HeaderFileEnd = "Dorbevo Header File End";

	// The headers brought into the file being converted, each once.
	private static readonly List<string> includedHeaders = new List<string>();

	internal static void Reset()
	{
		includedHeaders.Clear();
	}

	/// <summary>
	/// An #include (line, line lineIndex of fileLines) of a header found beside the file filePath
	/// (or beside the header that includes it), or else in the include folders includeFolders (one
	/// a line), brings the header's lines in below the line. Pass one then records what they define
	/// and declare, and the scans read their types, but the lines are not converted: they stand
	/// between process-only markers, or, inside such a section already (processOnly), end with a
	/// header marker. The header is pushed on headerFiles until its end marker. A header not found,
	/// one already brought in and the file itself leave the line as it is; aborted is never set here.
	/// </summary>
	internal static void InsertIncludedHeader(ref string line, List<string> fileLines, int lineIndex, string filePath, string includeFolders, bool processOnly, Stack<FileInfo> headerFiles, out bool aborted, bool p8)
	{
		aborted = false;
		System.Text.RegularExpressions.Match match = System.Text.RegularExpressions.Regex.Match(line.Trim(), "^#\\s*include\\s*([\"<])\\s*([^\">]+?)\\s*[\">]");
		if (!match.Success)
			return;
		List<string> folders = new List<string>();
		if (match.Groups[1].Value == "\"")
			folders.Add(headerFiles.Count > 0 ? headerFiles.Peek().DirectoryName : filePath.Length > 0 ? Path.GetDirectoryName(Path.GetFullPath(filePath)) : "");
		folders.AddRange(includeFolders.Split(new char[] { '\n', '\r', ';' }, StringSplitOptions.RemoveEmptyEntries));
		string name = match.Groups[2].Value.Replace('\\', Path.DirectorySeparatorChar).Replace('/', Path.DirectorySeparatorChar);
		foreach (string folder in folders) {
			if (folder.Trim().Length == 0)
				continue;
			FileInfo header = new FileInfo(Path.Combine(folder.Trim(), name));
			if (!header.Exists)
				continue;
			if (includedHeaders.Contains(header.FullName) || filePath.Length > 0 && header.FullName == Path.GetFullPath(filePath))
				return;
			includedHeaders.Add(header.FullName);
			List<string> lines = new List<string>(Strings.SplitLines(File.ReadAllText(header.FullName)));
			if (processOnly)
				lines.Add("//" + HeaderFileEnd);
			else {
				lines.Insert(0, "//" + ProcessOnlyStart);
				lines.Add("//" + ProcessOnlyEnd);
			}
			fileLines.InsertRange(lineIndex + 1, lines);
			headerFiles.Push(header);
			return;
		}
	}

	// The lines of the files beside the file being converted that #include it: there a header's
	// methods and static members are defined.
	internal static readonly List<string> IncludingLines = new List<string>();

	internal static void ReadIncludingFiles(string filePath)
	{
		IncludingLines.Clear();
		if (filePath.Length == 0)
			return;
		string fullPath = Path.GetFullPath(filePath);
		System.Text.RegularExpressions.Regex include = new System.Text.RegularExpressions.Regex(@"^\s*#\s*include\s*""([^""]*[\\/])?" + System.Text.RegularExpressions.Regex.Escape(Path.GetFileName(fullPath)) + @"\s*""", System.Text.RegularExpressions.RegexOptions.Multiline | System.Text.RegularExpressions.RegexOptions.IgnoreCase);
		List<string> extensions = FolderConvert.ParseExtensions(ConversionOptions.FileExtensions);
		foreach (string file in Directory.GetFiles(Path.GetDirectoryName(fullPath))) {
			string text = file != fullPath && extensions.Contains(Path.GetExtension(file).ToLower()) ? File.ReadAllText(file) : "";
			if (include.IsMatch(text))
				IncludingLines.AddRange(Strings.SplitLines(text));
		}
	}

	/// <summary>
	/// The lines that included headers brought in go once the scans have read them, and so do
	/// the constants those headers define: the header's own conversion writes them.
	/// </summary>
	internal static string RemoveIncludedLines(string text)
	{
		if (text.IndexOf(ProcessOnlyStart, StringComparison.Ordinal) == -1)
			return text;
		List<string> lines = new List<string>(Strings.SplitLines(text));
		bool inHeader = false;
		foreach (string line in lines) {
			if (line.EndsWith(ProcessOnlyStart, StringComparison.Ordinal))
				inHeader = true;
			else if (line.EndsWith(ProcessOnlyEnd, StringComparison.Ordinal))
				inHeader = false;
			else if (inHeader && line.Trim().StartsWith("#define "))
				CleanupPasses.Defines.Remove(line.Trim().Substring("#define ".Length).Trim());
		}
		CleanupPasses.RemoveMarkedSections(lines);
		return string.Join(Strings.NewLine, lines.ToArray());
	}
}
