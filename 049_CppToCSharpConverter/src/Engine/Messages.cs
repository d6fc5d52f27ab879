using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class Messages
{
	internal static void Clear()
	{
	}
	internal static string CurrentLine = "";
	internal static void AddWarning(MessageTypes p0, string p1)
	{
	}
	internal static void AddWarning(StringBuilder p0, MessageTypes p1, string p2)
	{
	}
	internal static void WriteMessages(object p0)
	{
	}
	internal static void WriteException(StringBuilder p0, bool p1, Exception p2)
	{
	}
	internal static void WriteFinalPassError(StringBuilder p0)
	{
	}
	internal static void WriteFormattingPassError(StringBuilder p0)
	{
	}
	internal static void IncludeOriginalLine()
	{
	}
	internal static void IncludeOriginalLine(StringBuilder p0)
	{
	}
}
