using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;

/// <summary>
/// Reads C++ lines for Engine.MainPass: what kind of statement a line is, and the names it
/// declares. StatementDetection (Statements' name for it) hands on to these members.
/// </summary>
internal static class Analyzer
{
	private static readonly Dictionary<string, string> templateParameters = new Dictionary<string, string>();
	private static readonly string[] TypeWords = { "class", "struct", "union", "enum", "interface", "__interface" };

	/// <summary>
	/// The line without a leading access label ("public: int x;" gives "int x;").
	/// </summary>
	internal static string WithoutAccessLabel(string line)
	{
		Match match = Regex.Match(line, @"^\s*(public|private|protected|internal)\s*:(?!:)\s*");
		return match.Success ? line.Substring(match.Length) : line.Trim();
	}

	/// <summary>
	/// Bare statements: the code holds no type, function or namespace at its top level.
	/// </summary>
	internal static bool IsStatementsOnly(string code)
	{
		foreach (string line in Strings.SplitLines(code)) {
			string text = line.Trim();
			if (text.Length == 0 || text.StartsWith("#") || text.StartsWith("//"))
				continue;
			if (Regex.IsMatch(text, @"^(template|namespace|class|struct|union|enum|typedef|using|extern|interface|public|private)\b") || Regex.IsMatch(text, @"^[\w:<>,\*&\s~]+\([^;]*\)\s*(const)?\s*(\{.*)?$") && !Regex.IsMatch(text, @"^(if|else|while|for|switch|catch|return)\b"))
				return false;
			// A prototype: a type and a name before a parameter list.
			if (Regex.IsMatch(text, @"^[\w:<>\*&]+[\s\*&]+[\w:~]+\s*\([^;=]*\)\s*(const\s*)?;$") && !Regex.IsMatch(text, @"^(return|delete|throw|new|else|goto)\b"))
				return false;
		}
		return true;
	}

	internal static bool IsFriendDeclaration(string line)
	{
		return Strings.StartsWithKeyword(WithoutAccessLabel(line), "friend", false, true);
	}

	internal static bool IsTemplateHeader(string line)
	{
		string text = line.Trim();
		return (Strings.StartsWithKeyword(text, "template", false, true) || Strings.StartsWithKeyword(text, "generic", false, true)) && (text.EndsWith(">") || text.Contains(" where "));
	}

	/// <summary>
	/// The parameter names of "template &lt;class T, typename U&gt;".
	/// </summary>
	internal static List<string> GetTemplateParameterNames(string line)
	{
		List<string> names = new List<string>();
		int open = line.IndexOf('<');
		if (open < 0)
			return names;
		foreach (string parameter in Strings.SplitArguments(Strings.GetInnerText(line, open, ArgumentGrouping.Angle), ',')) {
			string text = parameter.Trim();
			int equals = text.IndexOf('=');
			if (equals > -1)
				text = text.Substring(0, equals).Trim();
			string name = Strings.GetLastWord(text);
			if (name.Length > 0)
				names.Add(name);
		}
		return names;
	}

	private static List<string> lastTemplateParameters = new List<string>();

	internal static void RegisterTemplateParameters(string line, string typeParameters)
	{
		lastTemplateParameters = GetTemplateParameterNames(line);
		foreach (string name in lastTemplateParameters)
			templateParameters[name] = typeParameters;
	}

	// Position of a name among the parameters of the latest template header; -1 if not there.
	internal static int TemplateParameterIndex(string name)
	{
		return lastTemplateParameters.IndexOf(name.Trim());
	}

	internal static void ReplaceTemplateParameters(ref string line, List<string> parameters)
	{
		if (parameters == null)
			return;
		foreach (string name in parameters) {
			Strings.ReplaceAll(ref line, "typename " + name, name, true, false, true);
			Strings.ReplaceAll(ref line, "class " + name, name, true, false, true);
		}
	}

	internal static bool IsUsingStatement(string line)
	{
		return Strings.StartsWithKeyword(line.Trim(), "using", false, true);
	}

	internal static bool IsFunctionPointerDeclaration(string line)
	{
		string text = WithoutAccessLabel(line);
		return Regex.IsMatch(text, @"^(typedef\s+)?[\w:<>\s\*&]+\(\s*(\w+\s*::\s*)?\*\s*\w+\s*\)\s*\(.*\)\s*;\s*$");
	}

