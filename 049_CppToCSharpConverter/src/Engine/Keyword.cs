using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class Keyword
{
	internal static string IsLanguageKeyword(string p0)
	{
		return "";
	}
}
