using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class Formatter
{
	internal static void FormatLine(ref string p0, List<string> p1, int p2, bool p3)
	{
	}
	internal static void FinishLine(ref string p0)
	{
	}
	internal static void AppendFollowing(ref string p0, List<string> p1, StringBuilder p2, int p3)
	{
	}
}
