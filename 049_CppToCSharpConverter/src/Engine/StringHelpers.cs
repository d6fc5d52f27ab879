using System;
using System.Collections.Generic;
using System.Text;

/// <summary>
/// String and line helpers of the obfuscated passes (the same concept as Strings, on which they
/// build): words outside literals, bracket matching, literal scanning, small text pieces.
/// </summary>
internal static class StringHelpers
{
	// Line break of the converted text.
	internal static readonly string NewLine = Strings.NewLine;

	// A letter or '_' (identifier start).
	internal static bool IsIdentifierStart(char c)
	{
		return char.IsLetter(c) || c == '_';
	}

	internal static bool _g1160(char c)
	{
		return char.IsLetter(c) || c == '_';
	}

	internal static IEnumerable<string> SplitLines(string code)
	{
		return Strings.SplitLines(code);
	}

	// Starts with prefix (as a whole word when wholeWord).
	internal static bool StartsWithKeyword(string text, string prefix, bool ignoreCase, bool wholeWord)
	{
		return Strings.StartsWithKeyword(text, prefix, ignoreCase, wholeWord);
	}

	// Ends with suffix (as a whole word when wholeWord).
	internal static bool EndsWithKeyword(string text, string suffix, bool ignoreCase, bool wholeWord)
	{
		if (!text.EndsWith(suffix, ignoreCase ? StringComparison.OrdinalIgnoreCase : StringComparison.Ordinal))
			return false;
		int before = text.Length - suffix.Length - 1;
		return !wholeWord || before < 0 || suffix.Length == 0 || !Strings.IsIdentifierChar(suffix[0]) || !Strings.IsIdentifierChar(text[before]);
	}

	internal static bool EndsWithKeyword(string text, string suffix)
	{
		return EndsWithKeyword(text, suffix, false, true);
	}

	// Leading indent.
	internal static string GetIndent(string line)
	{
		return Strings.GetIndent(line);
	}

	// A character literal ('a', '\n', L'x'): a #define of one becomes a char constant.
	internal static bool IsCharLiteral(string value)
	{
		return System.Text.RegularExpressions.Regex.IsMatch(value.Trim(), @"^[LuU]?'(\\.[^']*|[^'\\])'$");
	}

	// A numeric literal (with an optional sign, fraction, exponent and suffix).
	internal static bool IsNumericLiteral(string value)
	{
		string text = value.Trim().TrimEnd('f', 'F', 'l', 'L', 'u', 'U', 'd', 'D');
		double number;
		return text.Length > 0 && (double.TryParse(text, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, out number) || IsBeyondIntRange(text, 0));
	}

	// A string literal.
	internal static bool IsStringLiteral(string value)
	{
		string text = value.Trim();
		if (text.StartsWith("L"))
			text = text.Substring(1);
		return text.Length >= 2 && text[0] == '"' && text[text.Length - 1] == '"';
	}

	internal static string _g1178(string value)
	{
		return value;
	}

	/// <summary>
	/// The name at nameIndex is qualified ("X::name"); qualifierEnd is the index of that "::".
	/// </summary>
	internal static bool IsQualified(string line, int nameIndex, out int qualifierEnd)
	{
		qualifierEnd = -1;
		int index = nameIndex - 1;
		while (index >= 0 && line[index] == ' ')
			index--;
		if (index >= 1 && line[index] == ':' && line[index - 1] == ':') {
			qualifierEnd = index - 1;
			return true;
		}
		return false;
	}

	internal static bool IsQualified(string line, int nameIndex)
	{
		int qualifierEnd;
		return IsQualified(line, nameIndex, out qualifierEnd);
	}

	// Every character of value is one of characters.
	internal static bool ConsistsOf(string value, string characters)
	{
		if (value.Length == 0)
			return false;
		foreach (char c in value)
			if (characters.IndexOf(c) < 0)
				return false;
		return true;
	}

	// The text before index.
	internal static string TextBefore(string line, int index, bool fromLastWord)
	{
		if (index < 0)
			return "";
		return line.Substring(0, Math.Min(index, line.Length));
	}

