using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g1350
{
	internal static equivalenttype _g1380(string p0)
	{
		return default(equivalenttype);
	}
	internal static bool _g1362(object p0)
	{
		return false;
	}
	internal static bool _g1374(string p0)
	{
		return false;
	}
	internal static string _g1383(equivalenttype p0)
	{
		return "";
	}
	internal static string _g1292(string p0)
	{
		return p0;
	}
	internal static bool _g1382(string p0)
	{
		return false;
	}
}
