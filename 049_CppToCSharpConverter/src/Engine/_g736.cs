using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g736
{
	internal static bool _g748(string p0)
	{
		return false;
	}
}
