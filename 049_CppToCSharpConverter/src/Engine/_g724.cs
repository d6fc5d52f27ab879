using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g724
{
	private const string ProcessOnlyStart = "Dorbevo Process Only Start";
	private const string ProcessOnlyEnd = "Dorbevo Process Only End";
	private const string HeaderFileEnd = "Dorbevo Header File End";

	// The headers brought into the file being converted, each once.
	private static readonly List<string> includedHeaders = new List<string>();

	internal static void _g97()
	{
		includedHeaders.Clear();
	}

	/// <summary>
	/// An #include (p0, line p2 of p1) of a header found beside the file p3 (or beside the header
	/// that includes it), or else in the include folders p4 (one a line), brings the header's
	/// lines in below the line. Pass one then records what they define and declare, and the scans
	/// read their types, but the lines are not converted: they stand between process-only
	/// markers, or, inside such a section already (p5), end with a header marker. The header is
	/// pushed on p6 until its end marker. A header not found, one already brought in and the file
	/// itself leave the line as it is; p7 (aborted) is never set here.
	/// </summary>
	internal static void _g731(ref string p0, List<string> p1, int p2, string p3, string p4, bool p5, Stack<FileInfo> p6, out bool p7, bool p8)
	{
		p7 = false;
		System.Text.RegularExpressions.Match match = System.Text.RegularExpressions.Regex.Match(p0.Trim(), "^#\\s*include\\s*([\"<])\\s*([^\">]+?)\\s*[\">]");
		if (!match.Success)
			return;
		List<string> folders = new List<string>();
		if (match.Groups[1].Value == "\"")
			folders.Add(p6.Count > 0 ? p6.Peek().DirectoryName : p3.Length > 0 ? Path.GetDirectoryName(Path.GetFullPath(p3)) : "");
		folders.AddRange(p4.Split(new char[] { '\n', '\r', ';' }, StringSplitOptions.RemoveEmptyEntries));
		string name = match.Groups[2].Value.Replace('\\', Path.DirectorySeparatorChar).Replace('/', Path.DirectorySeparatorChar);
		foreach (string folder in folders) {
			if (folder.Trim().Length == 0)
				continue;
			FileInfo header = new FileInfo(Path.Combine(folder.Trim(), name));
			if (!header.Exists)
				continue;
			if (includedHeaders.Contains(header.FullName) || p3.Length > 0 && header.FullName == Path.GetFullPath(p3))
				return;
			includedHeaders.Add(header.FullName);
			List<string> lines = new List<string>(Strings.SplitLines(File.ReadAllText(header.FullName)));
			if (p5)
				lines.Add("//" + HeaderFileEnd);
			else {
				lines.Insert(0, "//" + ProcessOnlyStart);
				lines.Add("//" + ProcessOnlyEnd);
			}
			p1.InsertRange(p2 + 1, lines);
			p6.Push(header);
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
				_g75._g91.Remove(line.Trim().Substring("#define ".Length).Trim());
		}
		_g75._g103(lines);
		return string.Join(Strings.NewLine, lines.ToArray());
	}
}
