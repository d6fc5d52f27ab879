using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g275
{
	internal static bool _g278 = false;
	internal static bool _g279 = false;
}
