using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class FunctionReplacer
{
	internal static bool ReplaceFunctionCall(ref string p0, string p1, string p2, int p3)
	{
		return false;
	}
	internal static bool ReplaceFunctionWithProperty(ref string p0, string p1, string p2)
	{
		return false;
	}
	internal static void ReplaceFunctionWithMember(ref string p0, string p1, string p2, string p3, bool p4)
	{
	}
	internal static bool ReplaceMethodAt(ref string p0, int p1, string p2, string p3, int p4)
	{
		return false;
	}
	internal static bool ReplaceMemberAt(ref string p0, int p1, string p2, string p3)
	{
		return false;
	}
	internal static bool ReplaceMethodWithIndexer(ref string p0, string p1, int p2, string p3)
	{
		return false;
	}
	internal static void ReplaceIndexerAt(ref string p0, int p1, int p2, string p3, string p4)
	{
	}
	internal static bool ReplaceMethodWithPropertySetter(ref string p0, string p1, string p2, string p3)
	{
		return false;
	}
}
