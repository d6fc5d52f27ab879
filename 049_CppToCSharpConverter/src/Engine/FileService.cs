using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class FileService
{
	internal static void AppendText(string p0, string p1)
	{
	}
}
