using System.Collections.Generic;
using System.Text;
using System.Text.RegularExpressions;

/// <summary>
/// Expression and statement rewrites of Engine.MainPass: pointers and scope operators, new and
/// delete, NULL, casts, sizeof, literals, access modifiers, directives, default parameter overloads.
/// </summary>
internal static class Converters
{
	/// <summary>
	/// Preprocessor lines with no C# counterpart: #include and #pragma once go, other #pragma
	/// lines become comments. Conditional compilation lines stay for MainPass.
	/// </summary>
	internal static bool HandleDirective(ref string line, List<string> heldLines, StringBuilder usings, string comment, List<string> enclosingClasses, out bool emitDirective, ref int flushedCount, StringBuilder mainText, StringBuilder globalsText, ref string pendingTypeParameters)
	{
		emitDirective = false;
		string text = line.Trim();
		if (Regex.IsMatch(text, @"^#\s*include\b") || Regex.IsMatch(text, @"^#\s*pragma\s+once\b") || Regex.IsMatch(text, @"^#\s*import\b"))
			return true;
		if (Regex.IsMatch(text, @"^#\s*pragma\b")) {
			line = Strings.GetIndent(line) + "//" + text;
			emitDirective = true;
			return true;
		}
		return false;
	}

	/// <summary>
	/// Puts the access modifier in front of a member, unless it has one (or an access label,
	/// which then gives the access).
	/// </summary>
	internal static void AddAccessModifier(ref string line, string access, bool isManagedRefType, bool isManagedValueType)
	{
		string indent = Strings.GetIndent(line);
		Match label = Regex.Match(line, @"^\s*(public|private|protected|internal)\s*:(?!:)\s*");
		if (label.Success) {
			line = indent + Conversion.AccessText(label.Groups[1].Value) + " " + line.Substring(label.Length);
			return;
		}
		if (AccessModifiers.HasAccessModifier(line) || access.Length == 0)
			return;
		string text = line.TrimStart();
		if (text.StartsWith("[")) {
			int close = Strings.GetClosingIndex(text, 0, ArgumentGrouping.Square);
			if (close > 0) {
				line = indent + text.Substring(0, close + 1) + " " + access + " " + text.Substring(close + 1).TrimStart();
				return;
			}
		}
		line = indent + access + " " + text;
	}

	/// <summary>
	/// A type header gets its access: nested types the current section's, top-level ones public.
	/// </summary>
	internal static void AddTypeAccessModifier(ref string line, string typeName, string typeKeyword, bool hasAccessModifier, int classDepth, string currentAccess, bool isManagedRefType, bool isManagedValueType)
	{
		if (hasAccessModifier && !Regex.IsMatch(line, @"^\s*(public|private|protected|internal)\s*:(?!:)"))
			return;
		AddAccessModifier(ref line, classDepth > 0 ? currentAccess : "public", isManagedRefType, isManagedValueType);
	}

	// __hook(&Source::Event, source, &Receiver::Handler) becomes "source.Event += Handler;".
	internal static void ConvertHookCall(ref string line)
	{
		Match match = Regex.Match(line, @"__(un)?hook\s*\(\s*&?\s*[\w:]*?(\w+)\s*,\s*([^,]+?)\s*,\s*&?\s*[\w:]*?(\w+)\s*\)\s*;");
		if (match.Success)
			line = Strings.GetIndent(line) + match.Groups[3].Value.Trim() + "." + match.Groups[2].Value + (match.Groups[1].Success && match.Groups[1].Length > 0 ? " -= " : " += ") + match.Groups[4].Value + ";";
	}

	// assert(x) becomes Debug.Assert(x); true asks for System.Diagnostics.
	internal static bool ConvertAssert(ref string line)
	{
		Match match = Regex.Match(line, @"^(\s*)(assert|ASSERT|_ASSERT|_ASSERTE)\s*\(");
		if (!match.Success)
			return false;
		line = match.Groups[1].Value + "Debug.Assert(" + line.Substring(match.Length);
		return true;
	}

	// NULL and nullptr become null (0 too where a pointer is compared or assigned, when asked).
	internal static void ConvertNullPointers(ref string line, bool zeroToo)
	{
		Strings.ReplaceAll(ref line, "NULL", "null", true, false, true);
		Strings.ReplaceAll(ref line, "nullptr", "null", true, false, true);
		Strings.ReplaceAll(ref line, "nullptr_t", "object", true, false, true);
	}

	internal static bool HandleSpecialStatement(string line, List<string> lines, int index, StringBuilder output, out bool waitForClosingBrace)
	{
		waitForClosingBrace = false;
		return false;
	}

	// "delete p;" and "delete[] p;" leave nothing for the collector to do but drop the reference.
	internal static void ConvertDeleteStatements(ref string line)
	{
		Match match = Regex.Match(line, @"^(\s*)delete\s*(\[\s*\])?\s*([^;]+);");
		if (match.Success)
			line = match.Groups[1].Value + match.Groups[3].Value.Trim() + " = null;" + line.Substring(match.Length);
	}