	/// <summary>
	/// The token after index: its leading spaces, a (qualified, templated) name and, with
	/// withMarkers, the pointer/reference markers and spaces after it.
	/// </summary>
	internal static string TokenAfter(string line, int index, bool withMarkers, bool operators)
	{
		int start = index + 1, end = start;
		while (end < line.Length && line[end] == ' ')
			end++;
		int tokenStart = end, depth = 0;
		while (end < line.Length) {
			char c = line[end];
			if (Strings.IsIdentifierChar(c) || c == ':' || c == '.' || c == '<' && ++depth > 0 || c == '>' && depth-- > 0 || depth > 0)
				end++;
			else if (operators && end == tokenStart && (c == '-' || c == '!' || c == '&' || c == '*'))
				end++;
			else
				break;
		}
		if (withMarkers)
			while (end < line.Length && (line[end] == '*' || line[end] == '&' || line[end] == '^' || line[end] == ' '))
				end++;
		return start >= line.Length ? "" : line.Substring(start, end - start);
	}

	// A number at index too large for int.
	internal static bool IsBeyondIntRange(string value, int index)
	{
		string text = value.Substring(index).Trim().TrimEnd('u', 'U', 'l', 'L');
		long number;
		if (text.StartsWith("0x") || text.StartsWith("0X"))
			return long.TryParse(text.Substring(2), System.Globalization.NumberStyles.HexNumber, null, out number) && number > int.MaxValue;
		return long.TryParse(text, out number) && (number > int.MaxValue || number < int.MinValue);
	}

	internal static void ReplaceRange(ref string line, int start, int length, string replacement)
	{
		Strings.ReplaceRange(ref line, start, length, replacement);
	}

	// Replaces every occurrence (not as words), outside literals when outsideStrings.
	internal static void ReplaceAll(ref string line, string oldText, string replacement, bool outsideStrings)
	{
		Strings.ReplaceAll(ref line, oldText, replacement, false, false, outsideStrings);
	}

	internal static void ReplaceAll(ref string line, string oldText, string replacement, bool outsideStrings, bool ignoreCase, bool unused)
	{
		Strings.ReplaceAll(ref line, oldText, replacement, false, ignoreCase, outsideStrings);
	}

	// Replaces every whole-word occurrence.
	internal static void ReplaceWord(ref string line, string oldText, string replacement, bool wholeWord, bool ignoreCase, bool outsideStrings)
	{
		Strings.ReplaceAll(ref line, oldText, replacement, wholeWord, ignoreCase, outsideStrings);
	}

	internal static void ReplaceWord(ref string line, string oldText, string replacement, bool wholeWord)
	{
		Strings.ReplaceAll(ref line, oldText, replacement, wholeWord, false, true);
	}

	internal static string[] SplitArguments(string text, char separator)
	{
		return Strings.SplitArguments(text, separator);
	}

	// Last whole-word occurrence at or before start.
	internal static int _g1206(string text, string word, int start, bool ignoreCase, bool outsideStrings)
	{
		return LastIndexOfWord(text, word, start, ignoreCase, outsideStrings);
	}

	internal static int _g1220(string text, string word, int start, bool ignoreCase, bool outsideStrings)
	{
		return LastIndexOfWord(text, word, start, ignoreCase, outsideStrings);
	}

	private static int LastIndexOfWord(string text, string word, int start, bool ignoreCase, bool outsideStrings)
	{
		int found = -1, index = -1;
		while ((index = Strings.IndexOfWord(text, word, index + 1, ignoreCase, outsideStrings)) > -1 && index <= start)
			found = index;
		return found;
	}

	internal static int IndexOf(string text, string word, int start, bool ignoreCase, bool outsideStrings)
	{
		return Strings.IndexOfWord(text, word, start, ignoreCase, outsideStrings);
	}

