using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g796
{
	internal static List<_g776> _g808(string p0, bool p1)
	{
		return new List<_g776>();
	}
	internal static bool _g810(ref string p0, List<_g776> p1, string p2, ref int p3, ref int p4)
	{
		return false;
	}
}
