using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class Generics
{
	internal static void RenameTypes(ref string p0, Dictionary<string, string> p1)
	{
	}
	internal static bool IsInactiveDefinition(string p0, Dictionary<string, int> p1, List<string> p2, bool p3)
	{
		return false;
	}
	internal static void ConvertTypeHeader(ref string p0, List<string> p1, int p2, string p3, Dictionary<string, string> p4)
	{
	}
}
