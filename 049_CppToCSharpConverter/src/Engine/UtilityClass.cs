using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class UtilityClass
{
	internal static bool IsIdentifier(string p0)
	{
		return false;
	}
	internal static string Indent = "";
}