	internal static int IndexOf(string text, char c, int start, bool outsideStrings)
	{
		if (start >= text.Length)
			return -1;
		return (outsideStrings ? Strings.CodeOnly(text) : text).IndexOf(c, Math.Max(start, 0));
	}

	internal static int IndexOf(string text, string value, int start)
	{
		return start > text.Length ? -1 : text.IndexOf(value, Math.Max(start, 0), StringComparison.Ordinal);
	}

	internal static int IndexOfWord(string text, string word, int start, bool ignoreCase, bool outsideStrings)
	{
		return Strings.IndexOfWord(text, word, start, ignoreCase, outsideStrings);
	}

	internal static int IndexOfWord(string text, string word, int start)
	{
		return Strings.IndexOfWord(text, word, start, false, true);
	}

	internal static int GetClosingIndex(string text, int openIndex, ArgumentGrouping grouping)
	{
		return Strings.GetClosingIndex(text, openIndex, grouping);
	}

	// The closing bracket of the group at openIndex and of the groups that follow it directly:
	// "[2][3]" is taken whole.
	internal static int GetLastClosingIndex(string text, int openIndex, ArgumentGrouping grouping)
	{
		int closeIndex = Strings.GetClosingIndex(text, openIndex, grouping);
		while (closeIndex > -1 && closeIndex + 1 < text.Length && text[closeIndex + 1] == text[openIndex] && Strings.GetClosingIndex(text, closeIndex + 1, grouping) > -1)
			closeIndex = Strings.GetClosingIndex(text, closeIndex + 1, grouping);
		return closeIndex;
	}

	internal static int GetOpeningIndex(string text, int closeIndex, ArgumentGrouping grouping)
	{
		return Strings.GetOpeningIndex(text, closeIndex, grouping);
	}

	internal static int _g1257(string text, int closeIndex, ArgumentGrouping grouping)
	{
		return Strings.GetOpeningIndex(text, closeIndex, grouping);
	}

	// Closing '>' of the template argument list opened at openIndex.
	internal static int GetTemplateClosingIndex(string text, int openIndex)
	{
		return Strings.GetClosingIndex(text, openIndex, ArgumentGrouping.Angle);
	}

	internal static void CollapseSpaces(ref string line)
	{
		Strings.CollapseSpaces(ref line);
	}

	// index lies inside a string or char literal or a // comment.
	internal static bool IsInLiteralOrComment(string line, int index)
	{
		string code = Strings.CodeOnly(line);
		return index >= code.Length || index < line.Length && code[index] != line[index] || index > 0 && index < code.Length && code[index] == ' ' && InLiteral(line, index);
	}

	// index lies inside a string literal that the line leaves open.
	internal static bool IsInOpenLiteral(string line, int index)
	{
		return InLiteral(line, index);
	}

	internal static bool _g1227(string line, int index)
	{
		return InLiteral(line, index);
	}

	private static bool InLiteral(string line, int index)
	{
		char quote = '\0';
		for (int i = 0; i < index && i < line.Length; i++) {
			char c = line[i];
			if (quote != '\0') {
				if (c == '\\')
					i++;
				else if (c == quote)
					quote = '\0';
			} else if (c == '"' || c == '\'')
				quote = c;
			else if (c == '/' && i + 1 < line.Length && line[i + 1] == '/')
				return true;
		}
		return quote != '\0';
	}

	// End index of the char literal starting at index; -1 when unclosed.
	internal static int GetCharLiteralEnd(string line, int index)
	{
		return LiteralEnd(line, index, '\'');
	}

	// End index of the string literal starting at index (the line's end when unclosed).
	internal static int GetStringLiteralEnd(string line, int index)
	{
		int end = LiteralEnd(line, index, '"');
		return end < 0 ? line.Length - 1 : end;
	}

	private static int LiteralEnd(string line, int index, char quote)
	{
		for (int i = index + 1; i < line.Length; i++) {
			if (line[i] == '\\')
				i++;
			else if (line[i] == quote)
				return i;
		}
		return -1;
	}

