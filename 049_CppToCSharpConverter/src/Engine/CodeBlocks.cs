using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class CodeBlocks
{
	internal static void Initialize()
	{
	}
	internal static void ClearLocalVariables()
	{
	}
	internal static void ClearMethodState()
	{
	}
	internal static void ParseTemplateHeader(string p0, out string p1, out string p2)
	{
		p1 = p0;
		p2 = p0;
	}
	internal static void ExtractAttributes(ref string p0, out string p1)
	{
		p1 = "";
	}
	internal static void CloseBlock(Stack<Block> p0, List<string> p1, int p2, bool p3, out bool p4, out bool p5, out bool p6, out bool p7, out bool p8, out bool p9)
	{
		p4 = false;
		p5 = false;
		p6 = false;
		p7 = false;
		p8 = false;
		p9 = false;
	}
	internal static void ConvertFunctionPointerReturnType(ref string line, ref string returnType, List<string> lines, int lineIndex, ref int lastLineIndex, StringBuilder output, string leadingComments)
	{
		Conversion.ConvertFunctionPointerReturnType(ref line, ref returnType, lines, lineIndex, ref lastLineIndex, output, leadingComments);
	}
	internal static void RegisterMethod(List<string> p0, int p1, StringBuilder p2, bool p3, List<MethodReturningAddressSpecifierWhenParameterized> p4, Dictionary<string, string> p5, List<string> p6, string p7)
	{
	}
}
