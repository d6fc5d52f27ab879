using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g60
{
	internal static bool _g66 = false;
	internal static string _g61 = "";
}
