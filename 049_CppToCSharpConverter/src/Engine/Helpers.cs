using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class Helpers
{
	internal static void GetAndRemoveFirstAttribute(ref string p0, out string p1)
	{
		p1 = "";
	}
	internal static bool IsConstantExpression(string p0, IsDefinedConstantOrEnumValue p1)
	{
		return false;
	}
}
