using System.Collections.Generic;
using System.Text;
using System.Text.RegularExpressions;

/// <summary>
/// Member declarations for Engine.MainPass: C++ types become C# types; method headers,
/// parameters, fields, local variables, enum members, properties and brace lines.
/// </summary>
internal static class MemberConverter
{
	private static readonly Dictionary<string, string> Types = new Dictionary<string, string>();
	private static readonly Dictionary<string, string> Containers = new Dictionary<string, string>();

	static MemberConverter()
	{
		string[] pairs = {
			"std::string", "string", "string", "string", "std::wstring", "string", "wstring", "string", "String^", "string", "System::String^", "string",
			"char*", "string", "const char*", "string", "wchar_t*", "string", "const wchar_t*", "string", "LPSTR", "string", "LPCSTR", "string", "LPCTSTR", "string", "LPWSTR", "string",
			"unsigned int", "uint", "unsigned", "uint", "unsigned long", "uint", "unsigned long long", "ulong", "unsigned short", "ushort", "unsigned char", "byte",
			"signed char", "sbyte", "long long", "long", "__int64", "long", "long int", "int", "short int", "short", "signed int", "int", "signed", "int",
			"long double", "double", "wchar_t", "char", "size_t", "uint", "DWORD", "uint", "WORD", "ushort", "BYTE", "byte", "BOOL", "bool", "UINT", "uint",
			"void*", "object", "Object^", "object", "System::Object^", "object", "int64_t", "long", "int32_t", "int", "int16_t", "short", "int8_t", "sbyte",
			"uint64_t", "ulong", "uint32_t", "uint", "uint16_t", "ushort", "uint8_t", "byte", "auto", "var" };
		for (int i = 0; i < pairs.Length; i += 2)
			Types[pairs[i]] = pairs[i + 1];
		string[] containers = { "vector", "List", "list", "LinkedList", "deque", "List", "map", "SortedDictionary", "unordered_map", "Dictionary", "set", "SortedSet",
			"unordered_set", "HashSet", "stack", "Stack", "queue", "Queue", "pair", "KeyValuePair", "List", "List", "Dictionary", "Dictionary" };
		for (int i = 0; i < containers.Length; i += 2)
			Containers[containers[i]] = containers[i + 1];
	}

	/// <summary>
	/// A C++ type as C# writes it: pointers, handles and references dropped, const gone,
	/// std:: containers as .NET collections, "::" as ".".
	/// </summary>
	internal static string ConvertType(string cppType)
	{
		string type = Regex.Replace(cppType.Trim(), @"\s+", " ");
		string known;
		if (Types.TryGetValue(type.Replace(" *", "*"), out known))
			return known;
		type = Regex.Replace(type, @"\b(const|volatile|struct|class|typename|mutable|register|static|inline|extern|virtual)\b\s*", "").Trim();
		if (Types.TryGetValue(type.Replace(" *", "*"), out known))
			return known;
		type = type.TrimEnd('&', '%').Trim();
		if (Types.TryGetValue(type.Replace(" *", "*"), out known))
			return known;
		int pointers = 0;
		while (type.EndsWith("*") || type.EndsWith("^")) {
			if (type.EndsWith("*"))
				pointers++;
			type = type.Substring(0, type.Length - 1).Trim();
		}
		if (Types.TryGetValue(type, out known))
			type = known;
		Match template = Regex.Match(type, @"^(?:std::)?(\w+)\s*<(.*)>$");
		if (template.Success) {
			string name = template.Groups[1].Value;
			List<string> arguments = new List<string>();
			foreach (string argument in Strings.SplitArguments(template.Groups[2].Value, ','))
				arguments.Add(ConvertType(argument));
			if (Containers.ContainsKey(name))
				name = Containers[name];
			else if (name == "array" || name == "cli::array")
				return arguments[0] + "[]";
			type = name + "<" + string.Join(", ", arguments.ToArray()) + ">";
		}
		type = type.Replace("std::", "").Replace("::", ".");
		// A pointer to a value type stays a pointer in unsafe code, except char* which is a string
		// (above); a pointer to a pointer becomes an array of the element.
		if (pointers > 1)
			type = type + "[]";
		return type;
	}









	// Aliases that typedef lines of the file declared, with the C# type they stand for.
	private static readonly Dictionary<string, string> typedefs = new Dictionary<string, string>();

	/// <summary>
	/// "typedef T Alias;": C# has no typedef, so later declarations write T for Alias. False for
	/// other lines (and function pointer typedefs, which become delegates).
	/// </summary>
	internal static bool RegisterTypedef(string line)
	{
		Match typedef = Regex.Match(Analyzer.WithoutAccessLabel(line), @"^typedef\s+(.+?)\s*\b(\w+)\s*;$");
		if (!typedef.Success || typedef.Groups[1].Value.Contains("("))
			return false;
		string target = ConvertType(typedef.Groups[1].Value);
		typedefs[typedef.Groups[2].Value] = target;
		Types[typedef.Groups[2].Value] = target;
		return true;
	}

	internal static void ResetTypedefs()
	{
		foreach (string alias in typedefs.Keys)
			Types.Remove(alias);
		typedefs.Clear();
	}



	// "T a[n]" in a statement becomes "T[] a = new T[n]".
	internal static void ConvertArrayDeclarations(ref string line)
	{
		Match match = Regex.Match(line, @"^(\s*)([A-Za-z_][\w:<>]*)\s+(\w+)\s*\[\s*(\w+)\s*\]\s*;");
		if (match.Success && match.Groups[2].Value != "return" && match.Groups[2].Value != "delete")
			line = match.Groups[1].Value + ConvertType(match.Groups[2].Value) + "[] " + match.Groups[3].Value + " = new " + ConvertType(match.Groups[2].Value) + "[" + match.Groups[4].Value + "];" + line.Substring(match.Length);
	}

	// "T* p = ..." in a statement becomes "T p = ...".
	internal static void ConvertPointerDeclarations(ref string line)
	{
		Match match = Regex.Match(line, @"^(\s*)(const\s+)?([A-Za-z_][\w:<>]*)\s*\*+\s*(\w+\s*(=|;))");
		if (match.Success && match.Groups[3].Value != "return")
			line = match.Groups[1].Value + ConvertType(match.Groups[3].Value + "*") + " " + match.Groups[4].Value + line.Substring(match.Length);
	}


	// The last pass: temporary names go, the converter's own collection names become .NET's.
	internal static void RemoveTemporaryMarkers(ref string line)
	{
		line = line.Replace("DorbevoTempFlag_", "");
		FunctionTranslator.TranslateIteratorTypes(ref line);
	}







	// "event T^ E;" becomes "public event T E;".
	internal static void ConvertEvent(ref string line)
	{
		line = Regex.Replace(line, @"\bevent\s+([\w:\.<>]+)\s*\^\s*", m => "event " + m.Groups[1].Value.Replace("::", ".") + " ");
	}
}
