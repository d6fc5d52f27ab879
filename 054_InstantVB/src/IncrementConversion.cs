using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;

/// <summary>
/// The increment converter and the small expression passes the cleanup pass runs on each line
/// before the statement converter: increments, documentation comments, directive conditions,
/// char literals, the literal keywords of attribute arguments.
/// </summary>
internal class IncrementConversion
{
	/// <summary>
	/// "i++;", "++i;", "i--;" and "--i;" as statements become "i += 1;" and "i -= 1;". An
	/// increment inside a larger expression is left for the statement converter, which notes it.
	/// </summary>
	internal static void convertPostfixAndPrefixIncrements(ref string line, bool isStatement, List<string> lines, int index)
	{
		string indent = strings_CS.GetIndentation(line);
		Match m = Regex.Match(line.Trim(), @"^(?:(\+\+|--)\s*([\w.\[\]()]+)|([\w.\[\]()]+)\s*(\+\+|--))\s*(;?)\s*$");
		if (!m.Success)
			return;
		string target = m.Groups[2].Success && m.Groups[2].Value.Length > 0 ? m.Groups[2].Value : m.Groups[3].Value;
		string op = (m.Groups[1].Value.Length > 0 ? m.Groups[1].Value : m.Groups[4].Value) == "++" ? "+" : "-";
		line = indent + target + " " + op + "= 1" + m.Groups[5].Value;
	}

	/// <summary>
	/// The delegate form used by the cleanup pass for a single line.
	/// </summary>
	internal static void ConvertIncrements(ref string line, bool isStatement, List<string> lines, int index)
	{
		convertPostfixAndPrefixIncrements(ref line, isStatement, lines, index);
	}

	/// <summary>
	/// An increment statement on its own line.
	/// </summary>
	internal static void ConvertIncrementStatement(ref string line)
	{
		convertPostfixAndPrefixIncrements(ref line, true, null, -1);
	}

	/// <summary>
	/// A documentation comment ("/// text") becomes a VB one ("''' text").
	/// </summary>
	internal static void ConvertDocComment(ref string line)
	{
		int index = line.IndexOf("///", StringComparison.Ordinal);
		if (index > -1)
			line = line.Substring(0, index) + "'''" + line.Substring(index + 3);
	}

	/// <summary>
	/// The condition of a directive line (#if, #elif): C# operators become VB ones.
	/// </summary>
	internal static void ConvertDirectiveCondition(ref string line)
	{
		Match m = Regex.Match(line, @"^(\s*#\s*(?:if|elif)\s+)(.*)$");
		if (!m.Success)
			return;
		string condition = m.Groups[2].Value.Replace("&&", " AndAlso ").Replace("||", " OrElse ").Replace("==", " = ").Replace("!=", " <> ");
		condition = Regex.Replace(condition, @"!(?=\s*[\w(])", "Not ");
		line = m.Groups[1].Value + Regex.Replace(condition, @"\s{2,}", " ").Trim();
	}

	/// <summary>
	/// Splits off a trailing comment, handed back in saved.
	/// </summary>
	internal static void SplitOffTrailingComment(ref string line, out string saved)
	{
		TextHelper.SplitOffComment(ref line, out saved);
	}

	/// <summary>
	/// Char literals ('a', '\n' already converted) become VB char literals ("a"c).
	/// </summary>
	internal static void ConvertCharLiterals(ref string line)
	{
		line = Regex.Replace(line, @"(?<![\w""])'([^'\\])'", m => m.Groups[1].Value == "\"" ? "\"\"\"\"c" : "\"" + m.Groups[1].Value + "\"c");
	}

	/// <summary>
	/// typeof(X) in attribute arguments becomes GetType(X).
	/// </summary>
	internal static void ConvertTypeOf(ref string text)
	{
		text = Regex.Replace(text, @"\btypeof\s*\(", "GetType(");
	}

	/// <summary>
	/// The literal keywords: true, false, null.
	/// </summary>
	internal static void ConvertLiteralKeywords(ref string text, bool isStatement)
	{
		text = Regex.Replace(text, @"\btrue\b", "True");
		text = Regex.Replace(text, @"\bfalse\b", "False");
		text = Regex.Replace(text, @"\bnull\b", "Nothing");
	}

	/// <summary>
	/// Array arguments ("new string[] { ... }") become VB array literals; without the VB 2008
	/// target the element type is kept ("New String() {...}").
	/// </summary>
	internal static void ConvertArrayArguments(ref string text, bool keepType, List<string> lines)
	{
		text = Regex.Replace(text, @"\bnew\s+([\w.]+)\s*\[\s*\]\s*\{", m => keepType ? "New " + StylizeCode.ConvertType(m.Groups[1].Value) + "() {" : "{");
	}

	/// <summary>
	/// The operators of an expression: ==, !=, &amp;&amp;, ||, !.
	/// </summary>
	internal static void ConvertOperators(ref string text, bool isStatement, List<string> lines, ref int lineIndex, out bool changed, string unused)
	{
		string before = text;
		text = text.Replace("==", " = ").Replace("!=", " <> ").Replace("&&", " AndAlso ").Replace("||", " OrElse ");
		text = Regex.Replace(text, @"\s{2,}", " ");
		changed = text != before;
	}
}
