using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class CodeHelpers
{
	internal static void SplitTypeName(string p0, out string p1, out string p2, out string p3)
	{
		// A type split into its name, its template arguments ("<int>", brackets kept, as
		// FunctionTranslator appends them) and its array brackets ("[]", "[,]").
		string text = p0.Trim();
		p3 = "";
		int bracket = text.IndexOf('[');
		if (bracket > -1 && (text.IndexOf('<') < 0 || bracket > text.LastIndexOf('>'))) {
			p3 = text.Substring(bracket).Replace(" ", "");
			text = text.Substring(0, bracket).TrimEnd();
		}
		p2 = "";
		int open = text.IndexOf('<');
		if (open > -1) {
			int close = Strings.GetClosingIndex(text, open, ArgumentGrouping.Angle);
			if (close > open) {
				p2 = text.Substring(open, close - open + 1);
				text = text.Substring(0, open) + text.Substring(close + 1);
			}
		}
		p1 = text.Trim();
	}
	internal static string GetElementType(string p0)
	{
		// The element type in template arguments: the last of "<K, V>", "" when there are none.
		string text = p0.Trim();
		if (text.StartsWith("<") && text.EndsWith(">"))
			text = text.Substring(1, text.Length - 2);
		string[] arguments = Strings.SplitArguments(text, ',');
		return arguments.Length == 0 ? "" : arguments[arguments.Length - 1].Trim();
	}
	internal static int GetClosingIndex(string p0, int p1, ArgumentGrouping p2, int p3)
	{
		return Strings.GetClosingIndex(p0, p1, p2);
	}
	internal static void _g1439(ref string p0, string p1)
	{
	}
	// One indent level.
	internal static string Indent { get { return StringServices.Indent; } }
	internal static bool IsQualifiedName(string p0)
	{
		// A (qualified) name.
		return System.Text.RegularExpressions.Regex.IsMatch(p0.Trim(), @"^[A-Za-z_]\w*(\s*::\s*[A-Za-z_]\w*)*$");
	}
	internal static void Reset()
	{
	}
	internal static void ExtractComment(ref string p0, out string p1)
	{
		StringServices.ExtractComment(ref p0, out p1);
	}
	internal static string CommentOut(string p0)
	{
		// The line commented out (a declaration with no C# form).
		return StringServices.CommentOut(p0);
	}
	internal static int GetNextNonEmptyLineIndex(List<string> p0, int p1, bool p2)
	{
		// Index of the next non-empty line.
		return StringServices.GetNextNonEmptyLineIndex(p0, p1, true);
	}
	internal static void _g1475(ref string p0)
	{
	}
	internal static int GetNextNonEmptyLineIndex(List<string> p0, int p1)
	{
		return StringServices.GetNextNonEmptyLineIndex(p0, p1, true);
	}
	internal static void _g1466(ref string p0)
	{
	}
	internal static bool IsOctalLiteralAt(string p0, int p1)
	{
		// The '0' at p1 starts an octal literal ("0755"): no word or number before it, octal
		// digits after it, and no fraction or exponent.
		if (p1 < 0 || p1 >= p0.Length || p0[p1] != '0' || p1 > 0 && (Strings.IsIdentifierChar(p0[p1 - 1]) || p0[p1 - 1] == '.'))
			return false;
		System.Text.RegularExpressions.Match match = System.Text.RegularExpressions.Regex.Match(p0.Substring(p1), @"^0[0-7]+([uUlL]*)(?![\w.])");
		return match.Success;
	}
	internal static string NormalizeDirective(string p0)
	{
		// A directive with blanks after its '#' ("#  define X 1", "# endif") as the passes
		// read it: "#define X 1".
		return System.Text.RegularExpressions.Regex.Replace(p0, @"^(\s*)#[ \t]+(?=[A-Za-z])", "$1#");
	}
	internal static void _g1418(ref string p0, int p1)
	{
	}
	internal static bool FindLineStartingWith(List<string> p0, string p1, int p2, int p3, bool p4, bool p5, out int p6)
	{
		// The first of the p3 lines from p2 that starts with p1 (p4: leading blanks left out; p5:
		// case ignored); p6 is its index.
		StringComparison comparison = p5 ? StringComparison.OrdinalIgnoreCase : StringComparison.Ordinal;
		for (p6 = p2; p6 < p0.Count && p6 < p2 + p3; p6++)
			if ((p4 ? p0[p6].TrimStart() : p0[p6]).StartsWith(p1, comparison))
				return true;
		p6 = -1;
		return false;
	}
	internal static void KeepWordsApartAt(ref string p0, int p1)
	{
		// Where a pointer or reference mark was taken out at p1, the words it stood between
		// ("int*Get()") keep a space.
		if (p1 > 0 && p1 < p0.Length && Strings.IsIdentifierChar(p0[p1 - 1]) && Strings.IsIdentifierChar(p0[p1]))
			p0 = p0.Insert(p1, " ");
	}
	internal static string GetExtraIndent(string p0, string p1)
	{
		// The indentation the line p1 has beyond p0 (an accessor's beyond its property's), which
		// the accessor's body lines lose.
		string indent = Strings.GetIndent(p1);
		return indent.StartsWith(p0) ? indent.Substring(p0.Length) : "";
	}
}
