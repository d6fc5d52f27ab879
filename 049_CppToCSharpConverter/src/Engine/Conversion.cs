using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class Conversion
{
	internal static void ResetForFile(string p0)
	{
	}
	internal static void CheckConditionalCompilation(string p0, BlockStructure p1, int p2, List<string> p3, out bool p4, out bool p5)
	{
		p4 = false;
		p5 = false;
	}
	internal static void FlushHeldLines(List<string> p0, StringBuilder p1, bool p2, ref int p3, StringBuilder p4, StringBuilder p5, bool p6)
	{
	}
	internal static void ConvertUsing(ref string p0, List<string> p1, int p2, string p3, Stack<ClassInfo> p4, out bool p5)
	{
		p5 = false;
	}
	internal static void MergeAttributeLine(ref string p0, ref string p1, List<string> p2, int p3)
	{
	}
	internal static bool IsAccessSpecifier(string p0, out string p1)
	{
		p1 = p0;
		return false;
	}
	internal static void ConvertMemberAccess(ref string p0, bool p1, bool p2)
	{
	}
	internal static void RegisterGlobalVariables(ref string p0, List<MethodReturningAddressSpecifierWhenParameterized> p1)
	{
	}
	internal static void CollectOrphanedMethod(ref string p0, bool p1, List<string> p2, int p3, List<List<string>> p4)
	{
	}
	internal static bool ConvertSpecialStatement(ref string p0, bool p1, List<string> p2, int p3)
	{
		return false;
	}
	internal static bool ConvertEventAccessor(ref string p0, List<string> p1, int p2, string p3, StringBuilder p4, string p5, Stack<ClassInfo> p6, string p7, bool p8, bool p9, bool p10, bool p11, out string p12, out string p13, Dictionary<string, string> p14, object p15)
	{
		p12 = p3;
		p13 = p3;
		return false;
	}
	internal static void ApplyNameChanges(ref string p0, Dictionary<string, string> p1, Dictionary<string, MethodSignature> p2, List<string> p3)
	{
	}
	internal static void QualifyGlobalVariables(ref string p0, List<MethodReturningAddressSpecifierWhenParameterized> p1, string p2, string p3)
	{
	}
	internal static void ConvertMemberPointerCalls(ref string p0)
	{
	}
	internal static void ConvertIncrements(ref string p0)
	{
	}
	internal static void CountMethodCalls(ref string p0, Dictionary<string, List<int>> p1)
	{
	}
	internal static void ReplaceSelfReferences(ref string p0, string p1)
	{
	}
	internal static void ConvertLocalVariables(ref string p0, string p1, List<string> p2)
	{
	}
	internal static readonly string DefinesClassName = "DefineConstants";
	internal static string GetDefineName(string p0, int p1)
	{
		return "";
	}
	internal static readonly string GlobalsClassName = "GlobalMembers";
	internal static void StoreOrphanedMethod(List<string> p0, int p1, List<List<string>> p2)
	{
	}
	internal static bool ExtractOrphanedMethod(ref string p0, ref string p1, List<string> p2, int p3, List<string> p4, out string p5, ExtractBlockMethod p6)
	{
		p5 = "";
		return false;
	}
	internal static void CheckOrphanedImplementation(LineCodeType p0, string p1, object p2, out bool p3)
	{
		p3 = false;
	}
	internal static void ConvertMethodSignature(ref string p0, ref LineCodeType p1, bool p2, List<string> p3, ref int p4, StringBuilder p5, ref int p6, bool p7, string p8, bool p9, string p10, string p11, Stack<ClassInfo> p12, object p13, ref bool p14, bool p15, Dictionary<string, string> p16, string p17, string p18, ref string p19, ref string p20, out bool p21, out bool p22, out string p23, out bool p24, out bool p25, out bool p26, out bool p27, out bool p28, out bool p29, ExtractFunctionPointerReturnTypeMethod p30, ConvertFunctionPointerReturnTypeMethod p31, out bool p32, List<string> p33)
	{
		p21 = false;
		p22 = false;
		p23 = p8;
		p24 = false;
		p25 = false;
		p26 = false;
		p27 = false;
		p28 = false;
		p29 = false;
		p32 = false;
	}
	/// <summary>
	/// The return type of a function pointer declaration ("int (*f)(int)" gives "int").
	/// </summary>
	internal static bool ExtractFunctionPointerReturnType(string line, out string returnType)
	{
		returnType = "";
		int index = line.IndexOf("(*");
		if (index < 0)
			index = line.IndexOf("( *");
		if (index < 0)
			return false;
		string text = line.Substring(0, index).Trim();
		if (text.StartsWith("typedef "))
			text = text.Substring(8).Trim();
		returnType = text;
		return text.Length > 0;
	}

	/// <summary>
	/// A function returning a function pointer ("int (*)(int, int)") gets a delegate declared
	/// in output, whose name then stands as its return type.
	/// </summary>
	internal static void ConvertFunctionPointerReturnType(ref string line, ref string returnType, List<string> lines, int lineIndex, ref int lastLineIndex, StringBuilder output, string leadingComments)
	{
		int index = returnType.IndexOf("(*");
		if (index < 0)
			return;
		int close = returnType.IndexOf(')', index);
		if (close < 0 || close + 1 >= returnType.Length)
			return;
		string delegateName = "FunctionPointer" + lineIndex;
		output.Append(leadingComments + "public delegate " + returnType.Substring(0, index).Trim() + " " + delegateName + returnType.Substring(close + 1).Trim() + ";" + Strings.NewLine);
		line = line.Replace(returnType, delegateName);
		returnType = delegateName;
	}
	internal static void RemovePureSpecifier(ref string p0)
	{
	}
	internal static bool CanOverloadOperator(string p0, string p1)
	{
		return false;
	}
	internal static string GetConversionOperatorKind(string p0)
	{
		return "";
	}
	internal static bool RequiresImpliedObject(string p0, int p1)
	{
		return false;
	}
	internal static void ConvertPreprocessorDirective(string p0, List<string> p1, int p2, Stack<BlockStructure> p3, ref BlockStructure p4)
	{
	}
	internal static void ConvertBaseList(ref string p0, bool p1, List<string> p2, out InheritanceKind p3)
	{
		p3 = default(InheritanceKind);
	}
}
