using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g1521
{
	internal static bool _g363(string p0)
	{
		return false;
	}
	internal static CodeType _g1529 = default(CodeType);
	internal static string _g1532 = "";
	internal static string _g1525 = "";
	internal static string _g1535(string p0)
	{
		return "";
	}
	internal static string _g1534 = "";
}
