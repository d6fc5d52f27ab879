using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class NumberUtility
{
	internal static bool IsInteger(string p0)
	{
		return false;
	}
}
