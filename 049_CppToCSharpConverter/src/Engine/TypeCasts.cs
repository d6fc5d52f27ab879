using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class TypeCasts
{
	internal static void ConvertCStyleCasts(ref string p0)
	{
	}
	internal static void CleanUp(ref string p0)
	{
	}
}
