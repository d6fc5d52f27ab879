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
	internal static void RecordDelegateDeclaration(string line)
	{
		TypeConverter.RecordNonStructuralDeclaration(StatementDetection.RetrieveFunctionPointerName(line));
	}
	internal static void BlankOutUnnecessaryPortionsOfEnumValues(ref string line, string enumName, bool isUnscoped)
	{
		// An enum body line keeps only its value names: attributes, initializers, commas and
		// comments are blanked out. Each value is recorded with the name C# reads it by: the
		// values of an unscoped enum (isUnscoped), which C++ uses bare, are qualified with the
		// enum (enumName).
		string text = System.Text.RegularExpressions.Regex.Replace(Strings.CodeOnly(line), @"\[[^\]]*\]", " ");
		List<string> names = new List<string>();
		foreach (string member in Strings.SplitArguments(text, ',')) {
			string name = member.Split('=')[0].Trim();
			if (System.Text.RegularExpressions.Regex.IsMatch(name, @"^[A-Za-z_]\w*$")) {
				names.Add(name);
				TypeConverter.DefinedConstants[name] = isUnscoped ? enumName + "." + name : name;
			}
		}
		line = Strings.GetIndent(line) + string.Join(" ", names.ToArray());
	}
	// A bare access label ("public:"); accessModifier is the access it sets, as MainPass reads it.
	internal static bool IsAccessSpecifierLine(string line, out string accessModifier)
	{
		return Conversion.IsAccessSpecifier(line, out accessModifier);
	}
	internal static void ConvertSingleLine(ref string line, ref LineCodeType statementType, bool fullConversion, List<string> lines, ref int index, object output, ref int lastIndex, bool isMethodDefinition, string className, bool inInterface, string closedTypeName, string attributes, Stack<ClassInfo> classStack, int classDepth, ref bool inMethodBody, bool isFunctionPointer, Dictionary<string, string> renamedTypes, string currentAccess, string currentNamespace, ref string getAccessorText, ref string setAccessorText, out bool skipHeader, out bool isForwardDeclaration, out string methodName, out bool isIndexer, out bool isPrototype, out bool isDestructor, out bool isConstructor, out bool implementationMissing, out bool suppressModifiers, ExtractFunctionPointerReturnTypeMethod extractReturnType, ConvertFunctionPointerReturnTypeMethod convertReturnType, out bool requiresDispose, object insertedLines)
	{
		// The scan reads a member header as MainPass does.
		Conversion.ConvertMethodSignature(ref line, ref statementType, fullConversion, lines, ref index, output as StringBuilder, ref lastIndex, isMethodDefinition, className, inInterface, closedTypeName, attributes, classStack, classDepth, ref inMethodBody, isFunctionPointer, renamedTypes, currentAccess, currentNamespace, ref getAccessorText, ref setAccessorText,
			out skipHeader, out isForwardDeclaration, out methodName, out isIndexer, out isPrototype, out isDestructor, out isConstructor, out implementationMissing, out suppressModifiers, extractReturnType, convertReturnType, out requiresDispose, insertedLines as List<string>);
	}
	internal static bool ExtractFunctionPointerReturnType(string line, out string returnType)
	{
		return Conversion.ExtractFunctionPointerReturnType(line, out returnType);
	}
	// The bases of a class or struct header go into baseTypes, as MainPass reads them;
	// inheritance is how they are inherited (NotApplicable without a base list).
	internal static void AcquireBaseClassName(ref string line, bool isStruct, List<string> baseTypes, out BaseClassAccessSpecifier inheritance)
	{
		InheritanceKind kind;
		Conversion.ConvertBaseList(ref line, isStruct, baseTypes, out kind);
		if (baseTypes.Count == 0)
			inheritance = BaseClassAccessSpecifier.NotApplicable;
		else if (kind == InheritanceKind.Private)
			inheritance = BaseClassAccessSpecifier.PrivateInheritance;
		else if (kind == InheritanceKind.Protected)
			inheritance = BaseClassAccessSpecifier.ProtectedInheritance;
		else
			inheritance = BaseClassAccessSpecifier.PublicInheritance;
	}
	internal static readonly string GlobalClassName = Conversion.GlobalsClassName;
	internal static string CopyMethodName = "";
	internal static string ObjectCopyWarning = DeclarationHelpers.CopyConstructorWarning;
}
