using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class BlockHelpers
{
	internal static bool IsClosingBrace(string p0)
	{
		return false;
	}
	internal static bool IsStartOfExternBlock(string p0, List<string> p1, int p2)
	{
		return false;
	}
	internal static bool PropertyIsCodeContainingGetAndSetStatements(List<string> p0, string p1, int p2, bool p3, bool p4, out int p5, string p6, bool p7)
	{
		p5 = 0;
		return false;
	}
	internal static void TranslateFillSpecialMethods(ref string p0, out string p1)
	{
		p1 = "";
	}
	internal static void RemoveLocalVariables(int p0, List<_g1695> p1)
	{
	}
}
