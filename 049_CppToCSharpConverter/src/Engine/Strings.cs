using System;
using System.Collections.Generic;
using System.Text;

/// <summary>
/// Text helpers of the conversion passes: words and keywords found as whole words, optionally
/// outside string/char literals and comments; bracket matching; argument splitting; lines.
/// </summary>
internal static class Strings
{
	internal static readonly string NewLine = "\r\n";
	// Indent of the line being converted, set by Engine.MainPass.
	internal static string CurrentIndent = "";

	/// <summary>
	/// The lines of a text. An access label that heads a line ("public: int x;") stands on a
	/// line of its own.
	/// </summary>
	internal static string[] SplitLines(string text)
	{
		string[] lines = text.Replace("\r\n", "\n").Replace('\r', '\n').Split('\n');
		List<string> result = new List<string>(lines.Length);
		foreach (string line in lines) {
			System.Text.RegularExpressions.Match label = System.Text.RegularExpressions.Regex.Match(line, @"^(\s*)(public|private|protected|internal)\s*:(?!:)\s*(?=\S)");
			if (label.Success && !line.TrimStart().StartsWith("//")) {
				result.Add(label.Groups[1].Value + label.Groups[2].Value + ":");
				result.Add(label.Groups[1].Value + line.Substring(label.Length));
				continue;
			}
			// A template (or generic) header on the line of its type stands on a line of its own.
			System.Text.RegularExpressions.Match header = System.Text.RegularExpressions.Regex.Match(line, @"^(\s*)(template|generic)\s*<");
			int close = header.Success ? GetClosingIndex(line, header.Length - 1, ArgumentGrouping.Angle) : -1;
			System.Text.RegularExpressions.Match type = close < 0 ? System.Text.RegularExpressions.Match.Empty : System.Text.RegularExpressions.Regex.Match(line.Substring(close + 1), @"\s((public|private|ref|value|interface)\s+)*(class|struct|union)\s+\w+[^;]*$");
			if (type.Success && type.Index + type.Length == line.Length - close - 1) {
				result.Add(line.Substring(0, close + 1 + type.Index).TrimEnd());
				result.Add(header.Groups[1].Value + line.Substring(close + 1 + type.Index).Trim());
			} else
				result.Add(line);
		}
		return result.ToArray();
	}

	internal static string GetIndent(string line)
	{
		return line.Substring(0, line.Length - line.TrimStart().Length);
	}

	internal static bool IsIdentifierChar(char c)
	{
		return char.IsLetterOrDigit(c) || c == '_';
	}

	/// <summary>
	/// The line with string and char literals blanked (quotes kept) and any // comment cut off,
	/// so that its indexes still match the line.
	/// </summary>
	internal static string CodeOnly(string line)
	{
		StringBuilder result = new StringBuilder(line);
		char quote = '\0';
		for (int i = 0; i < line.Length; i++) {
			char c = line[i];
			if (quote != '\0') {
				if (c == '\\' && i + 1 < line.Length) {
					result[i] = ' ';
					result[++i] = ' ';
				} else if (c == quote)
					quote = '\0';
				else
					result[i] = ' ';
			} else if (c == '"' || c == '\'')
				quote = c;
			else if (c == '/' && i + 1 < line.Length && line[i + 1] == '/')
				return result.ToString(0, i);
		}
		return result.ToString();
	}

	/// <summary>
	/// Index of word at or after start where it stands as a whole word (no identifier character
	/// joins it at an end that is itself an identifier character); -1 if none.
	/// </summary>
	internal static int IndexOfWord(string text, string word, int start, bool ignoreCase, bool outsideStrings)
	{
		if (word.Length == 0 || start < 0)
			return -1;
		string searched = outsideStrings ? CodeOnly(text) : text;
		StringComparison comparison = ignoreCase ? StringComparison.OrdinalIgnoreCase : StringComparison.Ordinal;
		int index = start - 1;
		while (index + 1 <= searched.Length && (index = searched.IndexOf(word, index + 1, comparison)) > -1) {
			bool startOk = index == 0 || !IsIdentifierChar(word[0]) || !IsIdentifierChar(searched[index - 1]);
			int end = index + word.Length;
			bool endOk = end >= searched.Length || !IsIdentifierChar(word[word.Length - 1]) || !IsIdentifierChar(searched[end]);
			if (startOk && endOk)
				return index;
		}
		return -1;
	}

