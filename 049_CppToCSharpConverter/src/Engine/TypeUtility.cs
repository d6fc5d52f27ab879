using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class TypeUtility
{
	internal static string FilterTypeName(equivalenttype p0)
	{
		return "";
	}
}
