/*
 * Holds four static int counters, each starting at zero, that any code in the program can read or
 * change.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class AnonymousNames
{
	internal static int StructCount = 0;
	internal static int ClassCount = 0;
	internal static int InterfaceCount = 0;
	internal static int EnumCount = 0;
}
