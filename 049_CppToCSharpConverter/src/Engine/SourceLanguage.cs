using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class SourceLanguage
{
	internal static string Name = "";
}