	internal static int IndexOfKeyword(string text, string keyword, int start, bool ignoreCase, bool outsideStrings)
	{
		return IndexOfWord(text, keyword, start, ignoreCase, outsideStrings);
	}

	internal static bool StartsWithKeyword(string text, string keyword, bool ignoreCase, bool wholeWord)
	{
		if (!text.StartsWith(keyword, ignoreCase ? StringComparison.OrdinalIgnoreCase : StringComparison.Ordinal))
			return false;
		return !wholeWord || text.Length == keyword.Length || !IsIdentifierChar(keyword[keyword.Length - 1]) || !IsIdentifierChar(text[keyword.Length]);
	}

	/// <summary>
	/// Replaces the first whole-word occurrence (every one when all is set).
	/// </summary>
	internal static void ReplaceKeyword(ref string text, string keyword, string replacement, bool ignoreCase, bool all, bool outsideStrings)
	{
		int index = IndexOfWord(text, keyword, 0, ignoreCase, outsideStrings);
		while (index > -1) {
			text = text.Substring(0, index) + replacement + text.Substring(index + keyword.Length);
			if (!all)
				return;
			index = IndexOfWord(text, keyword, index + replacement.Length, ignoreCase, outsideStrings);
		}
	}

	internal static void ReplaceKeyword(ref string text, string keyword, string replacement, bool ignoreCase)
	{
		ReplaceKeyword(ref text, keyword, replacement, ignoreCase, false, true);
	}

	/// <summary>
	/// Replaces every occurrence, as a whole word when wholeWord is set.
	/// </summary>
	internal static void ReplaceAll(ref string text, string oldText, string replacement, bool wholeWord, bool ignoreCase, bool outsideStrings)
	{
		if (oldText.Length == 0)
			return;
		StringComparison comparison = ignoreCase ? StringComparison.OrdinalIgnoreCase : StringComparison.Ordinal;
		int index = wholeWord ? IndexOfWord(text, oldText, 0, ignoreCase, outsideStrings) : (outsideStrings ? CodeOnly(text) : text).IndexOf(oldText, comparison);
		while (index > -1) {
			text = text.Substring(0, index) + replacement + text.Substring(index + oldText.Length);
			int next = index + replacement.Length;
			if (next > text.Length)
				return;
			index = wholeWord ? IndexOfWord(text, oldText, next, ignoreCase, outsideStrings) : (outsideStrings ? CodeOnly(text) : text).IndexOf(oldText, next, comparison);
		}
	}

	internal static void ReplaceAll(ref string text, string oldText, string replacement, bool wholeWord)
	{
		ReplaceAll(ref text, oldText, replacement, wholeWord, false, true);
	}

	internal static void ReplaceRange(ref string text, int start, int length, string replacement)
	{
		text = text.Substring(0, start) + replacement + text.Substring(start + length);
	}

	internal static void Brackets(ArgumentGrouping grouping, out char open, out char close)
	{
		switch (grouping) {
			case ArgumentGrouping.Square: open = '['; close = ']'; break;
			case ArgumentGrouping.Curly: open = '{'; close = '}'; break;
			case ArgumentGrouping.Angle: open = '<'; close = '>'; break;
			default: open = '('; close = ')'; break;
		}
	}

