using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class DeclarationReader
{
	internal static string GetDeclaredName(string p0)
	{
		// The name a declaration line declares: a function pointer's or member function's name
		// ("int fn(int, int)" gives "fn"), as its callers take it.
		return Analyzer.GetDeclaredName(Analyzer.WithoutAccessLabel(p0).TrimEnd(';'));
	}
	internal static string GetTypeBefore(string p0, int p1)
	{
		// The type written just before the name at p1 ("List<int>", "unsigned int", "N::T*").
		if (p1 < 0 || p1 > p0.Length)
			return "";
		int end = p1;
		while (end > 0 && p0[end - 1] == ' ')
			end--;
		int start = end;
		while (start > 0 && "*&^% ".IndexOf(p0[start - 1]) > -1)
			start--;
		while (start > 0) {
			char c = p0[start - 1];
			if (c == '>') {
				int open = Strings.GetOpeningIndex(p0, start - 1, ArgumentGrouping.Angle);
				if (open < 0)
					break;
				start = open;
			} else if (Strings.IsIdentifierChar(c) || c == ':' || c == '.') {
				start--;
			} else {
				break;
			}
		}
		string type = p0.Substring(start, end - start).Trim();
		System.Text.RegularExpressions.Match before = System.Text.RegularExpressions.Regex.Match(p0.Substring(0, start), @"((unsigned|signed|long|short)\s+)+$");
		return before.Value + type;
	}
	internal static void GetParameterTypes(string p0, bool p1, ref string[] p2, ref string[] p3)
	{
		// The parameter types of a method line.
		int open = p0.IndexOf('(');
		string inner = open < 0 ? "" : Strings.GetInnerText(p0, open, ArgumentGrouping.Round).Trim();
		System.Collections.Generic.List<string> types = new System.Collections.Generic.List<string>();
		if (inner.Length > 0 && inner != "void")
			foreach (string parameter in Strings.SplitArguments(inner, ',')) {
				string text = parameter.Split('=')[0].Trim();
				string name = Strings.GetLastWord(text);
				types.Add(name.Length > 0 && name.Length < text.Length ? text.Substring(0, text.Length - name.Length).Trim() : text);
			}
		p2 = types.ToArray();
	}
	internal static bool IsVariableDeclaration(string p0, out bool p1)
	{
		// A variable declaration (p1: of a data member pointer, "int A::* p;").
		return Analyzer.IsVariableDeclaration(Analyzer.WithoutAccessLabel(p0), out p1);
	}
	internal static string GetNameAfterType(string p0, string p1, out string p2)
	{
		// The name declared after typeName (past template arguments and pointer marks); p2 is the
		// text after the name.
		string text = p0.TrimStart();
		int index = text.StartsWith(p1) ? p1.Length : 0;
		if (index < text.Length && text.Substring(index).TrimStart().StartsWith("<")) {
			int open = text.IndexOf('<', index);
			int close = Strings.GetClosingIndex(text, open, ArgumentGrouping.Angle);
			index = close > -1 ? close + 1 : index;
		}
		while (index < text.Length && " *&^%".IndexOf(text[index]) > -1)
			index++;
		string name = Strings.GetFirstWord(text.Substring(index));
		p2 = text.Substring(System.Math.Min(text.Length, index + name.Length));
		return name;
	}
	internal static bool IsTemplateHeader(string p0)
	{
		// A template header.
		return Strings.StartsWithKeyword(p0.Trim(), "template", false, true);
	}
	internal static bool IsFunctionHeader(string p0)
	{
		// A function header: a return type and name before a parameter list, no statement keyword.
		string text = Analyzer.WithoutAccessLabel(Strings.CodeOnly(p0)).Trim();
		return !System.Text.RegularExpressions.Regex.IsMatch(text, @"^(if|else|while|for|switch|return|do|catch|new|delete|throw)\b") && System.Text.RegularExpressions.Regex.IsMatch(text, @"^[\w:<>,\*&\s~]*[\w\*&>]\s+[\*&]*[\w:~]+\s*\([^;]*\)[\w\s]*(\{.*)?$");
	}
	internal static bool IsGlobalVariableDeclaration(string p0)
	{
		// A file-level variable declaration.
		bool isDataMemberPointer;
		return Analyzer.IsVariableDeclaration(Analyzer.WithoutAccessLabel(p0), out isDataMemberPointer);
	}
	internal static string GetNamespaceName(string p0)
	{
		// The namespace a line opens.
		return Analyzer.GetNamespaceName(p0);
	}
	internal static bool IsClassHeader(string p0)
	{
		// A class header.
		return System.Text.RegularExpressions.Regex.IsMatch(Analyzer.WithoutAccessLabel(p0), @"^((public|private|ref|value|__gc|abstract|sealed)\s+)*class\s+\w+[^;()]*$");
	}
	internal static bool IsStructHeader(string p0)
	{
		// A struct header.
		return System.Text.RegularExpressions.Regex.IsMatch(Analyzer.WithoutAccessLabel(p0), @"^((public|private|ref|value|__gc|__value)\s+)*struct(\s+\w+)?[^;()]*$");
	}
	internal static bool IsOperatorDeclaration(string p0, string p1, bool p2)
	{
		// An operator declaration (with includeConversions, conversion operators too).
		string code = Strings.CodeOnly(p0);
		return System.Text.RegularExpressions.Regex.IsMatch(code, @"\boperator\s*[^\w\s(]") || p2 && System.Text.RegularExpressions.Regex.IsMatch(code, @"\boperator\s+\w");
	}
	// The code of the lines from p1 to the end of the block that holds it, or of the body the
	// line at p1 opens (string literals blanked, comments cut).
	private static IEnumerable<string> _scopeCode(List<string> p0, int p1)
	{
		int depth = 0;
		bool opened = false;
		for (int i = System.Math.Max(p1, 0); i < p0.Count; i++) {
			string code = Strings.CodeOnly(p0[i]);
			yield return code;
			foreach (char c in code)
				if (c == '{') {
					depth++;
					opened = true;
				} else if (c == '}' && --depth < 0)
					yield break;
			if (opened && depth == 0)
				yield break;
		}
	}
	internal static bool IsUsedAsArray(string p0, List<string> p1, int p2, string p3, string p4, bool p5)
	{
		// The pointer p0 is used as an array where it is declared or after: indexed ("p[i]"),
		// given a new array ("p = new int[n]") or deleted as one ("delete[] p").
		string name = System.Text.RegularExpressions.Regex.Escape(p0);
		System.Text.RegularExpressions.Regex array = new System.Text.RegularExpressions.Regex(@"(?<![\w.>])" + name + @"\s*\[|(?<![\w.>])" + name + @"\s*=\s*new\s+[\w:<>\s]+\[|\bdelete\s*\[\s*\]\s*" + name + @"\b");
		if (p0.Length == 0 || array.IsMatch(Strings.CodeOnly(p4)))
			return p0.Length > 0;
		// A field (p5) is looked for in the whole body of its class, a global in the whole file.
		int start = p2, depth = 0;
		while (p5 && start > 0 && depth >= 0) {
			start--;
			foreach (char c in Strings.CodeOnly(p1[start]))
				depth += c == '}' ? 1 : c == '{' ? -1 : 0;
		}
		foreach (string code in p5 && depth >= 0 ? p1.ConvertAll(Strings.CodeOnly) : _scopeCode(p1, start))
			if (array.IsMatch(code))
				return true;
		return false;
	}
	internal static bool HasPointerArithmetic(string p0, List<string> p1, int p2)
	{
		// Pointer arithmetic on p0 where it is declared or after: "p++", "--p", "p += n",
		// "*(p + i)".
		if (p0.Length == 0)
			return false;
		string name = System.Text.RegularExpressions.Regex.Escape(p0);
		System.Text.RegularExpressions.Regex arithmetic = new System.Text.RegularExpressions.Regex(@"(?<![\w.>])" + name + @"\s*(\+\+|--|[-+]=)|(\+\+|--)\s*" + name + @"\b|\*\s*\(\s*" + name + @"\s*[-+]");
		foreach (string code in _scopeCode(p1, p2))
			if (arithmetic.IsMatch(code))
				return true;
		return false;
	}
	internal static string GetDeclarationType(string p0, out bool p1)
	{
		// The type that starts a declaration line (written as it stands).
		string line = p0;
		string modifiers;
		p1 = true;
		return DeclarationHelpers.DeclarationType(ref line, out modifiers);
	}
	internal static string _g208(string p0)
	{
		return p0;
	}
	internal static int IndexOfThrow(string p0)
	{
		return Strings.IndexOfWord(p0, "throw", 0, false, true);
	}
	internal static string[] GetParameterNames(string p0)
	{
		// The parameter names of a method line ("void F(int a, T& b = x)" gives a, b).
		int open = p0.IndexOf('(');
		string inner = open < 0 ? "" : Strings.GetInnerText(p0, open, ArgumentGrouping.Round).Trim();
		List<string> names = new List<string>();
		if (inner.Length > 0 && inner != "void")
			foreach (string parameter in Strings.SplitArguments(inner, ','))
				names.Add(Strings.GetLastWord(parameter.Split('=')[0].TrimEnd(' ', ']', '[')));
		return names.ToArray();
	}
	internal static bool ReturnsArray(List<string> p0, int p1)
	{
		// The method whose header is at p1 returns an array: "return new T[n];", or a returned
		// name that its body uses as an array.
		foreach (string code in _scopeCode(p0, p1)) {
			System.Text.RegularExpressions.Match returned = System.Text.RegularExpressions.Regex.Match(code, @"\breturn\s+(new\s+[\w:<>\s]+\[|(\w+)\s*;)");
			if (returned.Success && (returned.Groups[2].Length == 0 || IsUsedAsArray(returned.Groups[2].Value, p0, p1, "", "", false)))
				return true;
		}
		return false;
	}
	internal static bool IsNamedFunctionPointer(string p0)
	{
		// A function pointer parameter with a name: "int (*fn)(int, int)".
		return System.Text.RegularExpressions.Regex.IsMatch(Strings.CodeOnly(p0), @"^[^()]*\(\s*\*\s*[A-Za-z_]\w*\s*\)\s*\(.*\)\s*$");
	}
	internal static string GetExplicitImplementation(string p0)
	{
		// The explicit implementation an accessor line names after its parameter list
		// ("= IShape::Area::get"), "" when none.
		int open = p0.IndexOf('(');
		int close = open < 0 ? -1 : Strings.GetClosingIndex(p0, open, ArgumentGrouping.Round);
		int assign = close < 0 ? -1 : Strings.CodeOnly(p0).IndexOf('=', close);
		return assign < 0 ? "" : p0.Substring(assign).Split('{')[0].TrimEnd(';', ' ');
	}
	internal static string[] GetParameterTypes(string p0, bool p1)
	{
		// The parameter types of a method line.
		string[] types = new string[0], unused = null;
		GetParameterTypes(p0, p1, ref types, ref unused);
		return types;
	}
	internal static string GetGetterType(string p0)
	{
		// A get_ accessor's type: its return type.
		int open = p0.IndexOf('(');
		string name = open < 0 ? "" : Strings.GetLastWord(p0.Substring(0, open));
		return name.Length == 0 ? "" : GetTypeBefore(p0, p0.LastIndexOf(name, open));
	}
	internal static string GetSetterType(string p0)
	{
		// A set_ accessor's type: the type of its value parameter.
		string[] types = GetParameterTypes(p0, false);
		return types.Length > 0 ? types[types.Length - 1] : "";
	}
}
