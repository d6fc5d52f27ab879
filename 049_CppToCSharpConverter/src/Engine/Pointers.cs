using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class Pointers
{
	private static readonly string[] UnaryKeywords = { "return", "throw", "case", "else", "do" };

	/// <summary>
	/// The dereference marks left in a line go, since the variables are no longer pointers in C#:
	/// "*px = 10;" gives "px = 10;", "s += *q;" gives "s += q;", "*(p + i)" gives "p[i]". A '*'
	/// counts as a dereference where an operand starts (at the line start, after an operator, an
	/// opening bracket, a comma or return) and a name or '(' follows it directly; multiplications,
	/// pointer types, casts and comments stay.
	/// </summary>
	internal static void RemovePointerSyntax(ref string line)
	{
		if (line.IndexOf('*') < 0)
			return;
		string code = Strings.CodeOnly(line);
		StringBuilder result = new StringBuilder(line.Length);
		for (int i = 0; i < line.Length; i++) {
			if (i < code.Length && code[i] == '*' && i + 1 < code.Length && (char.IsLetter(code[i + 1]) || code[i + 1] == '_' || code[i + 1] == '(' || code[i + 1] == '*')) {
				if (IsOperandStart(result.ToString()) && (i == 0 || line[i - 1] != '/')) {
					int close = code[i + 1] == '(' ? Strings.GetClosingIndex(line, i + 1, ArgumentGrouping.Round) : -1;
					System.Text.RegularExpressions.Match offset = System.Text.RegularExpressions.Regex.Match(close < 0 ? "" : line.Substring(i + 2, close - i - 2), @"^\s*([A-Za-z_][\w.]*)\s*\+\s*(.+?)\s*$");
					if (offset.Success) {
						result.Append(offset.Groups[1].Value + "[" + offset.Groups[2].Value + "]");
						i = close;
					}
					continue;
				}
			}
			result.Append(line[i]);
		}
		line = result.ToString();
	}

	// An operand starts after this text (the text is empty or ends in an operator, an opening
	// bracket, a comma or return), so a '*' or '&' there is a dereference or an address-of.
	internal static bool IsOperandStart(string text)
	{
		string before = text.TrimEnd();
		char previous = before.Length == 0 ? '\0' : before[before.Length - 1];
		return previous == '\0' || "=(,[{;!&|?:+-*/%<~^".IndexOf(previous) > -1 || previous == '>' && before.EndsWith(" >") ||
			Array.IndexOf(UnaryKeywords, Strings.GetLastWord(before)) > -1;
	}
}
