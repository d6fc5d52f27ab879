using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g1031
{
	internal static string _g1056()
	{
		return "";
	}
	internal static bool _g1047 = false;
	internal static string _g1062 = "";
	internal static bool _g1038 = false;
	internal static bool _g1046 = false;
	internal static int _g1045(string p0)
	{
		// Index of the type among the current template parameters; -1 for other types.
		return _g1046 ? Analyzer.TemplateParameterIndex(p0) : -1;
	}
}
