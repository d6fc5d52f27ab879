using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g656
{
	internal static void _g677(string p0, string p1)
	{
	}
}