	/// <summary>
	/// What kind of declaration a line outside method bodies is.
	/// </summary>
	internal static LineCodeType GetStatementType(string line, bool isMethodDefinition, string className, List<string> lines, int index, bool inInterface, bool afterClosedType, string attributes)
	{
		string text = WithoutAccessLabel(line);
		if (text.Length == 0)
			return LineCodeType.Other;
		if (Regex.IsMatch(text, @"^namespace\s+\w+\s*="))
			return LineCodeType.NamespaceAlias;
		if (Regex.IsMatch(text, @"^(inline\s+)?namespace\b"))
			return LineCodeType.NamespaceStatement;
		if (Regex.IsMatch(text, "^extern\\s+\"C(\\+\\+)?\"\\s*(\\{.*)?$"))
			return LineCodeType.ExternHeader;
		if (afterClosedType && Regex.IsMatch(text, @"^[\w\s,\*&\[\]]+;$"))
			return LineCodeType.FileLevelDeclaration;
		if (Regex.IsMatch(text, @"^using\s+[\w:]+::\w+\s*;") && className.Length > 0)
			return LineCodeType.AccessRedeclaration;
		string header = Regex.Replace(text, @"^((public|private|protected|internal|ref|value|abstract|sealed|__gc|__value|__nogc|__abstract|__sealed)\s+)+", "");
		if (Regex.IsMatch(header, @"^(delegate\b|__delegate\b)") || Regex.IsMatch(text, @"^(public\s+|private\s+)?delegate\s"))
			return LineCodeType.DelegateDeclaration;
		if (Regex.IsMatch(header, @"^(enum)(\s+(class|struct))?(\s+\w+)?(\s*:\s*[\w\s]+)?\s*(\{.*)?$"))
			return LineCodeType.EnumHeader;
		if (Regex.IsMatch(header, @"^(interface\s+class|interface\s+struct|__interface|interface)\s+\w+[^;]*$"))
			return LineCodeType.InterfaceHeader;
		if (Regex.IsMatch(header, @"^class\s+[^;()]*$") && !text.EndsWith(";"))
			return LineCodeType.ClassHeader;
		if (Regex.IsMatch(header, @"^struct(\s+[^;()]*)?$") && !text.EndsWith(";"))
			return LineCodeType.StructureHeader;
		if (Regex.IsMatch(header, @"^union(\s+[^;()]*)?$") && !text.EndsWith(";"))
			return LineCodeType.UnionHeader;
		if (Regex.IsMatch(text, @"^(class|struct|union|enum)\s+\w+\s*;$"))
			return LineCodeType.Other;
		if (Regex.IsMatch(text, @"^(virtual\s+|static\s+)?event\s"))
			return LineCodeType.EventDeclaration;
		if (Regex.IsMatch(text, @"^(virtual\s+|static\s+)?property\s"))
			return text.EndsWith(";") ? LineCodeType.ShorthandProperty : LineCodeType.Property2005;
		if (text.StartsWith("__property "))
			return LineCodeType.Property2003;
		if (text.StartsWith("[DllImport") || Regex.IsMatch(text, @"^extern\s+[^;]*\(.*\)\s*;$") && text.Contains("__declspec(dllimport)"))
			return LineCodeType.APIDeclaration;
		if (Regex.IsMatch(text, @"\boperator\s*([^\w\s]{1,3}|\(\)|\[\]|new|delete|\w+)\s*\(") && !text.StartsWith("return"))
			return LineCodeType.OperatorHeader;
		if (text.Contains("(") && Regex.IsMatch(text, @"^[\w:<>,\*&\s~\[\]]*[\w~]+\s*\("))
		{
			string compact = text.Replace(" ", "");
			if (compact.EndsWith(")=0;") || compact.EndsWith("=0;") || compact.Contains(")abstract"))
				return LineCodeType.AbstractMethodHeader;
			if (isMethodDefinition || !text.EndsWith(";"))
				return LineCodeType.MethodHeader;
			// A declaration with a parameter list is a prototype; "Type name(args);" with
			// values instead of types is a field constructed in place.
			string parameters = Strings.GetInnerText(text, text.IndexOf('('), ArgumentGrouping.Round).Trim();
			if (parameters.Length == 0 || parameters == "void" || Regex.IsMatch(parameters, @"^([\w:<>\*&\s]+\s[\*&]*\w*(\s*=\s*[^,]+)?\s*,\s*)*[\w:<>\*&\s]+(\s[\*&]*\w*)?(\s*=\s*[^,]+)?$") && !Regex.IsMatch(parameters, @"^\d|^""|^'"))
				return LineCodeType.MethodHeaderDeclaration;
			return LineCodeType.FileLevelDeclaration;
		}
		if (text.EndsWith(";") && Regex.IsMatch(text, @"^[\w:<>,\*&\s\[\]=\-\+\.""'{}()]+;$"))
			return LineCodeType.FileLevelDeclaration;
		if (text == "{" && afterClosedType)
			return LineCodeType.FracturedBraceInitializer;
		return LineCodeType.Other;
	}

