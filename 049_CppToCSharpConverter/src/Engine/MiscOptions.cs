using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class MiscOptions
{
	// The Misc option "Detect copy assignment or construction".
	internal static bool DetectCopyAssignment { get { return ConversionOptions.DetectCopyAssignment; } }
	// #define function macros are recorded and their calls expanded inline (Misc option).
	internal static bool ExpandMacrosInline { get { return ConversionOptions.ExpandMacrosInline; } }
}
