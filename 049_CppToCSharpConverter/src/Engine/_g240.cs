/*
 * _g241 ignores its three arguments and always returns false.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g240
{
	internal static bool _g241(string p0, int p1, string p2)
	{
		return false;
	}
}
