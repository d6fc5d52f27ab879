/*
 * Two static flags shared program-wide, both false until something sets them.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class Program
{
	internal static bool ShowDebugCode = false;
	internal static bool TestMode = false;
}
