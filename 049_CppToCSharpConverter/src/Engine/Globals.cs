/*
 * Holds one static string, DefaultEntryType, which starts out empty.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class Globals
{
	internal static string DefaultEntryType = "";
}
