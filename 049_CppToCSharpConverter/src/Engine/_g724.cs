using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g724
{
	internal static void _g97()
	{
	}
	internal static void _g731(ref string p0, List<string> p1, int p2, string p3, string p4, bool p5, Stack<FileInfo> p6, out bool p7, bool p8)
	{
		p7 = false;
	}
}
