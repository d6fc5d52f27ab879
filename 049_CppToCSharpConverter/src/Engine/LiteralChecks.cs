using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class LiteralChecks
{
	// A real literal with no suffix ("1.5", "2e3"): given to a float it needs the F suffix.
	internal static bool NeedsFloatSuffix(string text)
	{
		return IsRealLiteral(text);
	}
	// An integer literal, decimal, octal or hex, with no suffix but L: a #define of one becomes
	// an int (or long) constant.
	internal static bool IsIntegerLiteral(string text)
	{
		return System.Text.RegularExpressions.Regex.IsMatch(text.Trim(), @"^-?(0[xX][0-9A-Fa-f]+|[0-9]+)[lL]?$");
	}
	// A real literal with no suffix (a double in C# as in C++).
	internal static bool IsRealLiteral(string text)
	{
		return System.Text.RegularExpressions.Regex.IsMatch(text.Trim(), @"^-?([0-9]+\.[0-9]*|\.[0-9]+|[0-9]+(?=[eE]))([eE][-+]?[0-9]+)?$");
	}
	internal static int _g1019(string text)
	{
		int rank;
		return int.TryParse(text.Trim(), out rank) ? rank : 1;
	}
	// An array rank written as a number (C++/CLI "array<int, 2>").
	internal static bool IsArrayRank(string text)
	{
		int rank;
		return int.TryParse(text.Trim(), out rank) && rank > 0;
	}
	internal static int GetArrayRank(string text)
	{
		int rank;
		return int.TryParse(text.Trim(), out rank) ? rank : 1;
	}
}
