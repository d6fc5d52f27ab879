using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class StatementBlocks
{
	internal static bool IsSingleStatementBody(List<string> p0, int p1, out string p2)
	{
		p2 = "";
		return false;
	}
}
