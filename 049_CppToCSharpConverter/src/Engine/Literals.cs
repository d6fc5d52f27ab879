using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class Literals
{
	internal static void Convert(ref string p0)
	{
	}
}
