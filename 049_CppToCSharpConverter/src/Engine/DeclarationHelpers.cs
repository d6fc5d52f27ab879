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
	internal static bool IsIndexedCollection(string p0)
	{
		string name = p0.Substring(Math.Max(p0.LastIndexOf('.'), p0.LastIndexOf(':')) + 1).Trim();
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
	internal static void PointerToElement(ref string p0, string p1, ref int p2, ref int p3)
	{
		// An array name used as a pointer to its elements: "*(a + i)" gives "a[i]", "*a" gives
		// "a[0]"; p2 and p3 then span the element.
		string code = Strings.CodeOnly(p0);
		if (p2 > code.Length)
			return;
		System.Text.RegularExpressions.Match offset = System.Text.RegularExpressions.Regex.Match(code.Substring(0, p2), @"\*\s*\(\s*$");
		if (offset.Success && Pointers.IsOperandStart(p0.Substring(0, offset.Index))) {
			int close = Strings.GetClosingIndex(p0, code.IndexOf('(', offset.Index), ArgumentGrouping.Round);
			System.Text.RegularExpressions.Match index = System.Text.RegularExpressions.Regex.Match(p0.Substring(p3, System.Math.Max(close - p3, 0)), @"^\s*\+\s*(.+?)\s*$");
			if (close > p3 && index.Success) {
				string element = p1 + "[" + index.Groups[1].Value + "]";
				p0 = p0.Substring(0, offset.Index) + element + p0.Substring(close + 1);
				p2 = offset.Index;
				p3 = p2 + element.Length;
			}
		} else if (p2 > 0 && p0[p2 - 1] == '*' && Pointers.IsOperandStart(p0.Substring(0, p2 - 1)) && StringHelpers.NextNonSpaceChar(p0, p3) != '[') {
			p0 = p0.Substring(0, p2 - 1) + p1 + "[0]" + p0.Substring(p3);
			p2--;
			p3 = p2 + p1.Length + 3;
		}
	}
	internal static bool RemovePointerMark(ref string p0, string p1, ref int p2, ref int p3)
	{
		// The dereference mark before a pointer's use goes ("*px = 10" gives "px = 10"), since
		// the variable is no pointer in C#; true when there was one.
		if (p2 < 1 || p0[p2 - 1] != '*' || !Pointers.IsOperandStart(p0.Substring(0, p2 - 1)))
			return false;
		p0 = p0.Remove(p2 - 1, 1);
		p2--;
		p3--;
		return true;
	}
	internal static bool RemovePointerMark(ref string p0, string p1)
	{
		// A pointer parameter loses its pointer marks before its name: "int* a", "int *a" and
		// "int * a" become "int a"; true when there was one.
		if (p1.Length == 0 || !p0.EndsWith(p1))
			return false;
		string type = p0.Substring(0, p0.Length - p1.Length);
		string bare = type.TrimEnd(' ', '*');
		if (bare.Length == 0 || type.IndexOf('*', bare.Length) < 0)
			return false;
		p0 = bare + " " + p1;
		return true;
	}
	internal static void RemoveAddressOf(ref string p0, string p1, ref int p2, ref int p3)
	{
		// The address-of mark before an object, string or array goes, since C# passes those by
		// reference: "&obj" gives "obj", "&a[0]" gives "a".
		if (p2 < 1 || p0[p2 - 1] != '&' || p2 > 1 && p0[p2 - 2] == '&' || !Pointers.IsOperandStart(p0.Substring(0, p2 - 1)))
			return;
		System.Text.RegularExpressions.Match first = System.Text.RegularExpressions.Regex.Match(p0.Substring(p3), @"^\s*\[\s*0\s*\]");
		p0 = p0.Substring(0, p2 - 1) + p1 + p0.Substring(p3 + first.Length);
		p2--;
		p3 = p2 + p1.Length;
	}
	internal static void ConvertCopyAssignment(ref string p0, ParameterType p1, string p2, string p3)
	{
		// Copy assignment (Misc option): an object of a C++ class (p1) assigned from another
		// variable of its type p2 is copied, as C++ assigns it, with the copy construction the
		// declarations get: "a = b;" gives "a = new T(b);" under the copy warning.
		System.Text.RegularExpressions.Match assignment = System.Text.RegularExpressions.Regex.Match(p0, @"^(\s*[A-Za-z_][\w.]*\s*=)\s*([A-Za-z_]\w*)\s*;");
		if (p1 != ParameterType.ClassicType || !assignment.Success || StringHelpers.GetShortTypeName(BasicTypeInfo.GetExpressionType(assignment.Groups[2].Value)) != StringHelpers.GetShortTypeName(p2))
			return;
		p0 = assignment.Groups[1].Value + " new " + p2 + p3 + "(" + assignment.Groups[2].Value + ");" + p0.Substring(assignment.Length);
		_g823._g838(MessageTypes.Warning, CopyConstructorWarning);
		_g823._g844();
	}
	// Two parameter type signatures are the same overload.
	internal static bool SameSignature(string[] p0, string[] p1)
	{
		if (p0 == null || p1 == null)
			return p0 == p1;
		if (p0.Length != p1.Length)
			return false;
		for (int i = 0; i < p0.Length; i++)
			if (p0[i].Replace(" ", "") != p1[i].Replace(" ", ""))
				return false;
		return true;
	}
	internal static readonly string GlobalsClassName = Conversion.GlobalsClassName;
	internal static void MoveStaticFirst(ref string p0)
	{
		// A static word written after other declaration words comes first ("const static int n"
		// gives "static const int n"), where the static local test looks for it.
		string word = System.Text.RegularExpressions.Regex.Escape(_g1560._g1617);
		p0 = System.Text.RegularExpressions.Regex.Replace(p0, @"^(\s*)((?:(?:const|volatile|unsigned|signed|register)\s+)+)" + word + @"\s+", m => m.Groups[1].Value + _g1560._g1617 + " " + m.Groups[2].Value);
	}
	internal static void ToDelegateHeader(ref string p0, List<string> p1, ref int p2, bool p3, bool p4, bool p5, string p6)
	{
		// A function pointer declaration is written as the method header its delegate takes:
		// "int (*fn)(int, int)" (or "typedef int (*fn)(int, int);") gives "int fn(int, int)".
		System.Text.RegularExpressions.Match pointer = System.Text.RegularExpressions.Regex.Match(p0, @"\(\s*\*\s*([A-Za-z_]\w*)\s*\)\s*(?=\()");
		if (!pointer.Success)
			return;
		string head = System.Text.RegularExpressions.Regex.Replace(p0.Substring(0, pointer.Index), @"^(\s*)typedef\s+", "$1").TrimEnd();
		p0 = head + " " + pointer.Groups[1].Value + p0.Substring(pointer.Index + pointer.Length).TrimEnd().TrimEnd(';');
	}
	internal static void _g980(string p0)
	{
	}
	internal static void _g923(List<string> p0, int p1)
	{
	}
	internal static void ParseFieldDeclaration(ref string p0, string p1, string p2, List<string> p3, int p4, out string p5, out string p6, out string p7, out bool p8, out bool p9, out bool p10, out bool p11, out bool p12)
	{
		// A field declaration: static, const, mutable and volatile are taken off (and reported),
		// the type as C# writes it; p5 is the first declared name, p6 the type.
		string modifiers;
		p6 = DeclarationType(ref p0, out modifiers);
		p8 = modifiers.Contains("static");
		p9 = modifiers.Contains("const");
		p12 = modifiers.Contains("volatile");
		p10 = false;
		string remainder;
		p5 = p6.Length > 0 ? DeclarationReader.GetNameAfterType(p0, p6, out remainder) : "";
		p7 = "";
		p11 = p6.Length == 0 || p5.Length == 0;
	}
	internal static void RemoveDeclaratorMarks(ref string p0, string p1, string p2, bool p3, bool p4, bool p5, bool p6)
	{
		// A pointer (p4) or reference (p3) declaration of p1: the marks between the type and the
		// name go, since C# declares the variable itself ("FILE *file;" gives "FILE file;").
		int index = Strings.IndexOfWord(p0, p1, 0, false, true);
		if (index < 0 || !p3 && !p4)
			return;
		int start = index;
		while (start > 0 && " *&".IndexOf(p0[start - 1]) > -1)
			start--;
		if (start > 0 && p0.IndexOfAny(new char[] { '*', '&' }, start, index - start) > -1)
			p0 = p0.Substring(0, start) + " " + p0.Substring(index);
	}
	internal static bool NeedsNewInitializer(string p0, string p1, bool p2, bool p3, bool p4, bool p5, bool p6, string p7)
	{
		// A declaration of a class or container object with no initializer: C++ constructs it
		// where C# leaves it unassigned, so the type needs " = new T()". Arrays, references,
		// pointers, handles and types whose default is a value (p7) need none.
		if (p2 || p3 || p4 || p5 || p6 || p7 != "null")
			return false;
		if (StringHelpers.IndexOf(p0, '=', 0, true) > -1 || StringHelpers.IndexOf(p0, '(', 0, true) > -1 || StringHelpers.IndexOf(p0, '{', 0, true) > -1)
			return false;
		// A container, a recorded ref type, or a class of the file met before the declaration
		// and named in the C++ line (an alias, such as a typedef of a pointer, is left alone).
		ParameterType kind = CompilationUnitManager.GetTypeKind(p1);
		if (kind == ParameterType.None)
			return ClassRegistry.GetBaseClasses(p1) != null && Strings.IndexOfWord(Messages.CurrentLine, p1, 0, false, true) > -1;
		return (kind == ParameterType.ClassicType || kind == ParameterType.Ref2003Type || kind == ParameterType.RefCLIType) && !p1.EndsWith("Iterator");
	}
	internal static bool RemoveHandleMarks(ref string p0, bool p1, bool p2)
	{
		// C++/CLI handle marks ("String^ s", "List<int>^") go; true when there was one.
		string before = p0;
		p0 = System.Text.RegularExpressions.Regex.Replace(p0, @"(?<=[\w>])\s*\^\s*(?=[A-Za-z_])", " ");
		p0 = System.Text.RegularExpressions.Regex.Replace(p0, @"(?<=[\w>])\s*\^(?=\s*([&%,)\]>]|$))", "");
		return p0 != before;
	}
	internal static string DoublePointerToArray(string p0)
	{
		// A double pointer is taken as an array of pointers: "**argv" becomes "*argv[]", which the
		// callers' array handling then turns into C# ("string[] argv").
		System.Text.RegularExpressions.Match match = System.Text.RegularExpressions.Regex.Match(p0, @"^(\s*)\*\s*\*\s*([A-Za-z_]\w*)");
		if (!match.Success)
			return p0;
		return match.Groups[1].Value + "*" + match.Groups[2].Value + "[]" + p0.Substring(match.Length);
	}
	// The warning over an object copied where C++ copies it (copy construction or assignment).
	internal static string CopyConstructorWarning = "C# assigns and passes objects by reference, so a copy is made here with the class's copy constructor:";
	internal static void ExtractArrayBrackets(ref string p0, out string p1, out string p2)
	{
		// The array brackets after a declarator's name go ("a[2][3]", "buf [] = data"): p1 is their
		// sizes in C# brackets ("[2,3]", "" when no size is given), p2 the C# brackets ("[,]").
		System.Text.RegularExpressions.Match match = System.Text.RegularExpressions.Regex.Match(p0, @"(?<=^\s*[A-Za-z_]\w*)(\s*\[[^\]]*\])+");
		p1 = "";
		p2 = "";
		if (!match.Success)
			return;
		string[] sizes = System.Text.RegularExpressions.Regex.Replace(match.Value.Trim(), @"^\[|\]$", "").Split(new string[] { "][" }, StringSplitOptions.None);
		p1 = string.Join(",", sizes).Replace(" ", "");
		p1 = p1.Trim(',').Length > 0 ? "[" + p1 + "]" : "";
		p2 = "[" + new string(',', sizes.Length - 1) + "]";
		p0 = p0.Remove(match.Index, match.Length).TrimEnd();
	}
	// The C character type, whose arrays and pointers are strings in C#.
	internal static readonly string CharTypeName = "char";
	internal static void _g947(ref string p0, string p1, string p2)
	{
	}
	internal static void ParseLocalDeclaration(ref string p0, out bool p1, out bool p2)
	{
		// A local declaration: const and volatile are taken off (and reported), the type as C#
		// writes it.
		string modifiers;
		DeclarationType(ref p0, out modifiers);
		p1 = modifiers.Contains("const");
		p2 = modifiers.Contains("volatile");
	}
	internal static void _g956(ref string p0, int p1, out bool p2)
	{
		p2 = false;
	}
	internal static void MoveTrailingModifiers(ref string p0)
	{
		// C++/CLI and C++11 write override, sealed (final) and new after the parameter list; C#,
		// and the modifier handling that follows, have them in front of the header: "virtual void
		// F() override {" gives "override virtual void F() {", "final" gives "sealed".
		int open = Strings.CodeOnly(p0).IndexOf('(');
		int close = open < 0 ? -1 : Strings.GetClosingIndex(p0, open, ArgumentGrouping.Round);
		System.Text.RegularExpressions.Match words = System.Text.RegularExpressions.Regex.Match(close < 0 ? "" : p0.Substring(close + 1), @"^(\s+(override|sealed|final|new)\b)+\s*(?=[{;:=]|$)");
		if (close < 0 || !words.Success)
			return;
		string modifiers = System.Text.RegularExpressions.Regex.Replace(words.Value.Trim(), @"\bfinal\b", "sealed");
		string text = p0.Substring(0, close + 1) + " " + p0.Substring(close + 1 + words.Length);
		p0 = Strings.GetIndent(text) + modifiers + " " + text.TrimStart().TrimEnd();
	}
	internal static void MoveTrailingReturnType(ref string p0)
	{
		// A C++11 trailing return type goes in the place of auto before the name, where C# and
		// the return type reading below have it: "auto Sum(int a) -> int {" gives "int Sum(int a) {".
		int open = Strings.CodeOnly(p0).IndexOf('(');
		int close = open < 0 ? -1 : Strings.GetClosingIndex(p0, open, ArgumentGrouping.Round);
		System.Text.RegularExpressions.Match trailing = System.Text.RegularExpressions.Regex.Match(close < 0 ? "" : p0.Substring(close + 1), @"^\s*->\s*([^(){};=]+?)\s*(?=[{;=]|$)");
		System.Text.RegularExpressions.Match auto = System.Text.RegularExpressions.Regex.Match(open < 0 ? "" : p0.Substring(0, open), @"\bauto(?=\s+[~\w:]+\s*$)");
		if (!trailing.Success || !auto.Success)
			return;
		p0 = p0.Substring(0, auto.Index) + trailing.Groups[1].Value + p0.Substring(auto.Index + auto.Length, close + 1 - auto.Index - auto.Length) + " " + p0.Substring(close + 1 + trailing.Length).TrimStart();
		p0 = p0.TrimEnd();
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
	internal static string GetJaggedArraySuffix(int p0)
	{
		// The array suffix for p0 pointer marks on a return type: jagged, "[][]" for two.
		return new StringBuilder().Insert(0, "[]", Math.Max(p0, 0)).ToString();
	}
	internal static bool IsUnnamedFunctionPointer(string p0)
	{
		// A function pointer parameter with no name ("int (*)(int)", "void (A::*)()"): no
		// delegate can be named for it, so it is left as written.
		return System.Text.RegularExpressions.Regex.IsMatch(Strings.CodeOnly(p0), @"\(\s*([A-Za-z_][\w:]*::)?\s*[*^]\s*\)\s*\(");
	}
	// A property body's line that is only an access label ("protected:"); p1 is its access for
	// the accessors that follow.
	internal static bool IsAccessLabelLine(string p0, out string p1)
	{
		return Conversion.IsAccessSpecifier(p0, out p1);
	}
	// An accessor line led by an access label ("public: int get()"): the label goes, p1 is its access.
	internal static bool RemoveAccessLabel(ref string p0, out string p1)
	{
		System.Text.RegularExpressions.Match label = System.Text.RegularExpressions.Regex.Match(p0, @"^(\s*)(public|private|protected|internal)\s*:(?!:)\s*(?=\S)");
		p1 = label.Success ? Conversion.AccessText(label.Groups[2].Value) : "";
		if (label.Success)
			p0 = label.Groups[1].Value + p0.Substring(label.Length);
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
	internal static void SplitExpressionType(string p0, out string p1, out string p2, out string p3)
	{
		// The type of the expression p0 (a literal's, a variable's), split into its name, its
		// generic arguments and its array brackets; all "" when it is not known.
		CodeHelpers.SplitTypeName(BasicTypeInfo.GetExpressionType(p0), out p1, out p2, out p3);
	}
	internal static string GetDefineName(string p0, int p1)
	{
		// The numbered name of a define's variant.
		return Conversion.GetDefineName(p0, p1);
	}
}
