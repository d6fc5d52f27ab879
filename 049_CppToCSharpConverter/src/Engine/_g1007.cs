using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g1007
{
	// A real literal with no suffix ("1.5", "2e3"): given to a float it needs the F suffix.
	internal static bool _g1009(string p0)
	{
		return _g1012(p0);
	}
	// An integer literal, decimal, octal or hex, with no suffix but L: a #define of one becomes
	// an int (or long) constant.
	internal static bool _g1026(string p0)
	{
		return System.Text.RegularExpressions.Regex.IsMatch(p0.Trim(), @"^-?(0[xX][0-9A-Fa-f]+|[0-9]+)[lL]?$");
	}
	// A real literal with no suffix (a double in C# as in C++).
	internal static bool _g1012(string p0)
	{
		return System.Text.RegularExpressions.Regex.IsMatch(p0.Trim(), @"^-?([0-9]+\.[0-9]*|\.[0-9]+|[0-9]+(?=[eE]))([eE][-+]?[0-9]+)?$");
	}
	internal static int _g1019(string p0)
	{
		int rank;
		return int.TryParse(p0.Trim(), out rank) ? rank : 1;
	}
	// An array rank written as a number (C++/CLI "array<int, 2>").
	internal static bool _g1013(string p0)
	{
		int rank;
		return int.TryParse(p0.Trim(), out rank) && rank > 0;
	}
	internal static int _g1016(string p0)
	{
		int rank;
		return int.TryParse(p0.Trim(), out rank) ? rank : 1;
	}
}
