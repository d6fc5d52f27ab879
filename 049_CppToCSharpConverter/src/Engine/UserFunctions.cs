using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class UserFunctions
{
	internal static bool IsUserDefined(string p0, int p1)
	{
		return false;
	}
}
