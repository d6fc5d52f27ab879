using System.Collections.Generic;

/// <summary>
/// Basic (primitive) type facts: the basic type behind a C++ or C# type name, its C# name, and
/// the type of a literal.
/// </summary>
internal static class BasicTypeInfo
{
	private static readonly Dictionary<string, equivalenttype> BasicTypes = new Dictionary<string, equivalenttype>();

	static BasicTypeInfo()
	{
		Add(equivalenttype.Int, "int", "signed", "signed int", "long int", "INT", "BOOL", "Int32", "System.Int32", "__int32", "int32_t");
		Add(equivalenttype.Long, "long", "long long", "__int64", "LONGLONG", "Int64", "System.Int64", "int64_t");
		Add(equivalenttype.Short, "short", "short int", "SHORT", "Int16", "System.Int16", "int16_t");
		Add(equivalenttype.Byte, "unsigned char", "byte", "BYTE", "Byte", "System.Byte", "uint8_t");
		Add(equivalenttype.SByte, "signed char", "sbyte", "SByte", "int8_t");
		Add(equivalenttype.Double, "double", "long double", "Double", "System.Double");
		Add(equivalenttype.Float, "float", "FLOAT", "Single", "System.Single");
		Add(equivalenttype.Decimal, "decimal", "Decimal", "System.Decimal");
		Add(equivalenttype.Char, "char", "wchar_t", "TCHAR", "WCHAR", "Char", "System.Char");
		Add(equivalenttype.String, "string", "std::string", "std::wstring", "wstring", "String", "System.String", "String^");
		Add(equivalenttype.Boolean, "bool", "Boolean", "System.Boolean");
		Add(equivalenttype.Object, "object", "Object", "System.Object", "Object^");
		Add(equivalenttype.UnsignedInt, "unsigned", "unsigned int", "uint", "UINT", "DWORD", "UInt32", "System.UInt32", "size_t", "uint32_t");
		Add(equivalenttype.UnsignedLong, "unsigned long", "unsigned long long", "ulong", "UInt64", "System.UInt64", "uint64_t");
		Add(equivalenttype.UnsignedShort, "unsigned short", "ushort", "WORD", "UInt16", "System.UInt16", "uint16_t");
		Add(equivalenttype.IntPtr, "IntPtr", "System.IntPtr", "intptr_t");
		Add(equivalenttype.UIntPtr, "UIntPtr", "System.UIntPtr", "uintptr_t");
	}

	private static void Add(equivalenttype type, params string[] names)
	{
		foreach (string name in names)
			BasicTypes[name] = type;
	}

	/// <summary>
	/// The basic type of a type name (qualifiers const/volatile left out); Unknown for other types.
	/// </summary>
	internal static equivalenttype GetBasicType(string typeName)
	{
		string name = typeName.Replace("const ", "").Replace("volatile ", "").Trim();
		equivalenttype type;
		return BasicTypes.TryGetValue(name, out type) ? type : equivalenttype.Unknown;
	}

	/// <summary>
	/// An integer type (TypeIsAnIntegerType).
	/// </summary>
	internal static bool IsIntegerType(string typeName)
	{
		return IsIntegerType(GetBasicType(typeName));
	}

	internal static bool IsIntegerType(equivalenttype type)
	{
		switch (type) {
			case equivalenttype.Int: case equivalenttype.Long: case equivalenttype.Short: case equivalenttype.Byte: case equivalenttype.SByte:
			case equivalenttype.UnsignedInt: case equivalenttype.UnsignedLong: case equivalenttype.UnsignedShort:
				return true;
		}
		return false;
	}

	/// <summary>
	/// A basic value type (strings and object are not).
	/// </summary>
	internal static bool IsBasicValueType(string typeName)
	{
		equivalenttype type = GetBasicType(typeName);
		return type != equivalenttype.Unknown && type != equivalenttype.String && type != equivalenttype.Object;
	}

	internal static bool IsBasicType(string typeName)
	{
		return GetBasicType(typeName) != equivalenttype.Unknown;
	}

	/// <summary>
	/// The C# name of a basic type.
	/// </summary>
	internal static string GetCSharpName(equivalenttype type)
	{
		switch (type) {
			case equivalenttype.Int: return "int";
			case equivalenttype.Long: return "long";
			case equivalenttype.Short: return "short";
			case equivalenttype.Byte: return "byte";
			case equivalenttype.SByte: return "sbyte";
			case equivalenttype.Double: return "double";
			case equivalenttype.Float: return "float";
			case equivalenttype.Decimal: return "decimal";
			case equivalenttype.Char: return "char";
			case equivalenttype.String: return "string";
			case equivalenttype.Boolean: return "bool";
			case equivalenttype.Date: return "DateTime";
			case equivalenttype.Object: return "object";
			case equivalenttype.UnsignedInt: return "uint";
			case equivalenttype.UnsignedLong: return "ulong";
			case equivalenttype.UnsignedShort: return "ushort";
			case equivalenttype.IntPtr: return "IntPtr";
			case equivalenttype.UIntPtr: return "UIntPtr";
		}
		return "";
	}

	/// <summary>
	/// The C# type of a literal expression, or of a variable the scan recorded; "" when unknown
	/// (its callers tell a string source or a copy of an object by it).
	/// </summary>
	internal static string GetExpressionType(string expression)
	{
		string text = expression.Trim();
		if (text.StartsWith("\"") || text.StartsWith("L\""))
			return "string";
		if (text.StartsWith("'") || text.StartsWith("L'"))
			return "char";
		if (text == "true" || text == "false")
			return "bool";
		if (text.Length > 0 && (char.IsDigit(text[0]) || text[0] == '-' && text.Length > 1 && char.IsDigit(text[1])))
			return text.Contains(".") || text.ToLower().Contains("e") && !text.ToLower().StartsWith("0x") ? (text.EndsWith("f") || text.EndsWith("F") ? "float" : "double") : "int";
		return System.Text.RegularExpressions.Regex.IsMatch(text, @"^[A-Za-z_]\w*$") ? Statements.GetVariableTypeName(text) : "";
	}
}
