using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g176
{
	internal static string _g237(string p0)
	{
		return p0;
	}
	internal static string _g186(string p0, int p1)
	{
		return p0;
	}
	internal static void _g216(string p0, bool p1, ref string[] p2, ref string[] p3)
	{
	}
	internal static bool _g197(string p0, out bool p1)
	{
		p1 = false;
		return false;
	}
	internal static string _g179(string p0, string p1, out string p2)
	{
		p2 = p0;
		return p0;
	}
	internal static bool _g183(string p0)
	{
		return false;
	}
	internal static bool _g180(string p0)
	{
		return false;
	}
	internal static bool _g236(string p0)
	{
		return false;
	}
	internal static string _g199(string p0)
	{
		return p0;
	}
	internal static bool _g209(string p0)
	{
		return false;
	}
	internal static bool _g210(string p0)
	{
		return false;
	}
	internal static bool _g214(string p0, string p1, bool p2)
	{
		return false;
	}
	internal static bool _g222(string p0, List<string> p1, int p2, string p3, string p4, bool p5)
	{
		return false;
	}
	internal static bool _g224(string p0, List<string> p1, int p2)
	{
		return false;
	}
	internal static string _g207(string p0, out bool p1)
	{
		p1 = false;
		return p0;
	}
	internal static string _g208(string p0)
	{
		return p0;
	}
	internal static int _g206(string p0)
	{
		return Strings.IndexOfWord(p0, "throw", 0, false, true);
	}
	internal static string[] _g218(string p0)
	{
		return new string[0];
	}
	internal static bool _g221(List<string> p0, int p1)
	{
		return false;
	}
	internal static bool _g182(string p0)
	{
		return false;
	}
	internal static string _g187(string p0)
	{
		return p0;
	}
	internal static string[] _g230(string p0, bool p1)
	{
		return new string[0];
	}
	internal static string _g193(string p0)
	{
		return p0;
	}
	internal static string _g194(string p0)
	{
		return p0;
	}
}
