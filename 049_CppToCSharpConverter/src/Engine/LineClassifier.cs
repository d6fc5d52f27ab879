using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class LineClassifier
{
	internal static bool IsIgnorableLine(string p0)
	{
		return false;
	}
	internal static void ExtractFunctionPointerInvocationArgs(ref string p0, ref LineCodeType p1, List<string> p2, int p3)
	{
	}
}
