using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class StructureId
{
	internal static void Reset()
	{
	}
	internal static void PushStructureId(string p0, string p1)
	{
	}
}