	/// <summary>
	/// Index of the bracket closing the one at openIndex (outside literals); -1 if none.
	/// </summary>
	internal static int GetClosingIndex(string text, int openIndex, ArgumentGrouping grouping)
	{
		char open, close;
		Brackets(grouping, out open, out close);
		string code = CodeOnly(text);
		int depth = 0;
		for (int i = Math.Max(openIndex, 0); i < code.Length; i++) {
			if (code[i] == open)
				depth++;
			else if (code[i] == close && --depth == 0)
				return i;
		}
		return -1;
	}

	/// <summary>
	/// Index of the bracket opening the one at closeIndex; -1 if none.
	/// </summary>
	internal static int GetOpeningIndex(string text, int closeIndex, ArgumentGrouping grouping)
	{
		char open, close;
		Brackets(grouping, out open, out close);
		string code = CodeOnly(text);
		int depth = 0;
		for (int i = Math.Min(closeIndex, code.Length - 1); i >= 0; i--) {
			if (code[i] == close)
				depth++;
			else if (code[i] == open && --depth == 0)
				return i;
		}
		return -1;
	}

	/// <summary>
	/// The text between the bracket at openIndex and its closing one ("" when unclosed).
	/// </summary>
	internal static string GetInnerText(string text, int openIndex, ArgumentGrouping grouping)
	{
		int closeIndex = GetClosingIndex(text, openIndex, grouping);
		return closeIndex < 0 ? "" : text.Substring(openIndex + 1, closeIndex - openIndex - 1);
	}

	/// <summary>
	/// Splits at separator where it stands outside brackets and literals.
	/// </summary>
	internal static string[] SplitArguments(string text, char separator)
	{
		List<string> parts = new List<string>();
		string code = CodeOnly(text);
		int depth = 0, start = 0;
		for (int i = 0; i < code.Length; i++) {
			char c = code[i];
			if (c == '(' || c == '[' || c == '{' || c == '<')
				depth++;
			else if (c == ')' || c == ']' || c == '}' || c == '>' && i > 0 && code[i - 1] != '-')
				depth--;
			else if (c == separator && depth <= 0) {
				parts.Add(text.Substring(start, i - start));
				start = i + 1;
			}
		}
		parts.Add(text.Substring(start));
		return parts.ToArray();
	}

	/// <summary>
	/// Runs of spaces after the indent become one space (literals are kept).
	/// </summary>
	internal static void CollapseSpaces(ref string text)
	{
		string indent = GetIndent(text);
		string code = CodeOnly(text);
		StringBuilder result = new StringBuilder(indent);
		for (int i = indent.Length; i < text.Length; i++) {
			if (i < code.Length && code[i] == ' ' && text[i] == ' ' && result.Length > indent.Length && result[result.Length - 1] == ' ')
				continue;
			result.Append(text[i]);
		}
		text = result.ToString().TrimEnd();
	}

	internal static bool EqualsIgnoringWhitespace(string first, string second)
	{
		return RemoveWhitespace(first) == RemoveWhitespace(second);
	}

	private static string RemoveWhitespace(string text)
	{
		StringBuilder result = new StringBuilder();
		foreach (char c in text)
			if (!char.IsWhiteSpace(c))
				result.Append(c);
		return result.ToString();
	}

	internal static char GetPreviousNonWhitespaceChar(string text, int index)
	{
		for (int i = Math.Min(index, text.Length) - 1; i >= 0; i--)
			if (!char.IsWhiteSpace(text[i]))
				return text[i];
		return '\0';
	}

	internal static string GetFirstWord(string text)
	{
		string trimmed = text.TrimStart();
		int end = 0;
		while (end < trimmed.Length && IsIdentifierChar(trimmed[end]))
			end++;
		return trimmed.Substring(0, end);
	}

	internal static string GetLastWord(string text)
	{
		string trimmed = text.TrimEnd();
		int start = trimmed.Length;
		while (start > 0 && IsIdentifierChar(trimmed[start - 1]))
			start--;
		return trimmed.Substring(start);
	}
}
