using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class AccessModifiers
{
	internal static bool HasAccessModifier(string p0)
	{
		return false;
	}
}
