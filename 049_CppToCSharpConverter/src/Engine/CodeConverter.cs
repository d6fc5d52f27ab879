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
	// A delegate declares a name that is no structure, as the scan's delegate case records it.
	internal static void RecordDelegateDeclaration(string p0)
	{
		TypeConverter.RecordNonStructuralDeclaration(StatementDetection.RetrieveFunctionPointerName(p0));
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
	// A bare access label ("public:"); p1 is the access it sets, as MainPass reads it.
	internal static bool IsAccessSpecifierLine(string p0, out string p1)
	{
		return Conversion.IsAccessSpecifier(p0, out p1);
	}
	internal static void ConvertSingleLine(ref string p0, ref LineCodeType p1, bool p2, List<string> p3, ref int p4, object p5, ref int p6, bool p7, string p8, bool p9, string p10, string p11, Stack<ClassInfo> p12, int p13, ref bool p14, bool p15, Dictionary<string, string> p16, string p17, string p18, ref string p19, ref string p20, out bool p21, out bool p22, out string p23, out bool p24, out bool p25, out bool p26, out bool p27, out bool p28, out bool p29, ExtractFunctionPointerReturnTypeMethod p30, ConvertFunctionPointerReturnTypeMethod p31, out bool p32, object p33)
	{
		// The scan reads a member header as MainPass does.
		Conversion.ConvertMethodSignature(ref p0, ref p1, p2, p3, ref p4, p5 as StringBuilder, ref p6, p7, p8, p9, p10, p11, p12, p13, ref p14, p15, p16, p17, p18, ref p19, ref p20,
			out p21, out p22, out p23, out p24, out p25, out p26, out p27, out p28, out p29, p30, p31, out p32, p33 as List<string>);
	}
	internal static bool ExtractFunctionPointerReturnType(string line, out string returnType)
	{
		return Conversion.ExtractFunctionPointerReturnType(line, out returnType);
	}
	// The bases of a class or struct header go into p2, as MainPass reads them; p3 is how they
	// are inherited (NotApplicable without a base list).
	internal static void AcquireBaseClassName(ref string p0, bool p1, List<string> p2, out BaseClassAccessSpecifier p3)
	{
		InheritanceKind kind;
		Conversion.ConvertBaseList(ref p0, p1, p2, out kind);
		if (p2.Count == 0)
			p3 = BaseClassAccessSpecifier.NotApplicable;
		else if (kind == InheritanceKind.Private)
			p3 = BaseClassAccessSpecifier.PrivateInheritance;
		else if (kind == InheritanceKind.Protected)
			p3 = BaseClassAccessSpecifier.ProtectedInheritance;
		else
			p3 = BaseClassAccessSpecifier.PublicInheritance;
	}
	internal static readonly string GlobalClassName = Conversion.GlobalsClassName;
	internal static string CopyMethodName = "";
	internal static string ObjectCopyWarning = DeclarationHelpers.CopyConstructorWarning;
}
