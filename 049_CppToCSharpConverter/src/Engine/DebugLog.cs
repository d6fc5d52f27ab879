using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class DebugLog
{
	internal static void AppendAllText(string p0, string p1)
	{
	}
}
