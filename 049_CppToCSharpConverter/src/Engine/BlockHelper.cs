using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class BlockHelper
{
	internal static void CheckTrailingDeclaration(ref string p0, out bool p1)
	{
		p1 = false;
	}
	internal static bool IsMethodImplementation(string p0, List<string> p1, int p2)
	{
		return false;
	}
	internal static int GetEndOfBlockIndex(List<string> p0, int p1)
	{
		return -1;
	}
	internal static bool IsIfStatement(string p0)
	{
		return false;
	}
	internal static bool IsElseIfStatement(string p0)
	{
		return false;
	}
	internal static bool IsWhileStatement(string p0)
	{
		return false;
	}
	internal static void CommentOutBlock(ref string p0, List<string> p1, int p2)
	{
	}
	internal static void RemoveExternBlock(ref string p0, List<string> p1, int p2)
	{
	}
	internal static void ExtractBlock(ref string p0, List<string> p1, int p2, List<string> p3)
	{
	}
	internal static void SplitTrailingText(ref string p0, out string p1, out bool p2, out bool p3)
	{
		p1 = "";
		p2 = false;
		p3 = false;
	}
	internal static void NormalizeSpacing(ref string p0)
	{
	}
	internal static bool FindInFollowingLines(List<string> p0, string[] p1, int p2, bool p3, bool p4, out int p5)
	{
		p5 = 0;
		return false;
	}
}