	/// <summary>
	/// The name a declaration line declares: the word before its parameter list or initializer.
	/// </summary>
	internal static string GetDeclaredName(string line)
	{
		string text = WithoutAccessLabel(line);
		int paren = text.IndexOf('(');
		if (paren > -1 && text.IndexOf("(*") == paren)
			return Strings.GetFirstWord(text.Substring(paren + 2));
		string head = paren > -1 ? text.Substring(0, paren) : text.TrimEnd(';');
		int equals = head.IndexOf('=');
		if (equals > -1)
			head = head.Substring(0, equals);
		return Strings.GetLastWord(head.Trim().TrimEnd('[', ']', ' '));
	}

	internal static string GetEnumName(string line)
	{
		Match match = Regex.Match(line, @"\benum\s+(class\s+|struct\s+)?(\w+)");
		return match.Success ? match.Groups[2].Value : "";
	}

	internal static string GetNamespaceName(string line)
	{
		Match match = Regex.Match(line, @"\bnamespace\s+([\w:\.]+)");
		return match.Success ? match.Groups[1].Value.Replace("::", ".") : "";
	}

	internal static string GetInterfaceName(string line)
	{
		Match match = Regex.Match(line, @"\b(?:interface\s+class|interface\s+struct|__interface|interface)\s+(\w+)");
		return match.Success ? match.Groups[1].Value : "";
	}

	internal static string GetEventName(string line)
	{
		return GetDeclaredName(line);
	}

	// The type whose header is at index declares a pure virtual method ("= 0;") at its own level.
	private static bool HasPureMethod(List<string> lines, int index)
	{
		int open = lines[index].Contains("{") ? index : StringServices.GetNextNonEmptyLineIndex(lines, index + 1, true);
		int end = open < 0 ? -1 : BlockHelper.GetEndOfBlockIndex(lines, open);
		for (int i = open + 1; i < end; i++)
			if (Regex.IsMatch(Strings.CodeOnly(lines[i]), @"\)\s*(const\s*)?=\s*0\s*;"))
				return true;
		return false;
	}

	internal static bool IsInterfaceName(string name)
	{
		return Regex.IsMatch(name.Trim(), @"^I[A-Z]\w*$");
	}

	/// <summary>
	/// A local variable declaration ("int x = 1;", "std::string s;"); isDataMemberPointer for
	/// "int Class::* p".
	/// </summary>
	internal static bool IsVariableDeclaration(string line, out bool isDataMemberPointer)
	{
		string text = line.Trim();
		isDataMemberPointer = Regex.IsMatch(text, @"\w+\s*::\s*\*\s*\w+");
		if (!text.EndsWith(";") || Regex.IsMatch(text, @"^(return|delete|throw|goto|break|continue|case|default|using|typedef|else|do)\b"))
			return false;
		return Regex.IsMatch(text, @"^(const\s+|static\s+|virtual\s+|unsigned\s+|signed\s+|long\s+|volatile\s+|auto\s+|register\s+)*[A-Za-z_][\w:]*(\s*<[^;]*>)?[\s\*&\^]+[\*&\^]*[A-Za-z_]\w*\s*(\[[^\]]*\])*\s*(=|;|,|\(|\{)");
	}

	/// <summary>
	/// A case (or default) section that holds statements and reaches the next label without a
	/// break, return, throw, continue or goto.
	/// </summary>
	internal static bool HasFallThrough(string line, List<string> lines, int index)
	{
		bool hasStatements = line.Trim().IndexOf(':') < line.Trim().Length - 1;
		for (int i = index + 1; i < lines.Count; i++) {
			string text = lines[i].Trim();
			if (text.Length == 0 || text == "ignore" || text.StartsWith("//") || text == "{")
				continue;
			if (Regex.IsMatch(text, @"^(case\b|default\s*:)"))
				return hasStatements;
			if (text == "}" || Regex.IsMatch(text, @"^(break|return|throw|continue|goto)\b"))
				return false;
			hasStatements = true;
		}
		return false;
	}

	internal static bool IsLocalTypeDeclaration(string line)
	{
		return IsLocalClassDeclaration(line) || IsLocalUnionDeclaration(line) || Regex.IsMatch(line.Trim(), @"^enum\b[^;]*$");
	}

