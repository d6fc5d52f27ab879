using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class NumericLiterals
{
	internal static void ReplaceSuffix(ref string p0, string p1, string p2)
	{
	}
}
