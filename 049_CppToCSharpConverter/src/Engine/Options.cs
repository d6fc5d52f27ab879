using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal class Options
{
	internal static int Length = 0;
	internal static bool UseWindowsForms = false;
	internal static string DefaultNamespace = "";
	internal static bool RenameDuplicateDefines = false;
}
