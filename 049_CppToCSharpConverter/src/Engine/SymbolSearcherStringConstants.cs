using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class SymbolSearcherStringConstants
{
	internal static string UsingString = "";
	internal static string InternalString = "";
	internal static string InterProcess = "";
	internal static object PublicString = default(object);
	internal static object PrivateString = default(object);
	internal static string StaticString = "";
	internal static object AccessorKeywordString = default(object);
	internal static string OperatorString = "";
	internal static string DefaultClassAccessString = "";
	internal static string DefaultStructAccessString = "";
	internal static string UnionString = "";
	internal static string EnumString = "";
	internal static string ClassString = "";
	internal static string StructString = "";
	internal static object InterfaceString = default(object);
	internal static string ExternString = "";
	internal static string ThisString = "";
	internal static string BaseString = "";
	internal static string NewString = "";
	internal static object RefString = default(object);
	internal static string IfString = "";
	internal static string ElseIfString = "";
	internal static string WhileString = "";
}