	// "new T[n]" stays; "new T" without arguments gets "()"; "gcnew" is "new".
	internal static void ConvertNewStatements(ref string line)
	{
		Strings.ReplaceAll(ref line, "gcnew", "new", true, false, true);
		line = Regex.Replace(line, @"\bnew\s+([A-Za-z_][\w\.:]*(?:\s*<[^;()]*>)?)\s*(?=[;,)])", m => "new " + m.Groups[1].Value.Trim() + "()");
	}

	// sizeof(T) of basic types is C# already; sizeof(variable) becomes Marshal.SizeOf.
	internal static void ConvertSizeof(ref string line)
	{
		line = Regex.Replace(line, @"\bsizeof\s*\(\s*([^()]+?)\s*\)", m => {
			string type = MemberConverter.ConvertType(m.Groups[1].Value);
			return BasicTypeInfo.IsBasicValueType(type) ? "sizeof(" + type + ")" : "System.Runtime.InteropServices.Marshal.SizeOf(typeof(" + type + "))";
		});
	}

	internal static void ReplaceOperatorKeyword(ref string line, string oldKeyword, string newKeyword)
	{
		Strings.ReplaceAll(ref line, oldKeyword + "(", newKeyword + "(", false, false, true);
		Strings.ReplaceAll(ref line, oldKeyword + " (", newKeyword + "(", false, false, true);
	}

	// The initializers are written into the body by MemberConverter.ConvertMethodHeader.
	internal static void ConvertInitializerList(ref string line, StringBuilder output, ref bool initializersWritten, out bool done)
	{
		initializersWritten = true;
		done = false;
	}

	internal static void ExpandMacroCalls(ref string line, List<string> macroNames, bool isMethodHeader, Stack<ClassInfo> classStack, string currentNamespace, string extra)
	{
		// Nothing is left to expand here: pass one records each #define function macro and
		// expands its calls inline (MacroConverter.ReplaceMacros, when the Misc option lets it),
		// and splits the calls of a macro defined under several conditions (macroNames) into
		// #if branches. macroNames holds those names only, no macro bodies.
	}

	// Static members of the own class called through "Class::" stay unqualified.
	internal static void QualifyStaticCalls(ref string line, List<string> enclosingClasses, bool isStaticMethod, string extra)
	{
		string qualifiedClassName = string.Join(".", enclosingClasses.ToArray());
		if (qualifiedClassName.Length > 0)
			Strings.ReplaceAll(ref line, qualifiedClassName + "::", qualifiedClassName + ".", false, false, true);
	}

	// "this->x" becomes "this.x", "(*this)" becomes "this".
	internal static void ConvertThisReferences(ref string line, string className, bool isStaticMethod)
	{
		Strings.ReplaceAll(ref line, "this->", "this.", false, false, true);
		Strings.ReplaceAll(ref line, "(*this)", "this", false, false, true);
		Strings.ReplaceAll(ref line, "*this", "this", false, false, true);
	}

	// "Base::Method(" in a method of a derived class calls the base's method (base marked as
	// the converter's own word until FinalPass, so a local named base does not take it).
	internal static void ConvertScopeResolution(ref string line, List<string> baseClasses)
	{
		string text = line;
		foreach (string baseClass in baseClasses ?? new List<string>())
			text = Regex.Replace(text, @"(?<![\w.:>])(?<!\bnew\s+)" + Regex.Escape(baseClass) + @"\s*::\s*(?=\w+\s*\()", "DorbevoTempFlag_" + SymbolSearcherStringConstants.BaseString + ".");
		Strings.ReplaceAll(ref text, "std::", "", false, false, true);
		Strings.ReplaceAll(ref text, "::", ".", false, false, true);
		line = text;
	}

	// "p->m" becomes "p.m", "(*p).m" becomes "p.m".
	internal static void ConvertArrowOperators(ref string line)
	{
		Strings.ReplaceAll(ref line, "->", ".", false, false, true);
		line = Regex.Replace(line, @"\(\s*\*\s*(\w+)\s*\)\s*\.", "$1.");
	}

	// A temporary of a class of the file, "V(1, 2)", is created with new in C#.
	internal static void ConvertConstructorCalls(ref string line, string className)
	{
		foreach (string type in ClassRegistry.TypeNames) {
			int index = -1;
			while ((index = Strings.IndexOfWord(line, type, index + 1, false, true)) > -1) {
				string before = line.Substring(0, index).TrimEnd();
				if (!line.Substring(index + type.Length).TrimStart().StartsWith("(") || before.Length == 0 || before.EndsWith("new") || before.EndsWith(".") || before.EndsWith("~") || before.EndsWith(":") || Strings.IsIdentifierChar(before[before.Length - 1]) && !before.EndsWith("return"))
					continue;
				line = line.Insert(index, "new ");
				index += 4;
			}
		}
	}

