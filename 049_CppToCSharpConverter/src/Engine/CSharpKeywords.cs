using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class CSharpKeywords
{
	internal static string Keywords = "";
}
