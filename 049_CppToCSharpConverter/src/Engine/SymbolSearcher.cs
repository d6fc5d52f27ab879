/*
 * Gives callers one place for text searches and edits on C++ statements: word and character
 * lookups, bracket matching, argument splitting, range replacement and indent reading. Nearly
 * every member passes its arguments unchanged to Strings or StringHelpers, so those classes' rules
 * on literals, case and brackets apply as they stand. CleanStatement and GetLeadingTypeName do
 * their own work with regular expressions, and StartsWithWord trims leading space first. Methods
 * that edit take the text by ref and leave the new string in the caller's variable.
 */
using System.Text.RegularExpressions;

/// <summary>
/// Text helpers of Statements (the same concept as Strings, to which they hand on).
/// </summary>
internal static class SymbolSearcher
{
	internal static int CountOf(string text, char c, bool outsideStrings)
	{
		return StringHelpers.CountOf(text, c, outsideStrings);
	}

	internal static int IndexOfKeyword(string text, string word, int start, bool ignoreCase, bool outsideStrings)
	{
		// Gives the same result as the five-argument IndexOf below, since both go to
		// Strings.IndexOfWord.
		return Strings.IndexOfWord(text, word, start, ignoreCase, outsideStrings);
	}

	internal static void ReplaceWord(ref string text, string word, string replacement, bool ignoreCase, bool all, bool outsideStrings)
	{
		Strings.ReplaceKeyword(ref text, word, replacement, ignoreCase, all, outsideStrings);
	}

	internal static int IndexOf(string text, string value, int start)
	{
		return StringHelpers.IndexOf(text, value, start);
	}

	internal static int IndexOf(string text, string word, int start, bool ignoreCase, bool outsideStrings)
	{
		return Strings.IndexOfWord(text, word, start, ignoreCase, outsideStrings);
	}

	internal static int IndexOf(string text, char c, int start, bool outsideStrings)
	{
		return StringHelpers.IndexOf(text, c, start, outsideStrings);
	}

	// The statement without literals' contents, comments and runs of spaces.
	internal static string CleanStatement(string text)
	{
		// Every run of whitespace, newlines included, becomes one space, so "a  \n  b " gives "a
		// b" after the trim.
		return Regex.Replace(Strings.CodeOnly(text), @"\s+", " ").Trim();
	}

	// Index of the bracket opening the one closed at closeIndex.
	internal static int IndexOfBalancingParentheses(string text, int closeIndex, ArgumentGrouping grouping)
	{
		return Strings.GetOpeningIndex(text, closeIndex, grouping);
	}

	// "ns::Name<T>" gives "Name".
	internal static string GetNameOnly(string name)
	{
		return StringHelpers.GetShortTypeName(name);
	}

	// The type name that starts the text, with its qualifiers and template arguments.
	internal static string GetLeadingTypeName(string text)
	{
		// Leading space is trimmed before matching, so "  ns::List<int> x" gives "ns::List<int>";
		// text that does not start with a letter or underscore gives an empty string.
		Match match = Regex.Match(text.TrimStart(), @"^[A-Za-z_][\w:\.]*(\s*<[^()]*?>)?");
		return match.Value;
	}

	internal static string GetLeadingIdentifier(string text)
	{
		return Strings.GetFirstWord(text);
	}

	internal static int IndexOfMatchingParenthesis(string text, int openIndex, ArgumentGrouping grouping)
	{
		return Strings.GetClosingIndex(text, openIndex, grouping);
	}

	internal static string GetParenthesesContents(string text, int openIndex, ArgumentGrouping grouping)
	{
		return Strings.GetInnerText(text, openIndex, grouping);
	}

	internal static string[] SplitArguments(string text, char separator)
	{
		return Strings.SplitArguments(text, separator);
	}

	internal static bool StartsWithWord(string text, string word, bool ignoreCase, bool wholeWord)
	{
		// Only the text is trimmed, not the word, so an indented line still matches.
		return Strings.StartsWithKeyword(text.TrimStart(), word, ignoreCase, wholeWord);
	}

	internal static void ReplaceRange(ref string text, int start, int length, string replacement)
	{
		Strings.ReplaceRange(ref text, start, length, replacement);
	}

	internal static string GetLeadingWhitespace(string text)
	{
		return Strings.GetIndent(text);
	}
}
