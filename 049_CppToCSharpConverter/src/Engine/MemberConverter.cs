using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class MemberConverter
{
	internal static void ConvertEnumMember(string p0, BlockStructure p1, StringBuilder p2, bool p3, string p4, ref string p5, out bool p6)
	{
		p6 = false;
	}
	internal static void ConvertMethodHeader(ref string p0, List<string> p1, ref int p2, ref int p3, StringBuilder p4, string p5, bool p6, out bool p7, List<string> p8, string p9, string p10, bool p11, bool p12, string p13, string p14, out bool p15, out bool p16, bool p17, Dictionary<string, MethodSignature> p18, string p19, bool p20, LineCodeType p21, BlockStructure p22)
	{
		p7 = false;
		p15 = false;
		p16 = false;
	}
	internal static void ConvertShorthandProperty(string p0, string p1, StringBuilder p2, bool p3)
	{
	}
	internal static void ConvertFieldDeclaration(ref string p0, List<string> p1, int p2, ref int p3, string p4, string p5, out string p6, string p7, bool p8, string p9, out string p10)
	{
		p6 = p4;
		p10 = p4;
	}
	internal static void ConvertVariableDeclaration(ref string p0, List<string> p1, ref int p2, bool p3, int p4, out string p5)
	{
		p5 = "";
	}
	internal static void ConvertForStatement(ref string p0, int p1, List<string> p2, ref int p3, out string p4)
	{
		p4 = "";
	}
	internal static void ConvertArrayDeclarations(ref string p0)
	{
	}
	internal static void ConvertPointerDeclarations(ref string p0)
	{
	}
	internal static void ConvertParameters(ref string p0, int p1, string p2, string[] p3, Parameter[] p4, string p5, StringBuilder p6, List<string> p7, int p8, ref int p9, List<string> p10, string p11, List<string> p12, string p13, bool p14, bool p15, LineCodeType p16, bool p17, ref bool p18, object p19)
	{
	}
	internal static void RemoveTemporaryMarkers(ref string p0)
	{
	}
	internal static void ConvertPropertyDeclaration(ref string p0, List<string> p1, int p2, string p3, bool p4)
	{
	}
	internal static void ConvertProperty2003(ref string p0, string p1, string p2, List<string> p3, int p4, string p5, string p6, Stack<ClassInfo> p7, StringBuilder p8, Dictionary<string, string> p9)
	{
	}
	internal static void ConvertIndexer(ref string p0, string p1, List<string> p2, int p3, string p4, string p5, bool p6)
	{
	}
	internal static void ConvertPropertyPrototype(ref string p0, string p1, List<string> p2, int p3, bool p4, bool p5)
	{
	}
	internal static void ConvertProperty(ref string p0, string p1, List<string> p2, int p3, string p4, string p5, bool p6, out bool p7)
	{
		p7 = false;
	}
	internal static void ConvertOperator(ref string p0, List<string> p1, int p2, bool p3, bool p4)
	{
	}
	internal static void ConvertEvent(ref string p0)
	{
	}
	internal static void AnalyzeBraceLine(string p0, out bool p1, out bool p2, out bool p3, out bool p4, out bool p5, out bool p6, out bool p7, out bool p8, out bool p9, out bool p10, out bool p11)
	{
		p1 = false;
		p2 = false;
		p3 = false;
		p4 = false;
		p5 = false;
		p6 = false;
		p7 = false;
		p8 = false;
		p9 = false;
		p10 = false;
		p11 = false;
	}
}
