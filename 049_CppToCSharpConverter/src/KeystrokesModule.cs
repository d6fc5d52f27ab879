/*
 * Reports whether a line, after leading whitespace is trimmed, starts with one of four keyword
 * constants followed by a space, compared ordinally.
 */
using System;

using Math = System.Math;

internal static class KeystrokesModule
{
	internal static bool StartsWithKeyword(string line)
	{
		if (line.TrimStart(new char[0]).StartsWith(_g1560._g1606 + " ", StringComparison.Ordinal) || line.TrimStart(new char[0]).StartsWith(_g1560._g1609 + " ", StringComparison.Ordinal) || line.TrimStart(new char[0]).StartsWith(_g1560._g1608 + " ", StringComparison.Ordinal) || line.TrimStart(new char[0]).StartsWith(_g1560._g1596 + " ", StringComparison.Ordinal))
		{
			return true;
		}
		return false;
	}
}
