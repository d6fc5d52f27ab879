using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class LanguageKeywords
{
	internal static string NewKeyword = "";
	internal static string NullKeyword = "";
}
