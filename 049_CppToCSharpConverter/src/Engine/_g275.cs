using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g275
{
	// The Misc option "Detect copy assignment or construction".
	internal static bool _g278 { get { return ConversionOptions.DetectCopyAssignment; } }
	// #define function macros are recorded and their calls expanded inline (Misc option).
	internal static bool _g279 { get { return ConversionOptions.ExpandMacrosInline; } }
}
