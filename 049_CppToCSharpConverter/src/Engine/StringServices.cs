using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;

/// <summary>
/// Line services of the passes: comments, indents, neighbouring lines.
/// </summary>
internal static class StringServices
{
	// One indent level of the converted code, from the formatting options.
	internal static string Indent {
		get {
			if (Convert.ToBoolean(DorbevoSettings.GetOptionValue("Indent With Tabs", "false")))
				return "\t";
			int size;
			if (!int.TryParse(DorbevoSettings.GetOptionValue("Indent Size", "4"), out size) || size < 0)
				size = 4;
			return new string(' ', size);
		}
	}

	internal static string IndentOf(int level)
	{
		StringBuilder result = new StringBuilder();
		for (int i = 0; i < level; i++)
			result.Append(Indent);
		return result.ToString();
	}

	/// <summary>
	/// Cuts a trailing // comment (outside literals) off the line; comment is its text after "//".
	/// </summary>
	internal static void ExtractComment(ref string line, out string comment)
	{
		comment = "";
		string code = Strings.CodeOnly(line);
		if (code.Length < line.Length && line.Substring(code.Length).StartsWith("//") && code.Trim().Length > 0) {
			comment = line.Substring(code.Length + 2);
			line = line.Substring(0, code.Length).TrimEnd();
		}
	}

	internal static string CommentOut(string line)
	{
		return Strings.GetIndent(line) + "//" + line.TrimStart();
	}

	internal static int GetNextNonEmptyLineIndex(List<string> lines, int start, bool skipIgnored)
	{
		for (int i = Math.Max(start, 0); i < lines.Count; i++)
			if (lines[i].Trim().Length > 0 && !(skipIgnored && lines[i] == "ignore"))
				return i;
		return -1;
	}

	internal static int GetPreviousNonEmptyLineIndex(List<string> lines, int start)
	{
		for (int i = Math.Min(start, lines.Count - 1); i >= 0; i--)
			if (lines[i].Trim().Length > 0 && lines[i] != "ignore")
				return i;
		return -1;
	}

	// The indent as whole levels of the configured indent.
	internal static string NormalizeIndent(string line)
	{
		string indent = Strings.GetIndent(line).Replace("\t", "    ");
		return IndentOf((indent.Length + 2) / 4) + line.TrimStart();
	}
}

/// <summary>
/// Indents the lines of FormattingPass by their brace depth.
/// </summary>
internal static class Formatter
{
	private static int depth;
	private static bool pendingSingleStatement;

	internal static void Reset()
	{
		depth = 0;
		pendingSingleStatement = false;
	}

	internal static void FormatLine(ref string line, List<string> lines, int index, bool keepIndent)
	{
		string text = line.Trim();
		if (keepIndent || text.Length == 0)
			return;
		if (text.StartsWith("}"))
			depth = Math.Max(depth - 1, 0);
		int level = depth + (pendingSingleStatement && !text.StartsWith("{") ? 1 : 0);
		if (Regex.IsMatch(text, @"^(case\b.*|default\s*):") && level > 0)
			level--;
		line = new string(' ', level * 4) + text;
		string code = Strings.CodeOnly(text);
		if (text.StartsWith("#") || text.StartsWith("//"))
			return;
		int opened = 0, closed = 0;
		foreach (char c in code) {
			if (c == '{')
				opened++;
			else if (c == '}')
				closed++;
		}
		depth = Math.Max(depth + opened - closed + (text.StartsWith("}") ? 1 : 0), 0);
		// A control header without a brace indents the one statement under it.
		pendingSingleStatement = Regex.IsMatch(code, @"^(if|else if|while|for|foreach)\s*\(.*\)\s*$|^else$|^do$");
	}

	internal static void FinishLine(ref string line)
	{
		line = line.TrimEnd();
	}

	/// <summary>
	/// With the brace style "SameLine" (options), a line that is only an opening brace goes to
	/// the end of the code line written before it, unless that line ends a statement or block,
	/// or holds a comment or directive.
	/// </summary>
	internal static bool JoinsOpeningBrace(string line, StringBuilder result)
	{
		if (line.Trim() != "{" || DorbevoSettings.GetOptionValue("Brace Style", "NewLine") != "SameLine")
			return false;
		int start = result.Length;
		while (start > 0 && result[start - 1] != '\n')
			start--;
		string previous = result.ToString(start, result.Length - start).Trim();
		string code = Strings.CodeOnly(previous).Trim();
		return code.Length > 0 && code.Length == previous.Length && !Regex.IsMatch(code, @"^(#|/\*|\*)|[;{}]$");
	}

	internal static void AppendFollowing(ref string line, List<string> lines, StringBuilder result, int index)
	{
	}
}

internal static class AccessModifiers
{
	internal static bool HasAccessModifier(string line)
	{
		return Regex.IsMatch(line.TrimStart(), @"^(\[.*\]\s*)?(public|private|protected|internal)\b(?!\s*:(?!:))");
	}
}

internal static class FileService
{
	internal static void AppendText(string path, string line)
	{
		File.AppendAllText(path, line + Environment.NewLine);
	}
}
