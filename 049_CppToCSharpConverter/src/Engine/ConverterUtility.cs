using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class ConverterUtility
{
	internal static int IndexOfOutsideStrings(string p0, string p1, int p2, bool p3, bool p4)
	{
		return -1;
	}
	internal static int IndexOfOutsideStrings(string p0, char p1, int p2, bool p3)
	{
		return -1;
	}
	internal static bool MainStatementIsFunctionCall(string p0, string p1, bool p2, bool p3)
	{
		return false;
	}
	internal static char PreviousCharInLine(string p0, int p1)
	{
		return default(char);
	}
	internal static char NextCharInLine(string p0, int p1)
	{
		return default(char);
	}
	internal static string ContentInsideBrackets(string p0, int p1, object p2)
	{
		return p0;
	}
	internal static string[] SplitCommaDelimited(string p0, char p1)
	{
		return new string[0];
	}
	internal static string GetLeadingWhitespace(string p0)
	{
		return "";
	}
	internal static int IndexOfClosingBracket(string p0, int p1, ArgumentGrouping p2)
	{
		return -1;
	}
	internal static void ReplaceAt(ref string p0, int p1, int p2, string p3)
	{
	}
	internal static string CurrentIndent = "";
	internal static void ReplaceText(ref string p0, string p1, string p2, bool p3)
	{
	}
	internal static void ReplaceText(ref string p0, string p1, string p2, bool p3, bool p4, bool p5)
	{
	}
	internal static void ReplaceIdentifier(ref string p0, string p1, string p2, bool p3, bool p4, bool p5)
	{
	}
	internal static int IndexOfTextOutsideStrings(string p0, string p1, int p2, bool p3, bool p4)
	{
		return -1;
	}
	internal static string GetFirstWord(string p0)
	{
		return "";
	}
	internal static bool IsCharInsideBrackets(string p0, int p1, ArgumentGrouping p2)
	{
		return false;
	}
	internal static string GetCallNameFromCallString(string p0)
	{
		return "";
	}
	internal static bool IsNumeric(string p0)
	{
		return false;
	}
	internal static string GetLastWord(string p0)
	{
		return "";
	}
	internal static bool EndsWithIdentifier(string p0, string p1, bool p2, bool p3)
	{
		return false;
	}
	internal static int IndexOfClosingAngleBracket(string p0, int p1)
	{
		return -1;
	}
	internal static string GetNextMainToken(string p0, int p1, bool p2, bool p3)
	{
		return "";
	}
}
