using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class Strings
{
	internal static IEnumerable<string> SplitLines(string p0)
	{
		return default(IEnumerable<string>);
	}
	internal static string CurrentIndent = "";
	internal static string GetIndent(string p0)
	{
		return "";
	}
	internal static int IndexOfKeyword(string p0, string p1, int p2, bool p3, bool p4)
	{
		return -1;
	}
	internal static void ReplaceKeyword(ref string p0, string p1, string p2, bool p3, bool p4, bool p5)
	{
	}
	internal static void ReplaceKeyword(ref string p0, string p1, string p2, bool p3)
	{
	}
	internal static int IndexOfWord(string p0, string p1, int p2, bool p3, bool p4)
	{
		return -1;
	}
	internal static void ReplaceRange(ref string p0, int p1, int p2, string p3)
	{
	}
	internal static bool StartsWithKeyword(string p0, string p1, bool p2, bool p3)
	{
		return false;
	}
	internal static int GetClosingIndex(string p0, int p1, ArgumentGrouping p2)
	{
		return -1;
	}
	internal static string GetInnerText(string p0, int p1, ArgumentGrouping p2)
	{
		return "";
	}
	internal static bool EqualsIgnoringWhitespace(string p0, string p1)
	{
		return false;
	}
	internal static void ReplaceAll(ref string p0, string p1, string p2, bool p3, bool p4, bool p5)
	{
	}
	internal static void ReplaceAll(ref string p0, string p1, string p2, bool p3)
	{
	}
	internal static string[] SplitArguments(string p0, char p1)
	{
		return new string[0];
	}
	internal static void CollapseSpaces(ref string p0)
	{
	}
	internal static string NewLine = "";
	internal static char GetPreviousNonWhitespaceChar(string p0, int p1)
	{
		return default(char);
	}
	internal static bool IsIdentifierChar(char p0)
	{
		return false;
	}
	internal static string GetLastWord(string p0)
	{
		return "";
	}
	internal static int GetOpeningIndex(string p0, int p1, ArgumentGrouping p2)
	{
		return -1;
	}
	internal static string GetFirstWord(string p0)
	{
		return "";
	}
}
