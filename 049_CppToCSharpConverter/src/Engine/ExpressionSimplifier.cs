using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class ExpressionSimplifier
{
	internal static void SimplifyBoolOperations(ref string p0, ref int p1, ref int p2)
	{
	}
}
