using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g106
{
	internal static void _g114(ref string p0, string p1, int p2, int p3, ref bool p4)
	{
	}
	internal static void _g115(ref string p0, string p1, ref int p2, ref int p3)
	{
	}
	internal static bool _g150(ref string p0, string p1, string p2, int p3)
	{
		return false;
	}
	internal static void _g116(ref string p0, string p1, ref int p2, ref int p3)
	{
	}
	internal static void _g156(ref string p0, ref int p1, ref int p2)
	{
	}
	internal static void _g130(ref string p0, string p1, string p2, int p3)
	{
	}
	internal static void _g142(ref string p0, string p1, string p2, string p3, bool p4, ref int p5, ref int p6)
	{
	}
	internal static void _g141(ref string p0, string p1, ref int p2, ref int p3)
	{
	}
	internal static void _g124(ref string p0, string p1, TypeIsAnIntegerType p2, int p3, int p4)
	{
	}
	internal static void _g117(ref string p0, string p1, int p2)
	{
	}
	internal static void _g108(ref string p0, string p1, bool p2, bool p3)
	{
	}
	internal static void _g137(ref string p0)
	{
	}
	internal static void _g107(List<string> p0)
	{
	}
	internal static void _g129(ref string p0)
	{
	}
	internal static void _g128(ref string p0)
	{
	}
	internal static void _g125(ref string p0)
	{
	}
	internal static void _g126(ref string p0)
	{
	}
	internal static bool _g127(string p0)
	{
		return false;
	}
	internal static void _g153(ref string p0, int p1, string p2, string p3, string p4)
	{
	}
	internal static void _g148(ref string p0)
	{
	}
	internal static void _g154(ref string p0)
	{
	}
	internal static void _g110(ref string p0, string p1)
	{
	}
	internal static void _g109(ref string p0)
	{
	}
	internal static void _g145(ref string p0, Dictionary<string, List<_g71>> p1, bool p2, string p3, string p4, string p5)
	{
	}
}
