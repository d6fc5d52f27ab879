using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class CSHelperClassesConvert
{
	internal static bool Contains(string p0)
	{
		return false;
	}
	internal static bool ContainsMethod(string p0)
	{
		return false;
	}
}
