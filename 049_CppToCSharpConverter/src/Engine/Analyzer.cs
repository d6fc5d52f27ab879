using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class Analyzer
{
	internal static bool IsStatementsOnly(string p0)
	{
		return false;
	}
	internal static bool IsFriendDeclaration(string p0)
	{
		return false;
	}
	internal static bool IsTemplateHeader(string p0)
	{
		return false;
	}
	internal static List<string> GetTemplateParameterNames(string p0)
	{
		return new List<string>();
	}
	internal static void RegisterTemplateParameters(string p0, string p1)
	{
	}
	internal static bool IsUsingStatement(string p0)
	{
		return false;
	}
	internal static bool IsFunctionPointerDeclaration(string p0)
	{
		return false;
	}
	internal static LineCodeType GetStatementType(string p0, bool p1, string p2, List<string> p3, int p4, bool p5, bool p6, string p7)
	{
		return default(LineCodeType);
	}
	internal static string GetDeclaredName(string p0)
	{
		return "";
	}
	internal static string GetEnumName(string p0)
	{
		return "";
	}
	internal static string GetNamespaceName(string p0)
	{
		return "";
	}
	internal static bool IsVariableDeclaration(string p0, out bool p1)
	{
		p1 = false;
		return false;
	}
	internal static bool HasFallThrough(string p0, List<string> p1, int p2)
	{
		return false;
	}
	internal static bool IsLocalTypeDeclaration(string p0)
	{
		return false;
	}
	internal static bool IsLocalClassDeclaration(string p0)
	{
		return false;
	}
	internal static bool IsLocalUnionDeclaration(string p0)
	{
		return false;
	}
	internal static void ReplaceTemplateParameters(ref string p0, List<string> p1)
	{
	}
	internal static bool HasIncrementInExpression(string p0)
	{
		return false;
	}
	internal static bool HasDecrementInExpression(string p0)
	{
		return false;
	}
	internal static void TrackVariableUsage(string p0)
	{
	}
	internal static bool IsPropertyAccessor(string p0)
	{
		return false;
	}
	internal static bool IsOperatorDeclaration(string p0)
	{
		return false;
	}
	internal static void ParseTypeHeader(ref string p0, List<string> p1, int p2, LineCodeType p3, Dictionary<string, string> p4, ref bool p5, ref bool p6, out string p7, out string p8, out bool p9, out bool p10)
	{
		p7 = "";
		p8 = "";
		p9 = false;
		p10 = false;
	}
	internal static bool IsInterfaceName(string p0)
	{
		return false;
	}
	internal static string GetInterfaceName(string p0)
	{
		return "";
	}
	internal static string GetEventName(string p0)
	{
		return "";
	}
}
