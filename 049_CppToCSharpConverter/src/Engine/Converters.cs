using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class Converters
{
	internal static bool HandleDirective(ref string p0, List<string> p1, StringBuilder p2, string p3, string p4, out bool p5, ref int p6, StringBuilder p7, StringBuilder p8, ref string p9)
	{
		p5 = false;
		return false;
	}
	internal static void AddAccessModifier(ref string p0, string p1, bool p2, bool p3)
	{
	}
	internal static void ConvertHookCall(ref string p0)
	{
	}
	internal static bool ConvertAssert(ref string p0)
	{
		return false;
	}
	internal static void ConvertNullPointers(ref string p0, bool p1)
	{
	}
	internal static void ConvertCasts(ref string p0)
	{
	}
	internal static bool HandleSpecialStatement(string p0, List<string> p1, int p2, StringBuilder p3, out bool p4)
	{
		p4 = false;
		return false;
	}
	internal static void ConvertDeleteStatements(ref string p0)
	{
	}
	internal static void ConvertNewStatements(ref string p0)
	{
	}
	internal static void ConvertSizeof(ref string p0)
	{
	}
	internal static void ReplaceOperatorKeyword(ref string p0, string p1, string p2)
	{
	}
	internal static void ConvertInitializerList(ref string p0, StringBuilder p1, ref bool p2, out bool p3)
	{
		p3 = false;
	}
	internal static void ExpandMacroCalls(ref string p0, object p1, bool p2, Stack<ClassInfo> p3, string p4, string p5)
	{
	}
	internal static void QualifyStaticCalls(ref string p0, string p1, bool p2, string p3)
	{
	}
	internal static void ConvertThisReferences(ref string p0, string p1, bool p2)
	{
	}
	internal static void ConvertScopeResolution(ref string p0)
	{
	}
	internal static void ConvertArrowOperators(ref string p0)
	{
	}
	internal static void ConvertConstructorCalls(ref string p0, string p1)
	{
	}
	internal static void ConvertStringLiterals(ref string p0)
	{
	}
	internal static void PrepareFormatting(List<string> lines)
	{
		Formatter.Reset();
	}
	internal static void QualifyConflictingTypeNames(ref string p0, List<string> p1)
	{
	}
	internal static void ConvertMacroHeader(ref string p0, ref LineCodeType p1, List<string> p2, int p3)
	{
	}
	internal static void WriteDefaultParameterOverloads(string p0, string p1, List<string> p2, StringBuilder p3, bool p4, bool p5, Stack<ClassInfo> p6, string p7, string p8)
	{
	}
	internal static void AddTypeAccessModifier(ref string p0, string p1, string p2, bool p3, object p4, string p5, bool p6, bool p7)
	{
	}
	internal static void SeparateOpeningBrace(ref string p0)
	{
	}
}
