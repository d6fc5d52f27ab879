using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class GenericDefs
{
	internal static bool IsEventHandler(string p0)
	{
		return false;
	}
	internal static bool IsKeyAccessProperty(string p0)
	{
		return false;
	}
	internal static bool IsKeyAccessMethod(string p0)
	{
		return false;
	}
}
