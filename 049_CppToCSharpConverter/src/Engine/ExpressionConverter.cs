using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class ExpressionConverter
{
	internal static void _g114(ref string p0, string p1, int p2, int p3, ref bool p4)
	{
	}
	internal static void _g115(ref string p0, string p1, ref int p2, ref int p3)
	{
	}
	internal static bool ReplaceArrayPointerUse(ref string line, string arrayName, string p2, int index)
	{
		// The array arrayName at index used as a pointer to its elements ("*a", "*(a + i)") is
		// written as its element; true when rewritten.
		string before = line;
		int start = index, end = index + arrayName.Length;
		DeclarationHelpers.PointerToElement(ref line, arrayName, ref start, ref end);
		return line != before;
	}
	internal static void ConvertIntegerCondition(ref string line, string expression, ref int start, ref int end)
	{
		// An integer used as a truth value.
		AddTruthComparison(ref line, expression, "0", "", false, ref start, ref end);
	}
	internal static void _g156(ref string p0, ref int p1, ref int p2)
	{
	}
	internal static void _g130(ref string p0, string p1, string p2, int p3)
	{
	}
	internal static void AddTruthComparison(ref string line, string expression, string zeroValue, string p3, bool hasNotOperator, ref int expressionStart, ref int expressionEnd)
	{
		// A variable used as a truth value (C++ tests it against zero or null) gets the explicit
		// comparison C# needs: "if (p)" gives "if (p != null)", "!n" gives "n == 0". With
		// hasNotOperator (the type has its own operator !) the line stays.
		if (hasNotOperator || expressionStart < 0 || expressionEnd > line.Length)
			return;
		string before = line.Substring(0, expressionStart).TrimEnd();
		string after = line.Substring(expressionEnd).TrimStart();
		bool negated = before.EndsWith("!") && !before.EndsWith("!=");
		string head = negated ? before.Substring(0, before.Length - 1).TrimEnd() : before;
		bool opens = head.EndsWith("&&") || head.EndsWith("||") || head.EndsWith("?") || System.Text.RegularExpressions.Regex.IsMatch(head, @"\b(if|while)\s*\($") || head.EndsWith("(") && negated;
		bool closes = after.StartsWith(")") || after.StartsWith("&&") || after.StartsWith("||") || after.StartsWith("?");
		if (!opens || !closes)
			return;
		string comparison = expression + (negated ? " == " : " != ") + zeroValue;
		int start = negated ? before.Length - 1 : expressionStart;
		line = line.Substring(0, start) + comparison + line.Substring(expressionEnd);
		expressionStart = start;
		expressionEnd = start + comparison.Length;
	}
	internal static void _g141(ref string p0, string p1, ref int p2, ref int p3)
	{
	}
	internal static void _g124(ref string p0, string p1, TypeIsAnIntegerType p2, int p3, int p4)
	{
	}
	internal static void ConvertIntegerToBool(ref string line, string variableName, int end)
	{
		// A bool variable variableName (ending at end) assigned or compared with an integer, as C++
		// allows: 0 gives false, any other number true ("done = 1;", "if (done == 0)").
		if (end < 0 || end > line.Length)
			return;
		System.Text.RegularExpressions.Match value = System.Text.RegularExpressions.Regex.Match(line.Substring(end), @"^(\s*[!=]?=\s*)(\d+)(?=\s*([;),&|?:}]|$))");
		if (value.Success)
			line = line.Substring(0, end) + value.Groups[1].Value + (value.Groups[2].Value.Trim('0').Length == 0 ? "false" : "true") + line.Substring(end + value.Length);
	}
	// The access modifier goes in front of a member, as MainPass puts it.
	internal static void AddAccessModifier(ref string line, string access, bool isManagedRefType, bool isManagedValueType)
	{
		Converters.AddAccessModifier(ref line, access, isManagedRefType, isManagedValueType);
	}
	internal static void ConvertAttributeText(ref string attribute)
	{
		// An attribute's text as C# writes it: "T::typeid" is typeof(T), "::" is '.', gcnew is
		// new, and the return value target is "return:".
		attribute = System.Text.RegularExpressions.Regex.Replace(attribute, @"([A-Za-z_][\w:]*(<[^<>]*>)?)\s*::\s*typeid\b", "typeof($1)");
		attribute = System.Text.RegularExpressions.Regex.Replace(attribute, @"\s*::\s*", ".");
		attribute = System.Text.RegularExpressions.Regex.Replace(attribute, @"\bgcnew\b", "new");
		attribute = System.Text.RegularExpressions.Regex.Replace(attribute, @"^returnvalue\s*:", "return:");
	}
	internal static void _g107(List<string> p0)
	{
	}
	internal static void _g129(ref string p0)
	{
	}
	internal static void _g128(ref string p0)
	{
	}
	internal static void _g125(ref string p0)
	{
	}
	internal static void _g126(ref string p0)
	{
	}
	internal static bool IsTextMacro(string macroName)
	{
		// A macro that only marks a string literal (as wide or portable text).
		string name = macroName.Trim();
		return name == "_T" || name == "TEXT" || name == "_TEXT" || name == "__TEXT" || name == "__T";
	}
	internal static void _g153(ref string p0, int p1, string p2, string p3, string p4)
	{
	}
	internal static void ZeroToNull(ref string line)
	{
		// A char pointer given the null pointer 0 becomes a string, which takes null.
		line = System.Text.RegularExpressions.Regex.Replace(line, @"=\s*0\s*$", "= null");
	}
	// C# parameters take no const: the table's word goes from the parameter.
	internal static void _g154(ref string p0)
	{
		StringHelpers.ReplaceWord(ref p0, _g1560._g1571 + " ", "", true, false, true);
	}
	internal static void ConvertCast(ref string line, string castKeyword)
	{
		// Each "cast<T>(x)" of the named kind becomes "(T)(x)" ("dynamic_cast" gives "(x as T)").
		for (int guard = 0; guard < 50; guard++) {
			int index = Strings.IndexOfWord(line, castKeyword, 0, false, true);
			int angle = index < 0 ? -1 : line.IndexOf('<', index);
			if (angle < 0 || line.Substring(index + castKeyword.Length, angle - index - castKeyword.Length).Trim().Length > 0)
				return;
			int angleClose = Strings.GetClosingIndex(line, angle, ArgumentGrouping.Angle);
			int paren = angleClose < 0 ? -1 : line.IndexOf('(', angleClose);
			int parenClose = paren < 0 ? -1 : Strings.GetClosingIndex(line, paren, ArgumentGrouping.Round);
			if (parenClose < 0)
				return;
			string type = MemberConverter.ConvertType(line.Substring(angle + 1, angleClose - angle - 1));
			string expression = line.Substring(paren + 1, parenClose - paren - 1);
			string replacement = castKeyword == "dynamic_cast" ? "(" + expression + " as " + type + ")" : "(" + type + ")(" + expression + ")";
			line = line.Substring(0, index) + replacement + line.Substring(parenClose + 1);
		}
	}
	internal static void ConvertRemainingCasts(ref string line)
	{
		// The casts left: dynamic_cast, and those C# has no word for.
		ConvertCast(ref line, "dynamic_cast");
		ConvertCast(ref line, "reinterpret_cast");
		ConvertCast(ref line, "const_cast");
	}
	internal static void _g145(ref string p0, Dictionary<string, List<_g71>> p1, bool p2, string p3, string p4, string p5)
	{
	}
}
