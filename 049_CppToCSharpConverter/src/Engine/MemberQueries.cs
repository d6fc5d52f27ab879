using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class MemberQueries
{
	internal static void AssociateBaseClassWithVTable(string p0, string p1, string p2, string p3, Dictionary<string, List<string>> p4, Dictionary<string, List<_g1695>> p5, KeyedLists<_g1695> p6, Dictionary<string, List<MethodDetail>> p7, KeyedLists<MethodDetail> p8)
	{
	}
	internal static bool TryGetVariable(string p0, out _g1695 p1, List<_g1695> p2, Dictionary<string, List<_g1695>> p3, KeyedLists<_g1695> p4)
	{
		p1 = default(_g1695);
		return false;
	}
	internal static bool IsVariable(string p0, List<_g1695> p1, Dictionary<string, List<_g1695>> p2, KeyedLists<_g1695> p3)
	{
		return false;
	}
	internal static string GetVariableTypeName(string p0, List<_g1695> p1, Dictionary<string, List<_g1695>> p2, KeyedLists<_g1695> p3)
	{
		return "";
	}
	internal static bool TryGetMethodDetails(string p0, out string p1, out string p2, out string p3, Dictionary<string, List<MethodDetail>> p4, KeyedLists<MethodDetail> p5)
	{
		p1 = p0;
		p2 = p0;
		p3 = p0;
		return false;
	}
	internal static bool TryGetVariableDetails(string p0, out string p1, out string p2, out string p3, List<_g1695> p4, Dictionary<string, List<_g1695>> p5, KeyedLists<_g1695> p6)
	{
		p1 = p0;
		p2 = p0;
		p3 = p0;
		return false;
	}
	internal static string GetExpressionType(string p0, List<_g1695> p1, Dictionary<string, List<_g1695>> p2, KeyedLists<_g1695> p3, Dictionary<string, List<MethodDetail>> p4, KeyedLists<MethodDetail> p5, int p6)
	{
		return "";
	}
	internal static string GetExpressionType(string p0, List<_g1695> p1, Dictionary<string, List<_g1695>> p2, KeyedLists<_g1695> p3, Dictionary<string, List<MethodDetail>> p4, KeyedLists<MethodDetail> p5)
	{
		return "";
	}
	internal static bool IsPointerVariable(string p0, List<_g1695> p1, Dictionary<string, List<_g1695>> p2, KeyedLists<_g1695> p3)
	{
		return false;
	}
	internal static bool IsArrayVariable(string p0, List<_g1695> p1, Dictionary<string, List<_g1695>> p2, KeyedLists<_g1695> p3)
	{
		return false;
	}
	internal static bool IsMethodOfClass(string p0, string p1, Dictionary<string, List<MethodDetail>> p2)
	{
		return false;
	}
	internal static bool IsMethodOfClass(string p0, int p1, string p2, Dictionary<string, List<MethodDetail>> p3)
	{
		return false;
	}
	internal static bool IsFieldOfClass(string p0, string p1, Dictionary<string, List<_g1695>> p2)
	{
		return false;
	}
	internal static bool IsStaticFieldOfClass(string p0, string p1, Dictionary<string, List<_g1695>> p2)
	{
		return false;
	}
	internal static bool IsClassVariable(string p0, out bool p1, Dictionary<string, List<_g1695>> p2)
	{
		p1 = false;
		return false;
	}
	internal static string GetMethodReturnType(string p0, Dictionary<string, List<MethodDetail>> p1, KeyedLists<MethodDetail> p2)
	{
		return "";
	}
	internal static bool IsLocalVariable(string p0, List<_g1695> p1)
	{
		return false;
	}
	internal static bool IsDefinedConstantOrEnumValue(string p0, List<_g1695> p1, Dictionary<string, List<_g1695>> p2, KeyedLists<_g1695> p3, Dictionary<string, string> p4)
	{
		return false;
	}
	internal static bool IsKnownIdentifier(string p0, List<_g1695> p1, Dictionary<string, List<_g1695>> p2, KeyedLists<_g1695> p3, Dictionary<string, List<MethodDetail>> p4, KeyedLists<MethodDetail> p5)
	{
		return false;
	}
}
