using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class CleanupOptions
{
	internal static bool WriteTraceFiles = false;
	// The Misc option "Omit code regions for these preprocessor tokens" (';'-separated).
	internal static string OmitFromConversionTokens { get { return GeneralOptions.OmitFromConversionTokens; } }
}