	// String literals: L"..." and u8"..." prefixes go.
	internal static void ConvertStringLiterals(ref string line)
	{
		line = Regex.Replace(line, "\\b(L|u8|u|U)\"", "\"");
		line = Regex.Replace(line, "\\bL'", "'");
	}

	/// <summary>
	/// Before formatting: the .NET collections that converted types name get their using.
	/// </summary>
	internal static void PrepareFormatting(List<string> lines)
	{
		Formatter.Reset();
		Regex collections = new Regex(@"\b(List|Dictionary|SortedDictionary|HashSet|SortedSet|LinkedList|Stack|Queue|KeyValuePair)\s*<");
		bool used = false;
		// It goes after the leading #define lines (C# wants them first) and usings.
		int lastUsing = -1;
		for (int i = 0; i < lines.Count; i++) {
			string text = lines[i].Trim();
			if (text == "using System.Collections.Generic;")
				return;
			if ((Regex.IsMatch(text, @"^using\s+[\w\.]+;$") || Regex.IsMatch(text, @"^#\s*(define|undef)\b") || text.Length == 0) && lastUsing == i - 1)
				lastUsing = i;
			else if (!used && !text.StartsWith("//") && collections.IsMatch(Strings.CodeOnly(text)))
				used = true;
		}
		if (used)
			lines.Insert(lastUsing + 1, "using System.Collections.Generic;");
	}

	// The list holds the classes declared in more than one place (a part FinalPass writes for
	// methods defined outside the class, a class met again under its name): C# takes such a
	// class only as partial, so each header of one gets the word.
	internal static void QualifyConflictingTypeNames(ref string line, List<string> conflictingTypeNames)
	{
		Match header = Regex.Match(line, @"^(\s*(?:(?:public|protected|private|internal|static|abstract|sealed|new)\s+)*)(class|struct|interface)\s+(\w+)\b");
		if (header.Success && conflictingTypeNames.Contains(header.Groups[3].Value))
			line = header.Groups[1].Value + "partial " + line.Substring(header.Groups[2].Index);
	}

	// A method header led by STDMETHODIMP, the one macro of the STDMETHOD family the first
	// pass leaves (it writes the others out), takes the type the macro stands for.
	internal static void ConvertMacroHeader(ref string line, ref LineCodeType statementType, List<string> lines, int index)
	{
		line = Regex.Replace(line, @"^(\s*)STDMETHODIMP\b(?!_)", "$1HRESULT");
	}

	/// <summary>
	/// A method with default parameter values gets an overload for each number of left-out
	/// trailing arguments, calling it with the defaults.
	/// </summary>
	internal static void WriteDefaultParameterOverloads(string methodName, string line, List<string> defaults, StringBuilder output, bool isConstructor, bool returnsValue, Stack<ClassInfo> classStack, string currentNamespace, string extra)
	{
		string indent = Strings.GetIndent(line);
		string text = line.Trim().TrimEnd(';', '{', ' ');
		int open = text.IndexOf('(');
		int close = open < 0 ? -1 : Strings.GetClosingIndex(text, open, ArgumentGrouping.Round);
		if (close < 0)
			return;
		string head = text.Substring(0, open);
		string[] parameters = Strings.SplitArguments(text.Substring(open + 1, close - open - 1), ',');
		int firstDefault = parameters.Length - defaults.Count;
		for (int count = firstDefault; count < parameters.Length; count++) {
			List<string> kept = new List<string>();
			List<string> arguments = new List<string>();
			for (int i = 0; i < parameters.Length; i++) {
				string name = Strings.GetLastWord(parameters[i].Trim());
				if (i < count) {
					kept.Add(parameters[i].Trim());
					arguments.Add((parameters[i].Trim().StartsWith("ref ") ? "ref " : "") + name);
				} else
					arguments.Add(defaults[i - firstDefault]);
			}
			string call = methodName + "(" + string.Join(", ", arguments.ToArray()) + ")";
			output.Append(Strings.NewLine + indent + head + "(" + string.Join(", ", kept.ToArray()) + ")");
			if (isConstructor)
				output.Append(" : this(" + string.Join(", ", arguments.ToArray()) + ")" + Strings.NewLine + indent + "{" + Strings.NewLine + indent + "}");
			else
				output.Append(Strings.NewLine + indent + "{" + Strings.NewLine + indent + StringServices.Indent + (returnsValue ? "return " : "") + call + ";" + Strings.NewLine + indent + "}");
		}
		output.Append(Strings.NewLine);
	}

	// "class X {" keeps its brace on the next line.
	internal static void SeparateOpeningBrace(ref string line)
	{
		string code = Strings.CodeOnly(line).TrimEnd();
		if (code.EndsWith("{") && code.Trim() != "{")
			line = line.Substring(0, code.Length - 1).TrimEnd() + Strings.NewLine + Strings.GetIndent(line) + "{";
	}
}
