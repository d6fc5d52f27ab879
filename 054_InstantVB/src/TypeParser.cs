using System;
using System.Text.RegularExpressions;

/// <summary>
/// Reads type names out of C# declarations.
/// </summary>
internal class TypeParser
{
	/// <summary>
	/// A keyword type or a type the code declares.
	/// </summary>
	internal static bool IsTypeName(string typeName)
	{
		string name = strings_CS.GetRootName(typeName);
		return strings_CS.IsBuiltInType(name) || Members.IsClassName(name) || Members.IsInterface(name) || Members.IsStructureType(name) || Members.IsEnumType(name) || Members.HasUserDelegate(name);
	}

	/// <summary>
	/// The type that ends a parameter declaration without its name ("ref List&lt;int&gt;" gives
	/// "List&lt;int&gt;").
	/// </summary>
	internal static string GetTypeName(string declaration)
	{
		Match m = Regex.Match(declaration.Trim(), @"([\w.]+\s*(<.*>)?\s*(\[[\s,]*\])*\??)$");
		return m.Success ? m.Groups[1].Value : declaration.Trim();
	}

	/// <summary>
	/// Splits "int[,][]" into "int" and "[,][]".
	/// </summary>
	internal static void SplitArraySuffix(string typeName, out string baseType, out string arraySuffix)
	{
		string elementType;
		ConversionHelpers.IsArrayType(typeName.Trim(), out elementType, out arraySuffix);
		baseType = elementType;
	}

	/// <summary>
	/// Takes the leading attribute lists ("[In] [Out] ref") off a modifier text: attributes get
	/// their VB brackets, remainder holds the rest.
	/// </summary>
	internal static void ExtractAttributes(ref string modifiers, out string attributes, out string remainder, out bool hasAttributes)
	{
		attributes = "";
		string text = modifiers.Trim();
		while (text.StartsWith("["))
		{
			int close = strings_CS.parenthesisClosing(text, 0, strings_CS.inputType.Square);
			if (close < 0)
				break;
			attributes += "<" + text.Substring(1, close - 1).Trim() + "> ";
			text = text.Substring(close + 1).TrimStart();
		}
		hasAttributes = attributes.Length > 0;
		attributes = attributes.TrimEnd();
		remainder = text;
		modifiers = text;
	}
}
