using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class StringServices
{
	internal static void ExtractComment(ref string p0, out string p1)
	{
		p1 = "";
	}
	internal static string CommentOut(string p0)
	{
		return p0;
	}
	internal static int GetNextNonEmptyLineIndex(List<string> p0, int p1, bool p2)
	{
		return -1;
	}
	internal static string Indent = "";
	internal static string IndentOf(int p0)
	{
		return "";
	}
	internal static string NormalizeIndent(string p0)
	{
		return p0;
	}
	internal static int GetPreviousNonEmptyLineIndex(List<string> p0, int p1)
	{
		return -1;
	}
}
