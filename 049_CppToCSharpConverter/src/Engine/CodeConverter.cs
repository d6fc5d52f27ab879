using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class CodeConverter
{
	internal static void ConvertNamespaceDirectiveConstants(string p0)
	{
	}
	internal static void ClearNonStatementLines()
	{
	}
	internal static void RecordDelegateDeclaration(string p0)
	{
	}
	internal static void BlankOutUnnecessaryPortionsOfEnumValues(ref string p0, string p1, bool p2)
	{
		// An enum body line keeps only its value names: attributes, initializers, commas and
		// comments are blanked out. Each value is recorded with the name C# reads it by: the
		// values of an unscoped enum (p2), which C++ uses bare, are qualified with the enum (p1).
		string text = System.Text.RegularExpressions.Regex.Replace(Strings.CodeOnly(p0), @"\[[^\]]*\]", " ");
		List<string> names = new List<string>();
		foreach (string member in Strings.SplitArguments(text, ',')) {
			string name = member.Split('=')[0].Trim();
			if (System.Text.RegularExpressions.Regex.IsMatch(name, @"^[A-Za-z_]\w*$")) {
				names.Add(name);
				TypeConverter.DefinedConstants[name] = p2 ? p1 + "." + name : name;
			}
		}
		p0 = Strings.GetIndent(p0) + string.Join(" ", names.ToArray());
	}
	internal static bool IsAccessSpecifierLine(string p0, out string p1)
	{
		p1 = p0;
		return false;
	}
	internal static void ConvertSingleLine(ref string p0, ref LineCodeType p1, bool p2, List<string> p3, ref int p4, object p5, ref int p6, bool p7, string p8, bool p9, string p10, string p11, Stack<ClassInfo> p12, int p13, ref bool p14, bool p15, Dictionary<string, string> p16, string p17, string p18, ref string p19, ref string p20, out bool p21, out bool p22, out string p23, out bool p24, out bool p25, out bool p26, out bool p27, out bool p28, out bool p29, ExtractFunctionPointerReturnTypeMethod p30, ConvertFunctionPointerReturnTypeMethod p31, out bool p32, object p33)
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
	internal static bool ExtractFunctionPointerReturnType(string line, out string returnType)
	{
		return Conversion.ExtractFunctionPointerReturnType(line, out returnType);
	}
	internal static void AcquireBaseClassName(ref string p0, bool p1, List<string> p2, out BaseClassAccessSpecifier p3)
	{
		p3 = default(BaseClassAccessSpecifier);
	}
	internal static readonly string GlobalClassName = Conversion.GlobalsClassName;
	internal static string CopyMethodName = "";
	internal static string ObjectCopyWarning = "";
}
