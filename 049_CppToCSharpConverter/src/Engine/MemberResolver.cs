using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class MemberResolver
{
	internal static void QualifyMembers(ref string p0, string p1, bool p2, bool p3, Dictionary<string, List<int>> p4, bool p5)
	{
	}
	internal static void QualifyStaticMembers(ref string p0, string p1, bool p2, Dictionary<string, List<int>> p3, bool p4)
	{
	}
	internal static void QualifyNestedTypes(ref string p0, string p1, bool p2, Dictionary<string, List<int>> p3, bool p4)
	{
	}
	internal static void QualifyBaseMembers(ref string p0, string p1, string p2, bool p3, Dictionary<string, List<int>> p4, bool p5)
	{
	}
	internal static void ConvertMethodCalls(ref string p0, string p1, bool p2, string p3, ref bool p4, LineCodeType p5, bool p6, bool p7, bool p8)
	{
	}
	internal static void ConvertStaticCalls(ref string p0, string p1, string p2, ref bool p3, LineCodeType p4, bool p5, bool p6, bool p7)
	{
	}
	internal static void ConvertPropertyCalls(ref string p0, string p1, string p2, ref bool p3, LineCodeType p4, bool p5, bool p6, bool p7)
	{
	}
	internal static void ConvertOperatorCalls(ref string p0, string p1, string p2, ref bool p3, LineCodeType p4, bool p5, bool p6, bool p7)
	{
	}
	internal static void ConvertIndexerCalls(ref string p0, string p1, string p2, ref bool p3, LineCodeType p4, bool p5, bool p6, bool p7)
	{
	}
	internal static void SetIndentLevel(int p0)
	{
	}
}
