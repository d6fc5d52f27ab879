using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class KeywordCheck
{
	internal static bool IsCSharpKeyword(string text)
	{
		// A C# keyword that C++ code may use as a name, so it needs the '@' escape.
		return CSharpKeywords.Keywords.ContainsKey(text.Trim());
	}
}
