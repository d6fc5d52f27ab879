using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class LanguageDifferences
{
	internal static CodeType Language = default(CodeType);
	internal static string OutputLanguageName = "";
}
