using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class DeclarationReader
{
	internal static string GetDeclaredName(string line)
	{
		// The name a declaration line declares: a function pointer's or member function's name
		// ("int fn(int, int)" gives "fn"), as its callers take it.
		return Analyzer.GetDeclaredName(Analyzer.WithoutAccessLabel(line).TrimEnd(';'));
	}
	internal static string GetTypeBefore(string line, int nameIndex)
	{
		// The type written just before the name at nameIndex ("List<int>", "unsigned int", "N::T*").
		if (nameIndex < 0 || nameIndex > line.Length)
			return "";
		int end = nameIndex;
		while (end > 0 && line[end - 1] == ' ')
			end--;
		int start = end;
		while (start > 0 && "*&^% ".IndexOf(line[start - 1]) > -1)
			start--;
		while (start > 0) {
			char c = line[start - 1];
			if (c == '>') {
				int open = Strings.GetOpeningIndex(line, start - 1, ArgumentGrouping.Angle);
				if (open < 0)
					break;
				start = open;
			} else if (Strings.IsIdentifierChar(c) || c == ':' || c == '.') {
				start--;
			} else {
				break;
			}
		}
		string type = line.Substring(start, end - start).Trim();
		System.Text.RegularExpressions.Match before = System.Text.RegularExpressions.Regex.Match(line.Substring(0, start), @"((unsigned|signed|long|short)\s+)+$");
		return before.Value + type;
	}
	internal static void GetParameterTypes(string line, bool isManaged, ref string[] parameterTypes, ref string[] managedTypes)
	{
		// The parameter types of a method line.
		int open = line.IndexOf('(');
		string inner = open < 0 ? "" : Strings.GetInnerText(line, open, ArgumentGrouping.Round).Trim();
		System.Collections.Generic.List<string> types = new System.Collections.Generic.List<string>();
		if (inner.Length > 0 && inner != "void")
			foreach (string parameter in Strings.SplitArguments(inner, ',')) {
				string text = parameter.Split('=')[0].Trim();
				string name = Strings.GetLastWord(text);
				types.Add(name.Length > 0 && name.Length < text.Length ? text.Substring(0, text.Length - name.Length).Trim() : text);
			}
		parameterTypes = types.ToArray();
	}
	internal static bool IsVariableDeclaration(string line, out bool isDataMemberPointer)
	{
		// A variable declaration (isDataMemberPointer: of a data member pointer, "int A::* p;").
		return Analyzer.IsVariableDeclaration(Analyzer.WithoutAccessLabel(line), out isDataMemberPointer);
	}
	internal static string GetNameAfterType(string line, string typeName, out string remainder)
	{
		// The name declared after typeName (past template arguments and pointer marks); remainder is the
		// text after the name.
		string text = line.TrimStart();
		int index = text.StartsWith(typeName) ? typeName.Length : 0;
		if (index < text.Length && text.Substring(index).TrimStart().StartsWith("<")) {
			int open = text.IndexOf('<', index);
			int close = Strings.GetClosingIndex(text, open, ArgumentGrouping.Angle);
			index = close > -1 ? close + 1 : index;
		}
		while (index < text.Length && " *&^%".IndexOf(text[index]) > -1)
			index++;
		string name = Strings.GetFirstWord(text.Substring(index));
		remainder = text.Substring(System.Math.Min(text.Length, index + name.Length));
		return name;
	}
	internal static bool IsTemplateHeader(string line)
	{
		// A template header.
		return Strings.StartsWithKeyword(line.Trim(), "template", false, true);
	}
	internal static bool IsFunctionHeader(string line)
	{
		// A function header: a return type and name before a parameter list, no statement keyword.
		string text = Analyzer.WithoutAccessLabel(Strings.CodeOnly(line)).Trim();
		return !System.Text.RegularExpressions.Regex.IsMatch(text, @"^(if|else|while|for|switch|return|do|catch|new|delete|throw)\b") && System.Text.RegularExpressions.Regex.IsMatch(text, @"^[\w:<>,\*&\s~]*[\w\*&>]\s+[\*&]*[\w:~]+\s*\([^;]*\)[\w\s]*(\{.*)?$");
	}
	internal static bool IsGlobalVariableDeclaration(string line)
	{
		// A file-level variable declaration.
		bool isDataMemberPointer;
		return Analyzer.IsVariableDeclaration(Analyzer.WithoutAccessLabel(line), out isDataMemberPointer);
	}
	internal static string GetNamespaceName(string line)
	{
		// The namespace a line opens.
		return Analyzer.GetNamespaceName(line);
	}
	internal static bool IsClassHeader(string line)
	{
		// A class header.
		return System.Text.RegularExpressions.Regex.IsMatch(Analyzer.WithoutAccessLabel(line), @"^((public|private|ref|value|__gc|abstract|sealed)\s+)*class\s+\w+[^;()]*$");
	}
	internal static bool IsStructHeader(string line)
	{
		// A struct header.
		return System.Text.RegularExpressions.Regex.IsMatch(Analyzer.WithoutAccessLabel(line), @"^((public|private|ref|value|__gc|__value)\s+)*struct(\s+\w+)?[^;()]*$");
	}
	internal static bool IsOperatorDeclaration(string line, string p1, bool includeConversions)
	{
		// An operator declaration (with includeConversions, conversion operators too).
		string code = Strings.CodeOnly(line);
		return System.Text.RegularExpressions.Regex.IsMatch(code, @"\boperator\s*[^\w\s(]") || includeConversions && System.Text.RegularExpressions.Regex.IsMatch(code, @"\boperator\s+\w");
	}
	// The code of the lines from startIndex to the end of the block that holds it, or of the body the
	// line at startIndex opens (string literals blanked, comments cut).
	private static IEnumerable<string> _scopeCode(List<string> lines, int startIndex)
	{
		int depth = 0;
		bool opened = false;
		for (int i = System.Math.Max(startIndex, 0); i < lines.Count; i++) {
			string code = Strings.CodeOnly(lines[i]);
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
	internal static bool IsUsedAsArray(string pointerName, List<string> lines, int lineIndex, string typeName, string declarationLine, bool isField)
	{
		// The pointer pointerName is used as an array where it is declared or after: indexed ("p[i]"),
		// given a new array ("p = new int[n]") or deleted as one ("delete[] p").
		string name = System.Text.RegularExpressions.Regex.Escape(pointerName);
		System.Text.RegularExpressions.Regex array = new System.Text.RegularExpressions.Regex(@"(?<![\w.>])" + name + @"\s*\[|(?<![\w.>])" + name + @"\s*=\s*new\s+[\w:<>\s]+\[|\bdelete\s*\[\s*\]\s*" + name + @"\b");
		if (pointerName.Length == 0 || array.IsMatch(Strings.CodeOnly(declarationLine)))
			return pointerName.Length > 0;
		// A field (isField) is looked for in the whole body of its class, a global in the whole file.
		int start = lineIndex, depth = 0;
		while (isField && start > 0 && depth >= 0) {
			start--;
			foreach (char c in Strings.CodeOnly(lines[start]))
				depth += c == '}' ? 1 : c == '{' ? -1 : 0;
		}
		foreach (string code in isField && depth >= 0 ? lines.ConvertAll(Strings.CodeOnly) : _scopeCode(lines, start))
			if (array.IsMatch(code))
				return true;
		return false;
	}
	internal static bool HasPointerArithmetic(string pointerName, List<string> lines, int lineIndex)
	{
		// Pointer arithmetic on pointerName where it is declared or after: "p++", "--p", "p += n",
		// "*(p + i)".
		if (pointerName.Length == 0)
			return false;
		string name = System.Text.RegularExpressions.Regex.Escape(pointerName);
		System.Text.RegularExpressions.Regex arithmetic = new System.Text.RegularExpressions.Regex(@"(?<![\w.>])" + name + @"\s*(\+\+|--|[-+]=)|(\+\+|--)\s*" + name + @"\b|\*\s*\(\s*" + name + @"\s*[-+]");
		foreach (string code in _scopeCode(lines, lineIndex))
			if (arithmetic.IsMatch(code))
				return true;
		return false;
	}
	internal static string GetDeclarationType(string declaration, out bool p1)
	{
		// The type that starts a declaration line (written as it stands).
		string line = declaration;
		string modifiers;
		p1 = true;
		return DeclarationHelpers.DeclarationType(ref line, out modifiers);
	}
	internal static string _g208(string p0)
	{
		return p0;
	}
	internal static int IndexOfThrow(string line)
	{
		return Strings.IndexOfWord(line, "throw", 0, false, true);
	}
	internal static string[] GetParameterNames(string line)
	{
		// The parameter names of a method line ("void F(int a, T& b = x)" gives a, b).
		int open = line.IndexOf('(');
		string inner = open < 0 ? "" : Strings.GetInnerText(line, open, ArgumentGrouping.Round).Trim();
		List<string> names = new List<string>();
		if (inner.Length > 0 && inner != "void")
			foreach (string parameter in Strings.SplitArguments(inner, ','))
				names.Add(Strings.GetLastWord(parameter.Split('=')[0].TrimEnd(' ', ']', '[')));
		return names.ToArray();
	}
	internal static bool ReturnsArray(List<string> lines, int headerIndex)
	{
		// The method whose header is at headerIndex returns an array: "return new T[n];", or a returned
		// name that its body uses as an array.
		foreach (string code in _scopeCode(lines, headerIndex)) {
			System.Text.RegularExpressions.Match returned = System.Text.RegularExpressions.Regex.Match(code, @"\breturn\s+(new\s+[\w:<>\s]+\[|(\w+)\s*;)");
			if (returned.Success && (returned.Groups[2].Length == 0 || IsUsedAsArray(returned.Groups[2].Value, lines, headerIndex, "", "", false)))
				return true;
		}
		return false;
	}
	internal static bool IsNamedFunctionPointer(string parameter)
	{
		// A function pointer parameter with a name: "int (*fn)(int, int)".
		return System.Text.RegularExpressions.Regex.IsMatch(Strings.CodeOnly(parameter), @"^[^()]*\(\s*\*\s*[A-Za-z_]\w*\s*\)\s*\(.*\)\s*$");
	}
	internal static string GetExplicitImplementation(string line)
	{
		// The explicit implementation an accessor line names after its parameter list
		// ("= IShape::Area::get"), "" when none.
		int open = line.IndexOf('(');
		int close = open < 0 ? -1 : Strings.GetClosingIndex(line, open, ArgumentGrouping.Round);
		int assign = close < 0 ? -1 : Strings.CodeOnly(line).IndexOf('=', close);
		return assign < 0 ? "" : line.Substring(assign).Split('{')[0].TrimEnd(';', ' ');
	}
	internal static string[] GetParameterTypes(string line, bool isManaged)
	{
		// The parameter types of a method line.
		string[] types = new string[0], unused = null;
		GetParameterTypes(line, isManaged, ref types, ref unused);
		return types;
	}
	internal static string GetGetterType(string line)
	{
		// A get_ accessor's type: its return type.
		int open = line.IndexOf('(');
		string name = open < 0 ? "" : Strings.GetLastWord(line.Substring(0, open));
		return name.Length == 0 ? "" : GetTypeBefore(line, line.LastIndexOf(name, open));
	}
	internal static string GetSetterType(string line)
	{
		// A set_ accessor's type: the type of its value parameter.
		string[] types = GetParameterTypes(line, false);
		return types.Length > 0 ? types[types.Length - 1] : "";
	}
}
