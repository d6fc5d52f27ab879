using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class CPreProcessor
{
	internal static void ProcessDefines(ref string p0, Dictionary<string, string> p1)
	{
	}
	internal static void DeleteCPPStatementTerm(ref string p0, List<string> p1, int p2, string p3, Dictionary<string, string> p4)
	{
	}
}
