using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class ClassRegistry
{
	internal static List<string> GetBaseClasses(string p0)
	{
		return new List<string>();
	}
	internal static bool FindBaseMethod(string p0, string p1, out bool p2, out bool p3)
	{
		p2 = false;
		p3 = false;
		return false;
	}
	internal static bool IsPureAbstract(string p0)
	{
		return false;
	}
	internal static bool IsInterface(string p0)
	{
		return false;
	}
	internal static bool IsExceptionType(string p0)
	{
		return false;
	}
}
