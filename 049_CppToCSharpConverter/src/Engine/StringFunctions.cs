using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class StringFunctions
{
	internal static void Convert(ref string p0, ref bool p1)
	{
	}
}
