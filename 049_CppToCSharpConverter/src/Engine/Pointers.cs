using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class Pointers
{
	internal static void RemovePointerSyntax(ref string p0)
	{
	}
}
