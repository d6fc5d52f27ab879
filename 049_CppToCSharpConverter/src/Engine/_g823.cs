using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g823
{
	internal static void _g856(string p0)
	{
	}
	internal static string _g855 = "";
	internal static string _g853 = "";
	internal static string _g843 = "";
	internal static void _g840(List<string> p0, int p1, MessageTypes p2, string p3)
	{
	}
	internal static void _g839(StringBuilder p0, MessageTypes p1, string p2)
	{
	}
	internal static void _g833(StringBuilder p0)
	{
	}
	internal static void _g832()
	{
	}
	internal static void _g838(MessageTypes p0, string p1)
	{
	}
	internal static void _g844()
	{
	}
	internal static bool _g830 = false;
	internal static string _g854 = "";
	internal static string _g826 = "";
}
