using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class TypeConverter
{
	internal static void RecordPointerIdentifierName(string p0)
	{
	}
	internal static void RecordNonStatementLine(string p0)
	{
	}
	internal static void RecordNonStatementLine()
	{
	}
	internal static void RecordNonStructuralDeclaration(string p0)
	{
	}
	internal static void RecordAbstractMethodHeader(string p0)
	{
	}
	internal static void EnterMemberContext()
	{
	}
	internal static void RecordArgument(string p0, string p1)
	{
	}
	internal static void RecordArgument(string p0, string p1, int p2)
	{
	}
	internal static void RecordMethodHeaderFullParametersList(string p0)
	{
	}
	internal static void RecordMethodHeaderFullParametersList(string p0, string p1)
	{
	}
	internal static void RecordBaseClassName(string p0, string p1)
	{
	}
	internal static void RecordTypeOrNamespaceDefinition(string p0, string p1, string p2, ParameterType p3, List<string> p4, string p5)
	{
	}
	internal static Dictionary<string, List<string>> ClassesAndTheirStatements = new Dictionary<string, List<string>>();
	internal static void RecordAnonymousEnumName(string p0)
	{
	}
	internal static void RecordInterfaceName(string p0)
	{
	}
	internal static void RecordMemberName(string p0)
	{
	}
	internal static bool IsMethodName(string p0, Dictionary<string, List<MethodDetail>> p1, KeyedLists<MethodDetail> p2)
	{
		return false;
	}
	internal static Dictionary<string, string> DefinedConstants = new Dictionary<string, string>();
	internal static bool IsBaseClassOf(string p0, string p1)
	{
		return false;
	}
	internal static string GetBaseClassName(string p0)
	{
		return "";
	}
	internal static bool IsClassName(string p0)
	{
		return false;
	}
}
