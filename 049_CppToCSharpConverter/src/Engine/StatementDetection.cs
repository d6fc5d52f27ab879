using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class StatementDetection
{
	internal static bool IsFriendFunctionStatement(string p0)
	{
		return false;
	}
	internal static List<string> GetFriendFunctionStatement(string p0)
	{
		return new List<string>();
	}
	internal static bool IsDelegateStatement(string p0)
	{
		return false;
	}
	internal static bool IsStatement(string p0)
	{
		return false;
	}
	internal static LineCodeType GetStatementType(string p0, bool p1, string p2, List<string> p3, int p4, bool p5, bool p6, string p7)
	{
		return default(LineCodeType);
	}
	internal static bool IsOnlyEventValue(string p0, int p1)
	{
		return false;
	}
	internal static string RetrieveFunctionPointerName(string p0)
	{
		return p0;
	}
	internal static void ConvertStructAndClassHeader(ref string p0, List<string> p1, int p2, LineCodeType p3, Dictionary<string, string> p4, ref bool p5, ref bool p6, out string p7, out string p8, out bool p9, out bool p10)
	{
		p7 = "";
		p8 = "";
		p9 = false;
		p10 = false;
	}
	internal static ParameterType ConvertCPPAccessorType(bool p0, bool p1, bool p2)
	{
		return default(ParameterType);
	}
	internal static string RetrieveEnumClassOrStructBlockName(string p0)
	{
		return p0;
	}
	internal static string RetrieveInterfaceName(string p0)
	{
		return p0;
	}
	internal static string RetrieveNamespaceName(string p0)
	{
		return p0;
	}
}
