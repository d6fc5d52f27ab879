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
			"signed char", "sbyte", "long long", "long", "__int64", "long", "long int", "int", "long", "int", "short int", "short", "signed int", "int", "signed", "int",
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

	/// <summary>
	/// "{", "}", "};", "} else {", "try {", "do {" and the like, which MainPass treats as brace lines.
	/// </summary>
	internal static void AnalyzeBraceLine(string line, out bool isBraceLine, out bool endsStatement, out bool isTry, out bool isCatch, out bool isFinally, out bool isGet, out bool isSet, out bool isElse, out bool isDo, out bool isOpeningBrace, out bool isClosingBrace)
	{
		string text = line.Trim();
		isOpeningBrace = text == "{";
		isClosingBrace = text == "}" || text == "};" || Regex.IsMatch(text, @"^}\s*[A-Za-z_][\w\s,\*&]*;$");
		endsStatement = text == "};";
		isTry = text == "try";
		isCatch = false;
		isFinally = text == "finally" || text == "__finally";
		isGet = text == "get";
		isSet = text == "set";
		isElse = text == "else";
		isDo = text == "do";
		isBraceLine = isOpeningBrace || isClosingBrace;
	}

	/// <summary>
	/// Writes one enum member line; "A = 1," keeps its value.
	/// </summary>
	internal static void ConvertEnumMember(string line, BlockStructure context, StringBuilder output, bool hasAttributes, string attributes, ref string comment, out bool handled)
	{
		handled = false;
		if (line.Trim() == "{" || line.Trim().StartsWith("}"))
			return;
		string text = line;
		Strings.ReplaceAll(ref text, "::", ".", false, false, true);
		output.Append(Strings.NewLine + text + (comment.Length > 0 ? " //" + comment : ""));
		comment = "";
		handled = true;
	}

	/// <summary>
	/// Converts a method header: return and parameter types, reference parameters, default
	/// parameter values (as overloads), a constructor initializer list (kept for the body),
	/// template parameters, destructor as finalizer.
	/// </summary>
	internal static void ConvertMethodHeader(ref string line, List<string> lines, ref int index, ref int lastIndex, StringBuilder output, string methodName, bool returnsReference, out bool hasPendingInitializers, List<string> defaultParameterOverloads, string className, string qualifiedClassName, bool isPrototype, bool isStatic, string pendingTypeParameters, string pendingConstraints, out bool convertRefParameters, out bool modifiersHandled, bool isConstructor, Dictionary<string, MethodSignature> methodSignatures, string currentAccess, bool isDelegate, LineCodeType statementType, BlockStructure context)
	{
		hasPendingInitializers = false;
		convertRefParameters = false;
		modifiersHandled = false;
		string indent = Strings.GetIndent(line);
		string text = line.Trim();
		string code = Strings.CodeOnly(text);
		int open = code.IndexOf('(');
		if (open < 0)
			return;
		int close = Strings.GetClosingIndex(text, open, ArgumentGrouping.Round);
		if (close < 0)
			return;
		string head = text.Substring(0, open).TrimEnd();
		string parameters = text.Substring(open + 1, close - open - 1);
		string tail = text.Substring(close + 1).Trim();
		// Leading access label and modifiers stay in front of the return type.
		Match modifiers = Regex.Match(head, @"^((public|private|protected|internal|static|virtual|override|abstract|sealed|delegate|extern|unsafe|new)\s+)*");
		string prefix = modifiers.Value;
		string rest = head.Substring(prefix.Length).Trim();
		string name = Strings.GetLastWord(rest);
		if (rest.EndsWith("~" + name))
			name = "~" + name;
		Match operatorName = Regex.Match(rest, @"\boperator\s*\S.*$");
		if (operatorName.Success)
			name = operatorName.Value;
		string returnType = rest.Substring(0, rest.Length - name.Length).Trim();
		// The program's entry point: C# calls it Main, with the arguments as a string array.
		if (name == "main" && className.Length == 0) {
			name = "Main";
			if (parameters.Trim().Length > 0 && parameters.Trim() != "void")
				parameters = "string[] args";
		}
		if (returnType.Length > 0)
			returnType = ConvertType(returnType) + " ";
		if (name.StartsWith("~"))
			returnType = "";
		string typeParameters = pendingTypeParameters.Length > 0 ? pendingTypeParameters : "";
		List<string> converted = new List<string>();
		List<string> withoutDefaults = new List<string>();
		int firstDefault = -1;
		foreach (string parameter in Strings.SplitArguments(parameters, ',')) {
			string p = parameter.Trim();
			if (p.Length == 0 || p == "void")
				continue;
			string defaultValue = "";
			int equals = Strings.CodeOnly(p).IndexOf('=');
			if (equals > -1) {
				defaultValue = p.Substring(equals + 1).Trim();
				p = p.Substring(0, equals).Trim();
			}
			string result = ConvertParameter(p, ref convertRefParameters);
			if (defaultValue.Length > 0) {
				if (firstDefault < 0)
					firstDefault = converted.Count;
				Converters.ConvertNullPointers(ref defaultValue, false);
				if (ConversionOptionsOptional())
					result += " = " + defaultValue;
				else
					defaultParameterOverloads.Add(defaultValue);
			}
			converted.Add(result);
		}
		string initializers = "";
		Match initializerList = Regex.Match(tail, @"^:\s*(.*?)\s*(\{.*)?$");
		if (initializerList.Success && isConstructor) {
			List<string> assignments = new List<string>();
			foreach (string item in Strings.SplitArguments(initializerList.Groups[1].Value, ',')) {
				Match init = Regex.Match(item.Trim(), @"^([\w:<>]+)\s*[\(\{](.*)[\)\}]$", RegexOptions.Singleline);
				if (!init.Success)
					continue;
				string member = init.Groups[1].Value;
				if (context != null && member == context.BaseClassName || Regex.IsMatch(member, @"^[A-Z]") && context != null && context.ClassStack.Count > 0 && context.ClassStack.Peek().BaseTypes.Contains(member.Replace("::", ".")))
					initializers = " : base(" + init.Groups[2].Value + ")";
				else
					assignments.Add(member + " = " + init.Groups[2].Value + ";");
			}
			// The assignments become the first statements of the body.
			tail = initializerList.Groups[2].Value;
			int braceLine = tail.StartsWith("{") ? index : StringServices.GetNextNonEmptyLineIndex(lines, index + 1, true);
			if (braceLine > -1 && (braceLine == index || lines[braceLine].Trim().StartsWith("{"))) {
				string bodyIndent = (braceLine == index ? indent : Strings.GetIndent(lines[braceLine])) + StringServices.Indent;
				if (braceLine == index && tail.Trim() != "{") {
					// "{ body }" on the header line: the body goes on lines of its own.
					lines.Insert(index + 1, bodyIndent + tail.Trim().Substring(1).Trim());
					tail = "{";
				}
				for (int i = assignments.Count - 1; i >= 0; i--)
					lines.Insert(braceLine + 1, bodyIndent + assignments[i]);
			}
		}
		tail = Regex.Replace(tail, @"^(const|override|final|noexcept|volatile|\s)+", "").Trim();
		string header = prefix + returnType + name + typeParameters + "(" + string.Join(", ", converted.ToArray()) + ")" + initializers;
		if (pendingConstraints.Length > 0)
			header += " " + pendingConstraints;
		line = indent + header + (tail.Length > 0 ? (tail.StartsWith(";") ? tail : " " + tail) : "");
		if (name.StartsWith("~"))
			modifiersHandled = true;
	}

	private static bool ConversionOptionsOptional()
	{
		return DorbevoCompilerSetting.UseOptionalParameters;
	}

	/// <summary>
	/// One parameter: "const T&amp; x" becomes "T x", "T&amp; x" becomes "ref T x", "T* x" becomes "T x".
	/// </summary>
	internal static string ConvertParameter(string parameter, ref bool hasRefParameters)
	{
		string p = parameter.Trim();
		if (p == "...")
			return "params object[] args";
		Match match = Regex.Match(p, @"^(.*?)([A-Za-z_]\w*)\s*((\[[^\]]*\]\s*)*)$");
		if (!match.Success || Regex.IsMatch(match.Groups[1].Value.Trim(), @"^$"))
			return ConvertType(p);
		string type = match.Groups[1].Value.Trim();
		string name = match.Groups[2].Value;
		string arrays = match.Groups[3].Value.Trim();
		bool isConst = Regex.IsMatch(type, @"\bconst\b");
		bool isReference = type.EndsWith("&") && !type.EndsWith("&&");
		string csType = ConvertType(type);
		if (arrays.Length > 0)
			csType += "[]";
		if (isReference && !isConst && csType != "string") {
			hasRefParameters = true;
			return "ref " + csType + " " + name;
		}
		return csType + " " + name;
	}

	internal static void ConvertShorthandProperty(string line, string currentAccess, StringBuilder output, bool inInterface)
	{
		Match match = Regex.Match(line.Trim(), @"^(static\s+|virtual\s+)*property\s+(.+?)\s+(\w+)\s*;$");
		if (!match.Success) {
			output.Append(Strings.NewLine + line);
			return;
		}
		output.Append(Strings.NewLine + Strings.GetIndent(line) + (inInterface ? "" : currentAccess + " ") + ConvertType(match.Groups[2].Value) + " " + match.Groups[3].Value + " { get; set; }");
	}

	/// <summary>
	/// A field declaration: its type as C# writes it, arrays as T[] with their allocation.
	/// </summary>
	internal static void ConvertFieldDeclaration(ref string line, List<string> lines, int index, ref int lastIndex, string className, string closedTypeName, out string variableComment, string currentAccess, bool isStatic, string classTypeParameters, out string globalName)
	{
		variableComment = "";
		string name;
		ConvertDeclaration(ref line, out name);
		// Only a field outside any class is a global variable.
		globalName = className.Length == 0 ? name : "";
	}

	/// <summary>
	/// A local declaration "T x = v;" or "T a, b;" with its C# type.
	/// </summary>
	internal static void ConvertVariableDeclaration(ref string line, List<string> lines, ref int lastIndex, bool isStatement, int depth, out string variableComment)
	{
		variableComment = "";
		string name;
		ConvertDeclaration(ref line, out name);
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

	private static void ConvertDeclaration(ref string line, out string name)
	{
		name = "";
		string indent = Strings.GetIndent(line);
		string text = Analyzer.WithoutAccessLabel(line);

		bool hasSemicolon = text.EndsWith(";");
		string body = hasSemicolon ? text.Substring(0, text.Length - 1) : text;
		Match match = Regex.Match(body, @"^((?:static\s+|const\s+|mutable\s+|volatile\s+|extern\s+|constexpr\s+)*)([A-Za-z_][\w:]*(?:\s*<.*?>)?(?:\s+(?:int|long|short|char|double))*[\s\*&\^]+)([\*&\^]*[A-Za-z_]\w*.*)$");
		if (!match.Success)
			return;
		string modifiers = match.Groups[1].Value;
		bool isConst = modifiers.Contains("const") || modifiers.Contains("constexpr");
		modifiers = Regex.Replace(modifiers, @"\b(const|constexpr|mutable|extern|volatile)\s+", "");
		string type = match.Groups[2].Value.Trim();
		string declarators = match.Groups[3].Value;
		if (Regex.IsMatch(type, @"^(return|delete|new|throw|else|goto|case)$"))
			return;
		string csType = ConvertType(type + (declarators.TrimStart().StartsWith("*") ? "*" : ""));
		List<string> names = new List<string>();
		string arrays = "";
		foreach (string declarator in Strings.SplitArguments(declarators, ',')) {
			string d = declarator.Trim().TrimStart('*', '&', '^').Trim();
			Match array = Regex.Match(d, @"^(\w+)\s*((\[[^\]]*\])+)\s*(=.*)?$");
			if (array.Success) {
				string sizes = array.Groups[2].Value;
				arrays = "[]";
				string init = array.Groups[4].Value;
				if (init.Length > 0)
					d = array.Groups[1].Value + " " + init.Replace("{", "{ ").Replace("}", " }").Replace("  ", " ");
				else
					d = array.Groups[1].Value + " = new " + csType + Regex.Replace(sizes, @"\]\s*\[", ", ");
			} else {
				// "T x(args)" constructs in place: "T x = new T(args)".
				Match construct = Regex.Match(d, @"^(\w+)\s*\((.*)\)$");
				if (construct.Success && !Regex.IsMatch(csType, @"^(int|uint|long|ulong|short|ushort|byte|sbyte|char|bool|double|float|string|decimal)$"))
					d = construct.Groups[1].Value + " = new " + csType + "(" + construct.Groups[2].Value + ")";
				else if (construct.Success)
					d = construct.Groups[1].Value + " = " + construct.Groups[2].Value;
			}
			names.Add(d);
			if (name.Length == 0)
				name = Strings.GetFirstWord(d);
		}
		line = indent + modifiers + (isConst && arrays.Length == 0 ? "const " : "") + csType + arrays + " " + string.Join(", ", names.ToArray()) + (hasSemicolon ? ";" : "");
	}

	/// <summary>
	/// "for (int i = 0; ...)" keeps C# form; the declaration's type is converted.
	/// </summary>
	internal static void ConvertForStatement(ref string line, int depth, List<string> lines, ref int lastIndex, out string variableComment)
	{
		variableComment = "";
		Match match = Regex.Match(line, @"\bfor\s*\(\s*([^;=]+?)\s+(\w+)\s*=");
		if (match.Success && !Regex.IsMatch(match.Groups[1].Value, @"^\s*$"))
			line = line.Substring(0, match.Groups[1].Index) + ConvertType(match.Groups[1].Value) + line.Substring(match.Groups[1].Index + match.Groups[1].Length);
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

	/// <summary>
	/// Converts the parameters of a lambda or function pointer in place.
	/// </summary>
	internal static void ConvertParameters(ref string line, int openParen, string parametersText, string[] parameters, Parameter[] convertedParameters, string methodName, StringBuilder output, List<string> lines, int index, ref int lastIndex, List<string> overloads, string className, List<string> defaults, string access, bool isPrototype, bool isDelegate, LineCodeType statementType, bool isConstructor, ref bool changed, object extra)
	{
		bool hasRef = false;
		List<string> result = new List<string>();
		foreach (string parameter in parameters)
			if (parameter.Trim().Length > 0)
				result.Add(ConvertParameter(parameter, ref hasRef));
		string joined = string.Join(", ", result.ToArray());
		int close = Strings.GetClosingIndex(line, openParen, ArgumentGrouping.Round);
		if (close > openParen) {
			line = line.Substring(0, openParen + 1) + joined + line.Substring(close);
			changed = true;
		}
	}

	internal static void RemoveTemporaryMarkers(ref string line)
	{
		line = line.Replace("DorbevoTempFlag_", "");
	}

	internal static void ConvertPropertyDeclaration(ref string line, List<string> lines, int index, string currentAccess, bool inInterface)
	{
		Match match = Regex.Match(line.Trim(), @"^(static\s+|virtual\s+)*property\s+(.+?)\s+(\w+)\s*$");
		if (match.Success)
			line = Strings.GetIndent(line) + (inInterface ? "" : currentAccess + " ") + ConvertType(match.Groups[2].Value) + " " + match.Groups[3].Value;
	}

	/// <summary>
	/// "__property T get_X()" (Managed C++) becomes the accessor of property X.
	/// </summary>
	internal static void ConvertProperty2003(ref string line, string methodName, string propertyName, List<string> lines, int index, string currentNamespace, string className, Stack<ClassInfo> classStack, StringBuilder output, Dictionary<string, string> renamedTypes)
	{
		Match match = Regex.Match(line, @"__property\s+(.+?)\s+(get|set)_(\w+)\s*\(");
		if (match.Success)
			line = Strings.GetIndent(line) + match.Groups[2].Value;
	}

	internal static void ConvertIndexer(ref string line, string typeName, List<string> lines, int index, string currentAccess, string className, bool inInterface)
	{
		Match match = Regex.Match(line.Trim(), @"^(virtual\s+)?property\s+(.+?)\s+default\s*\[(.*)\]");
		if (match.Success) {
			bool hasRef = false;
			line = Strings.GetIndent(line) + (inInterface ? "" : currentAccess + " ") + ConvertType(match.Groups[2].Value) + " this[" + ConvertParameter(match.Groups[3].Value, ref hasRef) + "]";
		}
	}

	internal static void ConvertPropertyPrototype(ref string line, string typeName, List<string> lines, int index, bool isGet, bool inInterface)
	{
		line = Strings.GetIndent(line) + (isGet ? "get;" : "set;");
	}

	internal static void ConvertProperty(ref string line, string typeName, List<string> lines, int index, string currentAccess, string className, bool inInterface, out bool handled)
	{
		handled = false;
		string before = line;
		ConvertPropertyDeclaration(ref line, lines, index, currentAccess, inInterface);
		handled = line != before;
	}

	/// <summary>
	/// A member operator: C# operators are public static.
	/// </summary>
	internal static void ConvertOperator(ref string line, List<string> lines, int index, bool isMember, bool isConversion)
	{
		string text = Regex.Replace(line.Trim(), @"^((public|private|protected|internal|static|virtual)\s+)*", "");
		line = Strings.GetIndent(line) + "public static " + (isConversion ? "explicit " : "") + text;
	}

	// "event T^ E;" becomes "public event T E;".
	internal static void ConvertEvent(ref string line)
	{
		line = Regex.Replace(line, @"\bevent\s+([\w:\.<>]+)\s*\^", m => "event " + m.Groups[1].Value.Replace("::", "."));
	}
}
