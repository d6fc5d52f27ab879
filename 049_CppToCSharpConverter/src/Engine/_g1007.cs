using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g1007
{
	internal static bool _g1009(string p0)
	{
		return false;
	}
	internal static bool _g1026(string p0)
	{
		return false;
	}
	internal static bool _g1012(string p0)
	{
		return false;
	}
	internal static int _g1019(string p0)
	{
		int rank;
		return int.TryParse(p0.Trim(), out rank) ? rank : 1;
	}
	internal static bool _g1013(string p0)
	{
		return false;
	}
	internal static int _g1016(string p0)
	{
		int rank;
		return int.TryParse(p0.Trim(), out rank) ? rank : 1;
	}
}
