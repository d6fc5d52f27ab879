using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class LambdaConverter
{
	internal static int FindLambda(string p0, int p1, List<string> p2, int p3)
	{
		return 0;
	}
	internal static bool IsLambda(string p0, int p1)
	{
		return false;
	}
	internal static void RemoveCaptureList(ref string p0, int p1)
	{
	}
	internal static void RemoveReturnType(ref string p0, int p1)
	{
	}
}
