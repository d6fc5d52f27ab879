using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class ConversionSettings
{
	internal static bool CopyObjectArguments = false;
}
