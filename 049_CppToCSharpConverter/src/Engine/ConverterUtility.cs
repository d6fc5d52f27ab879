using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;

/// <summary>
/// Text helpers of FunctionTranslator (the same concept as Strings, on which they build).
/// </summary>
internal static class ConverterUtility
{
	internal static string CurrentIndent { get { return Strings.CurrentIndent; } }

	internal static string ContentInsideBrackets(string line, int openIndex, ArgumentGrouping grouping)
	{
		return Strings.GetInnerText(line, openIndex, grouping);
	}

	internal static string ContentInsideBrackets(string line, int openIndex, int closeIndex)
	{
		return StringHelpers.GetInnerText(line, openIndex, closeIndex);
	}

	// text ends with identifier (as a whole word when wholeWord).
	internal static bool EndsWithIdentifier(string text, string identifier, bool ignoreCase, bool wholeWord)
	{
		return StringHelpers.EndsWithKeyword(text.TrimEnd(), identifier, ignoreCase, wholeWord);
	}

	// "obj.Method(args)" gives "obj.Method".
	internal static string GetCallNameFromCallString(string call)
	{
		int paren = call.IndexOf('(');
		return (paren > -1 ? call.Substring(0, paren) : call).Trim();
	}

	internal static string GetFirstWord(string text)
	{
		return Strings.GetFirstWord(text);
	}

	internal static string GetLastWord(string text)
	{
		return Strings.GetLastWord(text);
	}

	internal static string GetLeadingWhitespace(string line)
	{
		return Strings.GetIndent(line);
	}

	// The next name (qualified) after index, skipping spaces.
	internal static string GetNextMainToken(string line, int index, bool qualified, bool withMarkers)
	{
		return StringHelpers.TokenAfter(line, index - 1, withMarkers, false).Trim();
	}

	internal static int IndexOfClosingAngleBracket(string line, int openIndex)
	{
		return Strings.GetClosingIndex(line, openIndex, ArgumentGrouping.Angle);
	}

	internal static int IndexOfClosingBracket(string line, int openIndex, ArgumentGrouping grouping)
	{
		return Strings.GetClosingIndex(line, openIndex, grouping);
	}

	internal static int IndexOfOutsideStrings(string line, string word, int start, bool ignoreCase, bool wholeWord)
	{
		return wholeWord ? Strings.IndexOfWord(line, word, start, ignoreCase, true) : IndexOfTextOutsideStrings(line, word, start, ignoreCase, false);
	}

	internal static int IndexOfOutsideStrings(string line, char c, int start, bool ignoreCase)
	{
		return StringHelpers.IndexOf(line, c, start, true);
	}

	internal static int IndexOfTextOutsideStrings(string line, string text, int start, bool ignoreCase, bool wholeWord)
	{
		if (wholeWord)
			return Strings.IndexOfWord(line, text, start, ignoreCase, true);
		if (start < 0 || start > line.Length)
			return -1;
		return Strings.CodeOnly(line).IndexOf(text, start, ignoreCase ? StringComparison.OrdinalIgnoreCase : StringComparison.Ordinal);
	}

	internal static bool IsCharInsideBrackets(string line, int index, ArgumentGrouping grouping)
	{
		return StringHelpers.IsInsideBrackets(line, index, grouping);
	}

	internal static bool IsNumeric(string text)
	{
		return StringHelpers.IsNumericLiteral(text);
	}

	/// <summary>
	/// The statement is a call of functionName (possibly assigned: "x = f(...)"), not a part of
	/// a larger expression.
	/// </summary>
	internal static bool MainStatementIsFunctionCall(string statement, string functionName, bool ignoreCase, bool wholeWord)
	{
		string text = statement.Trim();
		return Strings.StartsWithKeyword(text, functionName, ignoreCase, wholeWord) && text.Substring(functionName.Length).TrimStart().StartsWith("(");
	}

	internal static char NextCharInLine(string line, int index)
	{
		return StringHelpers.NextNonSpaceChar(line, index);
	}

	internal static char PreviousCharInLine(string line, int index)
	{
		return StringHelpers.PreviousNonSpaceChar(line, index);
	}

	internal static void ReplaceAt(ref string line, int start, int length, string replacement)
	{
		Strings.ReplaceRange(ref line, start, length, replacement);
	}

	internal static void ReplaceIdentifier(ref string line, string oldText, string newText, bool wholeWord, bool ignoreCase, bool outsideStrings)
	{
		Strings.ReplaceAll(ref line, oldText, newText, wholeWord, ignoreCase, outsideStrings);
	}

	// The text may be a literal (a format string), so literals are searched too.
	internal static void ReplaceText(ref string line, string oldText, string newText, bool wholeWord)
	{
		Strings.ReplaceAll(ref line, oldText, newText, wholeWord, false, false);
	}

	internal static void ReplaceText(ref string line, string oldText, string newText, bool wholeWord, bool ignoreCase, bool outsideStrings)
	{
		Strings.ReplaceAll(ref line, oldText, newText, wholeWord, ignoreCase, outsideStrings);
	}

	internal static string[] SplitCommaDelimited(string text, char separator)
	{
		return Strings.SplitArguments(text, separator);
	}
}

internal static class UtilityClass
{
	internal static string Indent { get { return StringServices.Indent; } }

	internal static bool IsIdentifier(string text)
	{
		return Regex.IsMatch(text, @"^[A-Za-z_]\w*$");
	}
}

internal static class NumberUtility
{
	internal static bool IsInteger(string text)
	{
		long number;
		return long.TryParse(text.Trim(), out number);
	}
}

internal static class TypeUtility
{
	// The output language's name of a basic type.
	internal static string FilterTypeName(equivalenttype type)
	{
		return BasicTypeInfo.GetCSharpName(type);
	}
}

internal static class StatementBlocks
{
	/// <summary>
	/// lines[index] is the one statement of an if/else/loop header without braces; indent is
	/// that header's indent.
	/// </summary>
	internal static bool IsSingleStatementBody(List<string> lines, int index, out string indent)
	{
		indent = "";
		int previous = StringServices.GetPreviousNonEmptyLineIndex(lines, index - 1);
		if (previous < 0)
			return false;
		string header = Strings.CodeOnly(lines[previous]).Trim();
		indent = Strings.GetIndent(lines[previous]);
		return Regex.IsMatch(header, @"^(if|else\s+if|while|for|foreach)\s*\(.*\)$|^else$");
	}
}

internal static class ExpressionSimplifier
{
	// "x.Count == 0 == false" and the like become plain comparisons; start and end keep their text.
	internal static void SimplifyBoolOperations(ref string line, ref int start, ref int end)
	{
		string before = line;
		line = Regex.Replace(line, @"!\s*\(\s*(\w+(?:\.\w+)*)\.Count == 0\s*\)", "$1.Count > 0");
		line = line.Replace("Count == 0 == false", "Count > 0").Replace("Count == 0 == true", "Count == 0");
		end += line.Length - before.Length;
	}
}

internal static class UserFunctions
{
	// The converted code declares its own function of this name, so the library call stays.
	internal static bool IsUserDefined(string name, int argumentCount)
	{
		return Statements.IsMethodName(name);
	}

	// The options' Global Function Replacements: each call of a row's C++ function takes the
	// row's C# name in place of the conversion of the function.
	internal static void ReplaceFunctions(ref string line)
	{
		foreach (string[] row in ReplacementGrid.ReadRows("Function Replacements"))
			if (row.Length > 1 && row[0].Trim().Length > 0)
				FunctionReplacer.ReplaceFunctionCall(ref line, row[0].Trim(), row[1].Trim(), -1);
	}
}
