/*
 * IsExempt ignores its argument and returns false for every input, null included.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class ReservedWords
{
	internal static bool IsExempt(string p0)
	{
		return false;
	}
}
