/*
 * AppendLine's body is empty, so it ignores both arguments and writes nothing.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class TraceFile
{
	internal static void AppendLine(string filePath, string line)
	{
	}
}
