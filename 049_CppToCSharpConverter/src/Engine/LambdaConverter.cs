using System.Collections.Generic;
using System.Text.RegularExpressions;

/// <summary>
/// C++11 lambdas: "[capture](params) -> type { ... }" becomes "(params) => { ... }".
/// </summary>
internal static class LambdaConverter
{
	private static readonly Regex LambdaStart = new Regex(@"\[[\w\s&=,\*]*\]\s*(\(|\{|mutable\b|->)");

	// Index of the '[' of the next lambda at or after start; -1 if none.
	internal static int FindLambda(string line, int start, List<string> lines, int index)
	{
		if (start >= line.Length)
			return -1;
		string code = Strings.CodeOnly(line);
		Match match = LambdaStart.Match(code, start);
		while (match.Success) {
			// An index expression follows a name or a closing bracket.
			char before = Strings.GetPreviousNonWhitespaceChar(code, match.Index);
			if (!Strings.IsIdentifierChar(before) && before != ')' && before != ']')
				return match.Index;
			match = match.NextMatch();
		}
		return -1;
	}

	internal static bool IsLambda(string line, int index)
	{
		return index > -1 && index < line.Length && line[index] == '[' && LambdaStart.IsMatch(line.Substring(index));
	}

	internal static void RemoveCaptureList(ref string line, int index)
	{
		int close = Strings.GetClosingIndex(line, index, ArgumentGrouping.Square);
		if (close > index)
			line = line.Substring(0, index) + line.Substring(close + 1).TrimStart();
	}

	// The "-> type" (and "mutable") after the parameter list closed at close goes.
	internal static void RemoveReturnType(ref string line, int close)
	{
		if (close < 0 || close >= line.Length)
			return;
		Match match = Regex.Match(line.Substring(close + 1), @"^\s*(mutable\s*)?(->\s*[\w:<>\*&\s]+?)?\s*(?=\{|$)");
		if (match.Success && match.Length > 0)
			line = line.Substring(0, close + 1) + line.Substring(close + 1 + match.Length);
	}
}
