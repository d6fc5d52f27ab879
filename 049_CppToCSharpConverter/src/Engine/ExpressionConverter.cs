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
	internal static bool ReplaceArrayPointerUse(ref string p0, string p1, string p2, int p3)
	{
		// The array p1 at p3 used as a pointer to its elements ("*a", "*(a + i)") is written as
		// its element; true when rewritten.
		string before = p0;
		int start = p3, end = p3 + p1.Length;
		DeclarationHelpers.PointerToElement(ref p0, p1, ref start, ref end);
		return p0 != before;
	}
	internal static void ConvertIntegerCondition(ref string p0, string p1, ref int p2, ref int p3)
	{
		// An integer used as a truth value.
		AddTruthComparison(ref p0, p1, "0", "", false, ref p2, ref p3);
	}
	internal static void _g156(ref string p0, ref int p1, ref int p2)
	{
	}
	internal static void _g130(ref string p0, string p1, string p2, int p3)
	{
	}
	internal static void AddTruthComparison(ref string p0, string p1, string p2, string p3, bool p4, ref int p5, ref int p6)
	{
		// A variable used as a truth value (C++ tests it against zero or null) gets the explicit
		// comparison C# needs: "if (p)" gives "if (p != null)", "!n" gives "n == 0". With p4 (the
		// type has its own operator !) the line stays.
		if (p4 || p5 < 0 || p6 > p0.Length)
			return;
		string before = p0.Substring(0, p5).TrimEnd();
		string after = p0.Substring(p6).TrimStart();
		bool negated = before.EndsWith("!") && !before.EndsWith("!=");
		string head = negated ? before.Substring(0, before.Length - 1).TrimEnd() : before;
		bool opens = head.EndsWith("&&") || head.EndsWith("||") || head.EndsWith("?") || System.Text.RegularExpressions.Regex.IsMatch(head, @"\b(if|while)\s*\($") || head.EndsWith("(") && negated;
		bool closes = after.StartsWith(")") || after.StartsWith("&&") || after.StartsWith("||") || after.StartsWith("?");
		if (!opens || !closes)
			return;
		string comparison = p1 + (negated ? " == " : " != ") + p2;
		int start = negated ? before.Length - 1 : p5;
		p0 = p0.Substring(0, start) + comparison + p0.Substring(p6);
		p5 = start;
		p6 = start + comparison.Length;
	}
	internal static void _g141(ref string p0, string p1, ref int p2, ref int p3)
	{
	}
	internal static void _g124(ref string p0, string p1, TypeIsAnIntegerType p2, int p3, int p4)
	{
	}
	internal static void ConvertIntegerToBool(ref string p0, string p1, int p2)
	{
		// A bool variable p1 (ending at p2) assigned or compared with an integer, as C++ allows:
		// 0 gives false, any other number true ("done = 1;", "if (done == 0)").
		if (p2 < 0 || p2 > p0.Length)
			return;
		System.Text.RegularExpressions.Match value = System.Text.RegularExpressions.Regex.Match(p0.Substring(p2), @"^(\s*[!=]?=\s*)(\d+)(?=\s*([;),&|?:}]|$))");
		if (value.Success)
			p0 = p0.Substring(0, p2) + value.Groups[1].Value + (value.Groups[2].Value.Trim('0').Length == 0 ? "false" : "true") + p0.Substring(p2 + value.Length);
	}
	// The access modifier goes in front of a member, as MainPass puts it.
	internal static void AddAccessModifier(ref string p0, string p1, bool p2, bool p3)
	{
		Converters.AddAccessModifier(ref p0, p1, p2, p3);
	}
	internal static void ConvertAttributeText(ref string p0)
	{
		// An attribute's text as C# writes it: "T::typeid" is typeof(T), "::" is '.', gcnew is
		// new, and the return value target is "return:".
		p0 = System.Text.RegularExpressions.Regex.Replace(p0, @"([A-Za-z_][\w:]*(<[^<>]*>)?)\s*::\s*typeid\b", "typeof($1)");
		p0 = System.Text.RegularExpressions.Regex.Replace(p0, @"\s*::\s*", ".");
		p0 = System.Text.RegularExpressions.Regex.Replace(p0, @"\bgcnew\b", "new");
		p0 = System.Text.RegularExpressions.Regex.Replace(p0, @"^returnvalue\s*:", "return:");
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
	internal static bool IsTextMacro(string p0)
	{
		// A macro that only marks a string literal (as wide or portable text).
		string name = p0.Trim();
		return name == "_T" || name == "TEXT" || name == "_TEXT" || name == "__TEXT" || name == "__T";
	}
	internal static void _g153(ref string p0, int p1, string p2, string p3, string p4)
	{
	}
	internal static void ZeroToNull(ref string p0)
	{
		// A char pointer given the null pointer 0 becomes a string, which takes null.
		p0 = System.Text.RegularExpressions.Regex.Replace(p0, @"=\s*0\s*$", "= null");
	}
	// C# parameters take no const: the table's word goes from the parameter.
	internal static void _g154(ref string p0)
	{
		StringHelpers.ReplaceWord(ref p0, _g1560._g1571 + " ", "", true, false, true);
	}
	internal static void ConvertCast(ref string p0, string p1)
	{
		// Each "cast<T>(x)" of the named kind becomes "(T)(x)" ("dynamic_cast" gives "(x as T)").
		for (int guard = 0; guard < 50; guard++) {
			int index = Strings.IndexOfWord(p0, p1, 0, false, true);
			int angle = index < 0 ? -1 : p0.IndexOf('<', index);
			if (angle < 0 || p0.Substring(index + p1.Length, angle - index - p1.Length).Trim().Length > 0)
				return;
			int angleClose = Strings.GetClosingIndex(p0, angle, ArgumentGrouping.Angle);
			int paren = angleClose < 0 ? -1 : p0.IndexOf('(', angleClose);
			int parenClose = paren < 0 ? -1 : Strings.GetClosingIndex(p0, paren, ArgumentGrouping.Round);
			if (parenClose < 0)
				return;
			string type = MemberConverter.ConvertType(p0.Substring(angle + 1, angleClose - angle - 1));
			string expression = p0.Substring(paren + 1, parenClose - paren - 1);
			string replacement = p1 == "dynamic_cast" ? "(" + expression + " as " + type + ")" : "(" + type + ")(" + expression + ")";
			p0 = p0.Substring(0, index) + replacement + p0.Substring(parenClose + 1);
		}
	}
	internal static void ConvertRemainingCasts(ref string p0)
	{
		// The casts left: dynamic_cast, and those C# has no word for.
		ConvertCast(ref p0, "dynamic_cast");
		ConvertCast(ref p0, "reinterpret_cast");
		ConvertCast(ref p0, "const_cast");
	}
	internal static void _g145(ref string p0, Dictionary<string, List<_g71>> p1, bool p2, string p3, string p4, string p5)
	{
	}
}
