using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g1271
{
	internal static bool _g348(string p0, Dictionary<string, List<string>> p1)
	{
		return false;
	}
	internal static _g313 _g1283(string p0, Dictionary<string, _g313> p1, Dictionary<string, List<string>> p2)
	{
		return default(_g313);
	}
	internal static bool _g365(string p0, string p1, Dictionary<string, _g313> p2, Dictionary<string, List<string>> p3)
	{
		return false;
	}
	internal static string _g370(string p0, Dictionary<string, _g313> p1, Dictionary<string, List<string>> p2)
	{
		return p0;
	}
	internal static _g313 _g371(string p0, Dictionary<string, _g313> p1, Dictionary<string, List<string>> p2)
	{
		return default(_g313);
	}
	internal static string _g1284(string p0, Dictionary<string, _g313> p1, Dictionary<string, List<string>> p2)
	{
		return p0;
	}
	internal static void _g336()
	{
	}
}
