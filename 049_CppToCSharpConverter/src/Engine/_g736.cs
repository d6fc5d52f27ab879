using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g736
{
	internal static bool _g748(string p0)
	{
		// A C# keyword that C++ code may use as a name, so it needs the '@' escape.
		return CSharpKeywords.Keywords.ContainsKey(p0.Trim());
	}
}
