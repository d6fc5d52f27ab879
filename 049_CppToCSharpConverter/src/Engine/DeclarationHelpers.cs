using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class DeclarationHelpers
{
	private static readonly System.Text.RegularExpressions.Regex LeadingType = new System.Text.RegularExpressions.Regex(@"^(((?:unsigned|signed|long|short)\s+)*(unsigned|signed|long|short|int|char|double)\b|[A-Za-z_]\w*(\s*::\s*[A-Za-z_]\w*)*)");

	/// <summary>
	/// The type that starts a declaration line, with the modifier words before it taken off
	/// (handed back in modifiers) and the type written as C# writes it; "" when none.
	/// </summary>
	private static readonly Dictionary<string, string> ClassicNames = new Dictionary<string, string> {
		{ "vector", "ClassicVector" }, { "list", "ClassicLinkedList" }, { "queue", "ClassicQueue" },
		{ "stack", "ClassicStack" }, { "map", "ClassicMap" }, { "set", "ClassicSet" } };

	internal static string DeclarationType(ref string line, out string modifiers)
	{
		string indent = Strings.GetIndent(line);
		string text = Analyzer.WithoutAccessLabel(line);
		System.Text.RegularExpressions.Match words = System.Text.RegularExpressions.Regex.Match(text, @"^((static|const|constexpr|mutable|volatile|register|inline|extern)\s+)+");
		modifiers = words.Value;
		text = text.Substring(words.Length);
		System.Text.RegularExpressions.Match type = LeadingType.Match(text);
		if (!type.Success) {
			line = indent + text;
			return "";
		}
		string csType = MemberConverter.ConvertType(type.Value);
		if (csType.EndsWith("[]") || csType.Contains("<"))
			csType = type.Value.Replace("::", ".");
		// A standard container takes the converter's own collection name, which the passes know
		// (FunctionTranslator turns its members and, at the end, its name into .NET's).
		string container;
		if (ClassicNames.TryGetValue(csType.Replace("std.", ""), out container) && text.Substring(type.Length).TrimStart().StartsWith("<"))
			csType = container;
		line = indent + csType + text.Substring(type.Length);
		return csType;
	}

	internal static string _g993(string p0, string p1, out bool p2, out bool p3, out bool p4, out bool p5)
	{
		p2 = false;
		p3 = false;
		p4 = false;
		p5 = false;
		return p0;
	}
	// A collection whose indexer gives its last template argument: a vector's element, a map's value.
	internal static bool IsIndexedCollection(string typeName)
	{
		string name = typeName.Substring(Math.Max(typeName.LastIndexOf('.'), typeName.LastIndexOf(':')) + 1).Trim();
		return Array.IndexOf(new string[] { "ClassicVector", "ClassicMap", "List", "Dictionary", "SortedDictionary", "vector", "map", "deque", "array" }, name) > -1;
	}
	internal static void _g997(ref string p0, string p1, string p2, string p3, bool p4, ref int p5, ref int p6)
	{
	}
	internal static void _g998(ref string p0, string p1, string p2, string p3, ref int p4, ref int p5)
	{
	}
	internal static void _g927(ref string p0, string p1, int p2)
	{
	}
	internal static void PointerToElement(ref string line, string arrayName, ref int start, ref int end)
	{
		// An array name used as a pointer to its elements: "*(a + i)" gives "a[i]", "*a" gives
		// "a[0]"; start and end then span the element.
		string code = Strings.CodeOnly(line);
		if (start > code.Length)
			return;
		System.Text.RegularExpressions.Match offset = System.Text.RegularExpressions.Regex.Match(code.Substring(0, start), @"\*\s*\(\s*$");
		if (offset.Success && Pointers.IsOperandStart(line.Substring(0, offset.Index))) {
			int close = Strings.GetClosingIndex(line, code.IndexOf('(', offset.Index), ArgumentGrouping.Round);
			System.Text.RegularExpressions.Match index = System.Text.RegularExpressions.Regex.Match(line.Substring(end, System.Math.Max(close - end, 0)), @"^\s*\+\s*(.+?)\s*$");
			if (close > end && index.Success) {
				string element = arrayName + "[" + index.Groups[1].Value + "]";
				line = line.Substring(0, offset.Index) + element + line.Substring(close + 1);
				start = offset.Index;
				end = start + element.Length;
			}
		} else if (start > 0 && line[start - 1] == '*' && Pointers.IsOperandStart(line.Substring(0, start - 1)) && StringHelpers.NextNonSpaceChar(line, end) != '[') {
			line = line.Substring(0, start - 1) + arrayName + "[0]" + line.Substring(end);
			start--;
			end = start + arrayName.Length + 3;
		}
	}
	internal static bool RemovePointerMark(ref string line, string name, ref int start, ref int end)
	{
		// The dereference mark before a pointer's use goes ("*px = 10" gives "px = 10"), since
		// the variable is no pointer in C#; true when there was one.
		if (start < 1 || line[start - 1] != '*' || !Pointers.IsOperandStart(line.Substring(0, start - 1)))
			return false;
		line = line.Remove(start - 1, 1);
		start--;
		end--;
		return true;
	}
	internal static bool RemovePointerMark(ref string parameter, string name)
	{
		// A pointer parameter loses its pointer marks before its name: "int* a", "int *a" and
		// "int * a" become "int a"; true when there was one.
		if (name.Length == 0 || !parameter.EndsWith(name))
			return false;
		string type = parameter.Substring(0, parameter.Length - name.Length);
		string bare = type.TrimEnd(' ', '*');
		if (bare.Length == 0 || type.IndexOf('*', bare.Length) < 0)
			return false;
		parameter = bare + " " + name;
		return true;
	}
	internal static void RemoveAddressOf(ref string line, string name, ref int start, ref int end)
	{
		// The address-of mark before an object, string or array goes, since C# passes those by
		// reference: "&obj" gives "obj", "&a[0]" gives "a".
		if (start < 1 || line[start - 1] != '&' || start > 1 && line[start - 2] == '&' || !Pointers.IsOperandStart(line.Substring(0, start - 1)))
			return;
		System.Text.RegularExpressions.Match first = System.Text.RegularExpressions.Regex.Match(line.Substring(end), @"^\s*\[\s*0\s*\]");
		line = line.Substring(0, start - 1) + name + line.Substring(end + first.Length);
		start--;
		end = start + name.Length;
	}
	internal static void ConvertCopyAssignment(ref string line, ParameterType typeKind, string typeName, string templateArguments)
	{
		// Copy assignment (Misc option): an object of a C++ class (typeKind) assigned from another
		// variable of its type typeName is copied, as C++ assigns it, with the copy construction the
		// declarations get: "a = b;" gives "a = new T(b);" under the copy warning.
		System.Text.RegularExpressions.Match assignment = System.Text.RegularExpressions.Regex.Match(line, @"^(\s*[A-Za-z_][\w.]*\s*=)\s*([A-Za-z_]\w*)\s*;");
		if (typeKind != ParameterType.ClassicType || !assignment.Success || StringHelpers.GetShortTypeName(BasicTypeInfo.GetExpressionType(assignment.Groups[2].Value)) != StringHelpers.GetShortTypeName(typeName))
			return;
		line = assignment.Groups[1].Value + " new " + typeName + templateArguments + "(" + assignment.Groups[2].Value + ");" + line.Substring(assignment.Length);
		_g823._g838(MessageTypes.Warning, CopyConstructorWarning);
		_g823._g844();
	}
	// Two parameter type signatures are the same overload.
	internal static bool SameSignature(string[] first, string[] second)
	{
		if (first == null || second == null)
			return first == second;
		if (first.Length != second.Length)
			return false;
		for (int i = 0; i < first.Length; i++)
			if (first[i].Replace(" ", "") != second[i].Replace(" ", ""))
				return false;
		return true;
	}
	internal static readonly string GlobalsClassName = Conversion.GlobalsClassName;
	internal static void MoveStaticFirst(ref string line)
	{
		// A static word written after other declaration words comes first ("const static int n"
		// gives "static const int n"), where the static local test looks for it.
		string word = System.Text.RegularExpressions.Regex.Escape(_g1560._g1617);
		line = System.Text.RegularExpressions.Regex.Replace(line, @"^(\s*)((?:(?:const|volatile|unsigned|signed|register)\s+)+)" + word + @"\s+", m => m.Groups[1].Value + _g1560._g1617 + " " + m.Groups[2].Value);
	}
	internal static void ToDelegateHeader(ref string line, List<string> lines, ref int endIndex, bool p3, bool p4, bool p5, string sourceName)
	{
		// A function pointer declaration is written as the method header its delegate takes:
		// "int (*fn)(int, int)" (or "typedef int (*fn)(int, int);") gives "int fn(int, int)".
		System.Text.RegularExpressions.Match pointer = System.Text.RegularExpressions.Regex.Match(line, @"\(\s*\*\s*([A-Za-z_]\w*)\s*\)\s*(?=\()");
		if (!pointer.Success)
			return;
		string head = System.Text.RegularExpressions.Regex.Replace(line.Substring(0, pointer.Index), @"^(\s*)typedef\s+", "$1").TrimEnd();
		line = head + " " + pointer.Groups[1].Value + line.Substring(pointer.Index + pointer.Length).TrimEnd().TrimEnd(';');
	}
	internal static void _g980(string p0)
	{
	}
	internal static void _g923(List<string> p0, int p1)
	{
	}
	internal static void ParseFieldDeclaration(ref string line, string className, string scopeName, List<string> lines, int lineIndex, out string identifier, out string typeName, out string trailingText, out bool isStatic, out bool isConst, out bool isInitOnly, out bool hasError, out bool isVolatile)
	{
		// A field declaration: static, const, mutable and volatile are taken off (and reported),
		// the type as C# writes it; identifier is the first declared name, typeName the type.
		string modifiers;
		typeName = DeclarationType(ref line, out modifiers);
		isStatic = modifiers.Contains("static");
		isConst = modifiers.Contains("const");
		isVolatile = modifiers.Contains("volatile");
		isInitOnly = false;
		string remainder;
		identifier = typeName.Length > 0 ? DeclarationReader.GetNameAfterType(line, typeName, out remainder) : "";
		trailingText = "";
		hasError = typeName.Length == 0 || identifier.Length == 0;
	}
	internal static void RemoveDeclaratorMarks(ref string line, string identifier, string typeName, bool isReference, bool isPointer, bool isString, bool isStringArray)
	{
		// A pointer (isPointer) or reference (isReference) declaration of identifier: the marks
		// between the type and the name go, since C# declares the variable itself ("FILE *file;"
		// gives "FILE file;").
		int index = Strings.IndexOfWord(line, identifier, 0, false, true);
		if (index < 0 || !isReference && !isPointer)
			return;
		int start = index;
		while (start > 0 && " *&".IndexOf(line[start - 1]) > -1)
			start--;
		if (start > 0 && line.IndexOfAny(new char[] { '*', '&' }, start, index - start) > -1)
			line = line.Substring(0, start) + " " + line.Substring(index);
	}
	internal static bool NeedsNewInitializer(string line, string typeName, bool hasArray, bool hasFixedSize, bool isReference, bool isPointer, bool isHandle, string defaultValue)
	{
		// A declaration of a class or container object with no initializer: C++ constructs it
		// where C# leaves it unassigned, so the type needs " = new T()". Arrays, references,
		// pointers, handles and types whose default is a value (defaultValue) need none.
		if (hasArray || hasFixedSize || isReference || isPointer || isHandle || defaultValue != "null")
			return false;
		if (StringHelpers.IndexOf(line, '=', 0, true) > -1 || StringHelpers.IndexOf(line, '(', 0, true) > -1 || StringHelpers.IndexOf(line, '{', 0, true) > -1)
			return false;
		// A container, a recorded ref type, or a class of the file met before the declaration
		// and named in the C++ line (an alias, such as a typedef of a pointer, is left alone).
		ParameterType kind = CompilationUnitManager.GetTypeKind(typeName);
		if (kind == ParameterType.None)
			return ClassRegistry.GetBaseClasses(typeName) != null && Strings.IndexOfWord(Messages.CurrentLine, typeName, 0, false, true) > -1;
		return (kind == ParameterType.ClassicType || kind == ParameterType.Ref2003Type || kind == ParameterType.RefCLIType) && !typeName.EndsWith("Iterator");
	}
	internal static bool RemoveHandleMarks(ref string line, bool p1, bool p2)
	{
		// C++/CLI handle marks ("String^ s", "List<int>^") go; true when there was one.
		string before = line;
		line = System.Text.RegularExpressions.Regex.Replace(line, @"(?<=[\w>])\s*\^\s*(?=[A-Za-z_])", " ");
		line = System.Text.RegularExpressions.Regex.Replace(line, @"(?<=[\w>])\s*\^(?=\s*([&%,)\]>]|$))", "");
		return line != before;
	}
	internal static string DoublePointerToArray(string parameter)
	{
		// A double pointer is taken as an array of pointers: "**argv" becomes "*argv[]", which the
		// callers' array handling then turns into C# ("string[] argv").
		System.Text.RegularExpressions.Match match = System.Text.RegularExpressions.Regex.Match(parameter, @"^(\s*)\*\s*\*\s*([A-Za-z_]\w*)");
		if (!match.Success)
			return parameter;
		return match.Groups[1].Value + "*" + match.Groups[2].Value + "[]" + parameter.Substring(match.Length);
	}
	// The warning over an object copied where C++ copies it (copy construction or assignment).
	internal static string CopyConstructorWarning = "C# assigns and passes objects by reference, so a copy is made here with the class's copy constructor:";
	internal static void ExtractArrayBrackets(ref string declarator, out string sizeBrackets, out string brackets)
	{
		// The array brackets after a declarator's name go ("a[2][3]", "buf [] = data"): sizeBrackets
		// is their sizes in C# brackets ("[2,3]", "" when no size is given), brackets the C#
		// brackets ("[,]").
		System.Text.RegularExpressions.Match match = System.Text.RegularExpressions.Regex.Match(declarator, @"(?<=^\s*[A-Za-z_]\w*)(\s*\[[^\]]*\])+");
		sizeBrackets = "";
		brackets = "";
		if (!match.Success)
			return;
		string[] sizes = System.Text.RegularExpressions.Regex.Replace(match.Value.Trim(), @"^\[|\]$", "").Split(new string[] { "][" }, StringSplitOptions.None);
		sizeBrackets = string.Join(",", sizes).Replace(" ", "");
		sizeBrackets = sizeBrackets.Trim(',').Length > 0 ? "[" + sizeBrackets + "]" : "";
		brackets = "[" + new string(',', sizes.Length - 1) + "]";
		declarator = declarator.Remove(match.Index, match.Length).TrimEnd();
	}
	// The C character type, whose arrays and pointers are strings in C#.
	internal static readonly string CharTypeName = "char";
	internal static void _g947(ref string p0, string p1, string p2)
	{
	}
	internal static void ParseLocalDeclaration(ref string line, out bool isConst, out bool isVolatile)
	{
		// A local declaration: const and volatile are taken off (and reported), the type as C#
		// writes it.
		string modifiers;
		DeclarationType(ref line, out modifiers);
		isConst = modifiers.Contains("const");
		isVolatile = modifiers.Contains("volatile");
	}
	internal static void _g956(ref string p0, int p1, out bool p2)
	{
		p2 = false;
	}
	internal static void MoveTrailingModifiers(ref string line)
	{
		// C++/CLI and C++11 write override, sealed (final) and new after the parameter list; C#,
		// and the modifier handling that follows, have them in front of the header: "virtual void
		// F() override {" gives "override virtual void F() {", "final" gives "sealed".
		int open = Strings.CodeOnly(line).IndexOf('(');
		int close = open < 0 ? -1 : Strings.GetClosingIndex(line, open, ArgumentGrouping.Round);
		System.Text.RegularExpressions.Match words = System.Text.RegularExpressions.Regex.Match(close < 0 ? "" : line.Substring(close + 1), @"^(\s+(override|sealed|final|new)\b)+\s*(?=[{;:=]|$)");
		if (close < 0 || !words.Success)
			return;
		string modifiers = System.Text.RegularExpressions.Regex.Replace(words.Value.Trim(), @"\bfinal\b", "sealed");
		string text = line.Substring(0, close + 1) + " " + line.Substring(close + 1 + words.Length);
		line = Strings.GetIndent(text) + modifiers + " " + text.TrimStart().TrimEnd();
	}
	internal static void MoveTrailingReturnType(ref string line)
	{
		// A C++11 trailing return type goes in the place of auto before the name, where C# and
		// the return type reading below have it: "auto Sum(int a) -> int {" gives "int Sum(int a) {".
		int open = Strings.CodeOnly(line).IndexOf('(');
		int close = open < 0 ? -1 : Strings.GetClosingIndex(line, open, ArgumentGrouping.Round);
		System.Text.RegularExpressions.Match trailing = System.Text.RegularExpressions.Regex.Match(close < 0 ? "" : line.Substring(close + 1), @"^\s*->\s*([^(){};=]+?)\s*(?=[{;=]|$)");
		System.Text.RegularExpressions.Match auto = System.Text.RegularExpressions.Regex.Match(open < 0 ? "" : line.Substring(0, open), @"\bauto(?=\s+[~\w:]+\s*$)");
		if (!trailing.Success || !auto.Success)
			return;
		line = line.Substring(0, auto.Index) + trailing.Groups[1].Value + line.Substring(auto.Index + auto.Length, close + 1 - auto.Index - auto.Length) + " " + line.Substring(close + 1 + trailing.Length).TrimStart();
		line = line.TrimEnd();
	}
	internal static void _g930(ref string p0)
	{
		// Calling conventions (STDMETHODCALLTYPE too, which the STDMETHOD macros leave in a header)
		// and the register storage word, which C# has no place for, go from a method header, a
		// parameter or a for loop's start; the basic types in its code are written as C# writes them
		// ("size_t n" gives "uint n", "long long" gives "long").
		p0 = System.Text.RegularExpressions.Regex.Replace(p0, @"\b(__cdecl|__stdcall|__fastcall|__thiscall|__clrcall|__vectorcall|WINAPI|CALLBACK|APIENTRY|STDMETHODCALLTYPE|register)\s+", "");
		string code = Strings.CodeOnly(p0);
		p0 = System.Text.RegularExpressions.Regex.Replace(p0, @"\b(((unsigned|signed|long|short)\s+)*(unsigned|signed|long|short|int|char|double)\b|[A-Za-z_]\w*)", m => code.Substring(m.Index, m.Length) == m.Value && BasicTypeInfo.IsBasicValueType(MemberConverter.ConvertType(m.Value)) ? MemberConverter.ConvertType(m.Value) : m.Value);
	}
	internal static void _g995(ref string p0, bool p1, bool p2)
	{
	}
	internal static bool _g932(ref string p0, int p1)
	{
		return false;
	}
	internal static void _g962(ref string p0, ref int p1)
	{
	}
	internal static string GetJaggedArraySuffix(int pointerCount)
	{
		// The array suffix for pointerCount pointer marks on a return type: jagged, "[][]" for two.
		return new StringBuilder().Insert(0, "[]", Math.Max(pointerCount, 0)).ToString();
	}
	internal static bool IsUnnamedFunctionPointer(string parameter)
	{
		// A function pointer parameter with no name ("int (*)(int)", "void (A::*)()"): no
		// delegate can be named for it, so it is left as written.
		return System.Text.RegularExpressions.Regex.IsMatch(Strings.CodeOnly(parameter), @"\(\s*([A-Za-z_][\w:]*::)?\s*[*^]\s*\)\s*\(");
	}
	// A property body's line that is only an access label ("protected:"); access is its access for
	// the accessors that follow.
	internal static bool IsAccessLabelLine(string line, out string access)
	{
		return Conversion.IsAccessSpecifier(line, out access);
	}
	// An accessor line led by an access label ("public: int get()"): the label goes, access is its
	// access.
	internal static bool RemoveAccessLabel(ref string line, out string access)
	{
		System.Text.RegularExpressions.Match label = System.Text.RegularExpressions.Regex.Match(line, @"^(\s*)(public|private|protected|internal)\s*:(?!:)\s*(?=\S)");
		access = label.Success ? Conversion.AccessText(label.Groups[2].Value) : "";
		if (label.Success)
			line = label.Groups[1].Value + line.Substring(label.Length);
		return label.Success;
	}
	internal static void _g959(List<string> p0, string p1, string p2, int p3, string p4, string p5, string p6, Stack<ClassInfo> p7, StringBuilder p8, Dictionary<string, string> p9)
	{
	}
	internal static void _g960(List<string> p0, string p1, string p2, int p3, string p4, string p5, string p6, Stack<ClassInfo> p7, StringBuilder p8, Dictionary<string, string> p9)
	{
	}
	internal static void _g937(ref string p0)
	{
	}
	internal static void SplitExpressionType(string expression, out string typeName, out string genericArguments, out string arrayBrackets)
	{
		// The type of the expression (a literal's, a variable's), split into its name, its
		// generic arguments and its array brackets; all "" when it is not known.
		CodeHelpers.SplitTypeName(BasicTypeInfo.GetExpressionType(expression), out typeName, out genericArguments, out arrayBrackets);
	}
	internal static string GetDefineName(string name, int index)
	{
		// The numbered name of a define's variant.
		return Conversion.GetDefineName(name, index);
	}
}
