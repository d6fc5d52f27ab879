using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class CodeHelpers
{
	internal static void SplitTypeName(string type, out string name, out string templateArguments, out string arrayBrackets)
	{
		// A type split into its name, its template arguments ("<int>", brackets kept, as
		// FunctionTranslator appends them) and its array brackets ("[]", "[,]").
		string text = type.Trim();
		arrayBrackets = "";
		int bracket = text.IndexOf('[');
		if (bracket > -1 && (text.IndexOf('<') < 0 || bracket > text.LastIndexOf('>'))) {
			arrayBrackets = text.Substring(bracket).Replace(" ", "");
			text = text.Substring(0, bracket).TrimEnd();
		}
		templateArguments = "";
		int open = text.IndexOf('<');
		if (open > -1) {
			int close = Strings.GetClosingIndex(text, open, ArgumentGrouping.Angle);
			if (close > open) {
				templateArguments = text.Substring(open, close - open + 1);
				text = text.Substring(0, open) + text.Substring(close + 1);
			}
		}
		name = text.Trim();
	}
	internal static string GetElementType(string templateArguments)
	{
		// The element type in template arguments: the last of "<K, V>", "" when there are none.
		string text = templateArguments.Trim();
		if (text.StartsWith("<") && text.EndsWith(">"))
			text = text.Substring(1, text.Length - 2);
		string[] arguments = Strings.SplitArguments(text, ',');
		return arguments.Length == 0 ? "" : arguments[arguments.Length - 1].Trim();
	}
	internal static int GetClosingIndex(string text, int openIndex, ArgumentGrouping grouping, int rank)
	{
		return Strings.GetClosingIndex(text, openIndex, grouping);
	}
	internal static void _g1439(ref string p0, string p1)
	{
	}
	// One indent level.
	internal static string Indent { get { return StringServices.Indent; } }
	internal static bool IsQualifiedName(string text)
	{
		// A (qualified) name.
		return System.Text.RegularExpressions.Regex.IsMatch(text.Trim(), @"^[A-Za-z_]\w*(\s*::\s*[A-Za-z_]\w*)*$");
	}
	internal static void Reset()
	{
	}
	internal static void ExtractComment(ref string line, out string comment)
	{
		StringServices.ExtractComment(ref line, out comment);
	}
	internal static string CommentOut(string line)
	{
		// The line commented out (a declaration with no C# form).
		return StringServices.CommentOut(line);
	}
	internal static int GetNextNonEmptyLineIndex(List<string> lines, int start, bool unused)
	{
		// Index of the next non-empty line.
		return StringServices.GetNextNonEmptyLineIndex(lines, start, true);
	}
	internal static void _g1475(ref string p0)
	{
	}
	internal static int GetNextNonEmptyLineIndex(List<string> lines, int start)
	{
		return StringServices.GetNextNonEmptyLineIndex(lines, start, true);
	}
	internal static void _g1466(ref string p0)
	{
	}
	internal static bool IsOctalLiteralAt(string text, int index)
	{
		// The '0' at index starts an octal literal ("0755"): no word or number before it, octal
		// digits after it, and no fraction or exponent.
		if (index < 0 || index >= text.Length || text[index] != '0' || index > 0 && (Strings.IsIdentifierChar(text[index - 1]) || text[index - 1] == '.'))
			return false;
		System.Text.RegularExpressions.Match match = System.Text.RegularExpressions.Regex.Match(text.Substring(index), @"^0[0-7]+([uUlL]*)(?![\w.])");
		return match.Success;
	}
	internal static string NormalizeDirective(string line)
	{
		// A directive with blanks after its '#' ("#  define X 1", "# endif") as the passes
		// read it: "#define X 1".
		return System.Text.RegularExpressions.Regex.Replace(line, @"^(\s*)#[ \t]+(?=[A-Za-z])", "$1#");
	}
	internal static void _g1418(ref string p0, int p1)
	{
	}
	internal static bool FindLineStartingWith(List<string> lines, string prefix, int start, int count, bool ignoreLeadingBlanks, bool ignoreCase, out int index)
	{
		// The first of the count lines from start that starts with prefix (ignoreLeadingBlanks:
		// leading blanks left out; ignoreCase: case ignored); index is where it stands.
		StringComparison comparison = ignoreCase ? StringComparison.OrdinalIgnoreCase : StringComparison.Ordinal;
		for (index = start; index < lines.Count && index < start + count; index++)
			if ((ignoreLeadingBlanks ? lines[index].TrimStart() : lines[index]).StartsWith(prefix, comparison))
				return true;
		index = -1;
		return false;
	}
	internal static void KeepWordsApartAt(ref string line, int index)
	{
		// Where a pointer or reference mark was taken out at index, the words it stood between
		// ("int*Get()") keep a space.
		if (index > 0 && index < line.Length && Strings.IsIdentifierChar(line[index - 1]) && Strings.IsIdentifierChar(line[index]))
			line = line.Insert(index, " ");
	}
	internal static string GetExtraIndent(string propertyIndent, string line)
	{
		// The indentation the line line has beyond propertyIndent (an accessor's beyond its property's), which
		// the accessor's body lines lose.
		string indent = Strings.GetIndent(line);
		return indent.StartsWith(propertyIndent) ? indent.Substring(propertyIndent.Length) : "";
	}
}