	// index lies inside an open bracket of the grouping.
	internal static bool IsInsideBrackets(string text, int index, ArgumentGrouping grouping)
	{
		char open, close;
		Strings.Brackets(grouping, out open, out close);
		string code = Strings.CodeOnly(text);
		int depth = 0;
		for (int i = 0; i < index && i < code.Length; i++) {
			if (code[i] == open)
				depth++;
			else if (code[i] == close)
				depth--;
		}
		return depth > 0;
	}

	internal static int CountOf(string text, string value, bool outsideStrings)
	{
		string searched = outsideStrings ? Strings.CodeOnly(text) : text;
		int count = 0, index = -1;
		while (value.Length > 0 && (index = searched.IndexOf(value, index + 1, StringComparison.Ordinal)) > -1)
			count++;
		return count;
	}

	internal static int CountOf(string text, char value, bool outsideStrings)
	{
		return CountOf(text, value.ToString(), outsideStrings);
	}

	// First non-space char at or after index ('\0' if none).
	internal static char NextNonSpaceChar(string line, int index)
	{
		for (int i = Math.Max(index, 0); i < line.Length; i++)
			if (!char.IsWhiteSpace(line[i]))
				return line[i];
		return '\0';
	}

	// Last non-space char at or before index ('\0' if none).
	internal static char PreviousNonSpaceChar(string line, int index)
	{
		for (int i = Math.Min(index, line.Length - 1); i >= 0; i--)
			if (!char.IsWhiteSpace(line[i]))
				return line[i];
		return '\0';
	}

	// First token: a word, or a run of operator characters.
	internal static string GetFirstToken(string text)
	{
		string trimmed = text.TrimStart();
		if (trimmed.Length == 0)
			return "";
		int end = 0;
		bool word = Strings.IsIdentifierChar(trimmed[0]);
		while (end < trimmed.Length && !char.IsWhiteSpace(trimmed[end]) && Strings.IsIdentifierChar(trimmed[end]) == word && (word || "=!<>+-*/%&|^".IndexOf(trimmed[end]) > -1 || end == 0))
			end++;
		return trimmed.Substring(0, Math.Max(end, 1));
	}

	// First word.
	internal static string GetFirstWord(string text)
	{
		return Strings.GetFirstWord(text);
	}

	internal static string _g1241(string text)
	{
		return Strings.GetFirstWord(text);
	}

	/// <summary>
	/// Short name of a type: template arguments and pointer/reference markers dropped, the
	/// last part of a qualified name.
	/// </summary>
	internal static string GetShortTypeName(string typeName)
	{
		string name = typeName.Trim();
		int angle = name.IndexOf('<');
		if (angle > -1)
			name = name.Substring(0, angle);
		name = name.TrimEnd('*', '&', '^', '%', ' ');
		int scope = Math.Max(name.LastIndexOf("::") > -1 ? name.LastIndexOf("::") + 1 : -1, name.LastIndexOf('.'));
		return scope > -1 ? name.Substring(scope + 1).Trim() : name;
	}

	// Last word.
	internal static string GetLastWord(string text)
	{
		return Strings.GetLastWord(text);
	}

	internal static string _g1246(string text)
	{
		return Strings.GetLastWord(text);
	}

	// Text between the bracket at openIndex and closeIndex.
	internal static string GetInnerText(string line, int openIndex, int closeIndex)
	{
		if (openIndex < 0 || closeIndex <= openIndex)
			return "";
		return line.Substring(openIndex + 1, closeIndex - openIndex - 1);
	}

	internal static string GetInnerText(string line, int openIndex, ArgumentGrouping grouping)
	{
		return Strings.GetInnerText(line, openIndex, grouping);
	}

	// word stands as a whole word at index.
	internal static bool IsWordAt(string text, string word, int index)
	{
		return Strings.IndexOfWord(text, word, index, false, false) == index;
	}

	internal static string Repeat(int count, string text)
	{
		StringBuilder result = new StringBuilder();
		for (int i = 0; i < count; i++)
			result.Append(text);
		return result.ToString();
	}
}
