using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g1519
{
	internal static bool _g1520 = false;
}
