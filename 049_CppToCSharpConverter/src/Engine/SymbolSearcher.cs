using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class SymbolSearcher
{
	internal static int CountOf(string p0, char p1, bool p2)
	{
		return _g1152._g1233(p0, p1, p2);
	}
	internal static int IndexOfKeyword(string p0, string p1, int p2, bool p3, bool p4)
	{
		return -1;
	}
	internal static void ReplaceWord(ref string p0, string p1, string p2, bool p3, bool p4, bool p5)
	{
	}
	internal static int IndexOf(string p0, string p1, int p2)
	{
		return -1;
	}
	internal static int IndexOf(string p0, string p1, int p2, bool p3, bool p4)
	{
		return -1;
	}
	internal static int IndexOf(string p0, char p1, int p2, bool p3)
	{
		return -1;
	}
	internal static string CleanStatement(string p0)
	{
		return p0;
	}
	internal static int IndexOfBalancingParentheses(string p0, int p1, ArgumentGrouping p2)
	{
		return -1;
	}
	internal static string GetNameOnly(string p0)
	{
		return "";
	}
	internal static string GetLeadingTypeName(string p0)
	{
		return "";
	}
	internal static string GetLeadingIdentifier(string p0)
	{
		return "";
	}
	internal static int IndexOfMatchingParenthesis(string p0, int p1, ArgumentGrouping p2)
	{
		return -1;
	}
	internal static string GetParenthesesContents(string p0, int p1, ArgumentGrouping p2)
	{
		return "";
	}
	internal static string[] SplitArguments(string p0, char p1)
	{
		return new string[0];
	}
	internal static bool StartsWithWord(string p0, string p1, bool p2, bool p3)
	{
		return false;
	}
	internal static void ReplaceRange(ref string p0, int p1, int p2, string p3)
	{
	}
	internal static string GetLeadingWhitespace(string p0)
	{
		return "";
	}
}
