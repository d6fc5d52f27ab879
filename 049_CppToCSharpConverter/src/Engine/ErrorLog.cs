using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class ErrorLog
{
	internal static void Add(MessageTypes p0, string p1)
	{
	}
	internal static void PrintLine()
	{
	}
	internal static void ClearPending(StringBuilder p0)
	{
	}
}