	internal static bool IsLocalClassDeclaration(string line)
	{
		return Regex.IsMatch(line.Trim(), @"^(class|struct)\s+\w+[^;()]*$");
	}

	internal static bool IsLocalUnionDeclaration(string line)
	{
		return Regex.IsMatch(line.Trim(), @"^union\b[^;()]*$");
	}

	internal static bool HasIncrementInExpression(string line)
	{
		return Strings.CodeOnly(line).Contains("++");
	}

	internal static bool HasDecrementInExpression(string line)
	{
		return Strings.CodeOnly(line).Contains("--");
	}

	// Names used in method bodies, so that unused ones can be told apart.
	internal static readonly List<string> UsedNames = new List<string>();

	internal static void TrackVariableUsage(string line)
	{
		foreach (Match match in Regex.Matches(Strings.CodeOnly(line), @"\b[A-Za-z_]\w*\b"))
			if (!UsedNames.Contains(match.Value))
				UsedNames.Add(match.Value);
	}

	/// <summary>
	/// A get_X/set_X method prototype (a Managed C++ property accessor).
	/// </summary>
	internal static bool IsPropertyAccessor(string line)
	{
		return Regex.IsMatch(WithoutAccessLabel(line), @"\b(get|set)_\w+\s*\(");
	}

	// The subscript operator, which C# writes as an indexer.
	internal static bool IsOperatorDeclaration(string line)
	{
		return Regex.IsMatch(WithoutAccessLabel(line), @"\boperator\s*\[\s*\]\s*\(");
	}

	/// <summary>
	/// Reads a type header: its keyword and name, whether it is a managed value or ref type and
	/// abstract/sealed; the managed words are taken off the line.
	/// </summary>
	internal static void ParseTypeHeader(ref string line, List<string> lines, int index, LineCodeType statementType, Dictionary<string, string> renamedTypes, ref bool isManagedValueType, ref bool isManagedRefType, out string typeKeyword, out string typeName, out bool isAbstract, out bool isSealed)
	{
		string indent = Strings.GetIndent(line);
		string text = WithoutAccessLabel(line);
		isManagedRefType = Regex.IsMatch(text, @"\b(ref|__gc)\s+(class|struct)\b");
		isManagedValueType = Regex.IsMatch(text, @"\b(value|__value)\s+(class|struct)\b");
		isAbstract = Regex.IsMatch(text, @"\b(abstract|__abstract)\b");
		isSealed = Regex.IsMatch(text, @"\b(sealed|__sealed)\b");
		Match match = Regex.Match(text, @"\b(class|struct|union)\b\s*(\w*)");
		typeKeyword = match.Success ? match.Groups[1].Value : "class";
		typeName = match.Success ? match.Groups[2].Value : "";
		if (typeName == "final" || typeName == "sealed" || typeName == "abstract")
			typeName = "";
		text = Regex.Replace(text, @"\b(__gc|__nogc|ref)\s+(?=(class|struct)\b)", "");
		text = Regex.Replace(text, @"\b__value\s+(?=(class|struct)\b)", "value ");
		text = Regex.Replace(text, @"\b__(abstract|sealed)\b", "$1");
		if (typeName.Length > 0 && renamedTypes != null && renamedTypes.ContainsKey(typeName)) {
			text = Regex.Replace(text, @"\b" + typeName + @"\b", renamedTypes[typeName]);
			typeName = renamedTypes[typeName];
		}
		// A class with a pure virtual method is abstract in C#; the word goes after the name,
		// where C++/CLI writes it, and MainPass moves it in front.
		if (!isAbstract && typeName.Length > 0 && HasPureMethod(lines, index)) {
			isAbstract = true;
			text = Regex.Replace(text, @"\b(" + typeKeyword + @"\s+" + typeName + @")\b", "$1 abstract");
		}
		// A class whose methods are defined outside it ("Type::Method(...)") gets them in a
		// second part that FinalPass writes (or the file that includes this header does), so both
		// parts are partial.
		Regex outsideDefinition = new Regex(@"\b" + Regex.Escape(typeName) + @"\s*(<[^>]*>)?\s*::\s*~?\w+\s*\([^;]*$");
		Predicate<string> definesMethod = l => outsideDefinition.IsMatch(Strings.CodeOnly(l));
		if (typeName.Length > 0 && (lines.Exists(definesMethod) || IncludeFiles.IncludingLines.Exists(definesMethod)))
			text = Regex.Replace(text, @"\b" + typeKeyword + @"\s+" + Regex.Escape(typeName) + @"\b", "partial $0");
		ClassRegistry.RecordType(typeName);
		line = indent + text;
	}
}
