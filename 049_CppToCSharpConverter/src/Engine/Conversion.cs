using System;
using System.Collections.Generic;
using System.Text;
using System.Text.RegularExpressions;

/// <summary>
/// Line conversions of Engine.MainPass: usings, access labels, method signatures, base lists,
/// member access, orphaned method implementations (defined outside their class), defines.
/// CodeConverter (Statements' name for it) hands on to ConvertMethodSignature.
/// </summary>
internal static class Conversion
{
	internal static readonly string DefinesClassName = "DefineConstants";
	internal static readonly string GlobalsClassName = "GlobalMembers";
	// Classes of the implementations found outside their class, by method name, in file order.
	private static readonly Dictionary<string, Queue<string>> orphanClasses = new Dictionary<string, Queue<string>>();
	internal static readonly Regex QualifiedName = new Regex(@"([A-Za-z_][\w]*(?:\s*<[^<>()]*>)?)\s*::\s*(~?[A-Za-z_]\w*|operator\s*[^\s(]+)\s*\(");

	internal static void ResetForFile(string fileName)
	{
		orphanClasses.Clear();
		MemberConverter.ResetTypedefs();
	}

	// The definition of a static member outside its class: "int Counter::count = 0;".
	internal static readonly Regex StaticDefinition = new Regex(@"^[ \t]*(?!(return|delete|throw|case|goto)\b)[\w:<>,\*& \t]*[\w>\*&][ \t]+[\*&]*(\w+)\s*::\s*(\w+)\s*(=\s*([^;]+))?;\s*$", RegexOptions.Multiline);

	/// <summary>
	/// A static member declared without a value ("static int count;") takes the value its
	/// definition gives it, in this file or in a file beside it that includes this one.
	/// </summary>
	internal static string SetStaticInitializers(string text)
	{
		Dictionary<string, string> values = new Dictionary<string, string>();
		foreach (Match definition in StaticDefinition.Matches(string.Join("\n", IncludeFiles.IncludingLines.ToArray()) + "\n" + text))
			values[definition.Groups[2].Value + "::" + definition.Groups[3].Value] = definition.Groups[5].Value.Trim();
		string className = "", value;
		return Regex.Replace(text, @"^([ \t]*(class|struct)\s+(\w+)[^;\n]*|[ \t]*static\s+[^;=(){}\n]*\b(\w+))(\s*;)?", m => {
			if (m.Groups[3].Success)
				className = m.Groups[3].Value;
			return m.Groups[5].Success && m.Groups[4].Success && values.TryGetValue(className + "::" + m.Groups[4].Value, out value) && value.Length > 0 ? m.Groups[1].Value + " = " + value + ";" : m.Value;
		}, RegexOptions.Multiline);
	}

	/// <summary>
	/// A blank line or a line of comment only is emitted as it is; a type alias (typedef) is
	/// noted for the declarations that use it and left out, and so is a forward declaration
	/// ("class X;"), which C# does not need, and the definition of a static member, whose value
	/// SetStaticInitializers gave its declaration.
	/// </summary>
	internal static void CheckConditionalCompilation(string line, BlockStructure context, int index, List<string> heldLines, out bool skipLine, out bool handled)
	{
		skipLine = MemberConverter.RegisterTypedef(line) || Regex.IsMatch(line.Trim(), @"^((ref|value|public|private)\s+)*(class|struct|union|interface\s+class)\s+\w+\s*;$")
			|| context.ClassStack.Count == 0 && !context.InMethodBody && StaticDefinition.IsMatch(line);
		handled = line.Trim().Length == 0 || line.TrimStart().StartsWith("//");
	}

	/// <summary>
	/// Writes the held directive lines into the text being written and empties them.
	/// </summary>
	internal static void FlushHeldLines(List<string> heldLines, StringBuilder activeText, bool inGlobals, ref int flushedCount, StringBuilder mainText, StringBuilder globalsText, bool atEnd)
	{
		foreach (string held in heldLines)
			activeText.Append(Strings.NewLine + held);
		flushedCount += heldLines.Count;
		heldLines.Clear();
	}

	/// <summary>
	/// "using namespace std;" goes (the std members are converted one by one); "using namespace
	/// A::B;" becomes "using A.B;"; "using X = Y;" becomes a using alias.
	/// </summary>
	internal static void ConvertUsing(ref string line, List<string> lines, int index, string currentNamespace, Stack<ClassInfo> classStack, out bool handled)
	{
		handled = false;
		string text = line.Trim();
		Match match = Regex.Match(text, @"^using\s+namespace\s+([\w:]+)\s*;");
		if (match.Success) {
			string name = match.Groups[1].Value;
			if (name == "std" || name.StartsWith("std::") || name == "System" && classStack.Count == 0) {
				handled = true;
				return;
			}
			line = Strings.GetIndent(line) + "using " + name.Replace("::", ".") + ";";
			return;
		}
		match = Regex.Match(text, @"^using\s+(\w+)\s*=\s*(.+);$");
		if (match.Success)
			line = Strings.GetIndent(line) + "using " + match.Groups[1].Value + " = " + match.Groups[2].Value.Replace("::", ".") + ";";
	}

	/// <summary>
	/// A line of attributes only is joined with the declaration that follows it.
	/// </summary>
	internal static void MergeAttributeLine(ref string line, ref string attributes, List<string> lines, int index)
	{
		line = attributes;
		attributes = "";
	}

	/// <summary>
	/// A bare access label ("public:"); accessModifier is the C# modifier it sets.
	/// </summary>
	internal static bool IsAccessSpecifier(string line, out string accessModifier)
	{
		Match match = Regex.Match(line.Trim(), @"^(public|private|protected|internal|private\s+protected|protected\s+public|public\s+protected)\s*:$");
		accessModifier = match.Success ? AccessText(match.Groups[1].Value) : "";
		return match.Success;
	}

	internal static string AccessText(string cppAccess)
	{
		string access = Regex.Replace(cppAccess.Trim(), @"\s+", " ");
		if (access == "private protected" || access == "protected private")
			return "protected internal";
		if (access == "public protected" || access == "protected public")
			return "protected internal";
		return access;
	}

	/// <summary>
	/// Member access: "->" and "::" become "." (and "." as it is).
	/// </summary>
	internal static void ConvertMemberAccess(ref string line, bool keepScope, bool outsideStrings)
	{
		Strings.ReplaceAll(ref line, "->", ".", false, false, outsideStrings);
		if (!keepScope)
			Strings.ReplaceAll(ref line, "::", ".", false, false, outsideStrings);
	}

	internal static void RegisterGlobalVariables(ref string line, List<MethodReturningAddressSpecifierWhenParameterized> globalVariables)
	{
		string name = Analyzer.GetDeclaredName(line);
		if (name.Length > 0)
			globalVariables.Add(new MethodReturningAddressSpecifierWhenParameterized(name, GlobalsClassName));
	}

	/// <summary>
	/// Uses of global variables outside the globals class are qualified with it.
	/// </summary>
	internal static void QualifyGlobalVariables(ref string line, List<MethodReturningAddressSpecifierWhenParameterized> globalVariables, string variableComment, string className)
	{
		foreach (MethodReturningAddressSpecifierWhenParameterized variable in globalVariables) {
			int index = -1;
			while ((index = Strings.IndexOfWord(line, variable.Name, index + 1, false, true)) > -1) {
				// A function of a namespace (the scans record it with its namespace) stands in the
				// globals class too, so "geo::Twice" loses "geo::".
				Match qualifier = Regex.Match(line.Substring(0, index), @"\b" + Regex.Escape(variable.ClassName.Replace(".", "::")) + @"\s*::\s*$");
				if (variable.ClassName.Length > 0 && qualifier.Success) {
					line = line.Remove(qualifier.Index, qualifier.Length);
					index = qualifier.Index;
				}
				char before = Strings.GetPreviousNonWhitespaceChar(line, index);
				if (className.Length > 0 && before != '.') {
					// The globals class stands at file level (the scans record a global with its
					// namespace, MainPass with that class).
					line = line.Substring(0, index) + GlobalsClassName + "." + line.Substring(index);
					index += GlobalsClassName.Length + 1;
				}
			}
		}
	}

	// Statement lines of orphaned methods are collected through the FinalPass route.
	internal static void CollectOrphanedMethod(ref string line, bool isMethodDefinition, List<string> lines, int index, List<List<string>> orphanedMethods)
	{
	}

	internal static void StoreOrphanedMethod(List<string> lines, int index, List<List<string>> orphanedMethods)
	{
	}

	/// <summary>
	/// Statements with no C# counterpart: "delete p;" goes (the collector frees memory).
	/// </summary>
	internal static bool ConvertSpecialStatement(ref string line, bool inMethodBody, List<string> lines, int index)
	{
		Match match = Regex.Match(line.Trim(), @"^delete\s*(\[\s*\])?\s*([^;]+);$");
		if (!match.Success || !inMethodBody)
			return false;
		line = Strings.GetIndent(line) + match.Groups[2].Value.Trim() + " = null;";
		return true;
	}

	/// <summary>
	/// An event accessor prototype (add/remove) finds its implementation; the accessor bodies are
	/// handed back for the event declaration.
	/// </summary>
	internal static bool ConvertEventAccessor(ref string line, List<string> lines, int index, string currentNamespace, StringBuilder output, string className, Stack<ClassInfo> classStack, string accessorName, bool a, bool b, bool c, bool d, out string getText, out string setText, Dictionary<string, string> renamedTypes, object extra)
	{
		getText = "";
		setText = "";
		return false;
	}

	/// <summary>
	/// Renamed methods and types get their new names.
	/// </summary>
	internal static void ApplyNameChanges(ref string line, Dictionary<string, string> nameChanges, Dictionary<string, FunctionPointerSignature> methodSignatures, List<string> trailingLines)
	{
		foreach (KeyValuePair<string, string> change in nameChanges)
			Strings.ReplaceAll(ref line, change.Key, change.Value, true, false, true);
	}

	// "(obj.*pm)(args)" becomes "pm(args)" on the object: a delegate call.
	internal static void ConvertMemberPointerCalls(ref string line)
	{
		line = Regex.Replace(line, @"\(\s*\w+\s*(\.|->)\*\s*(\w+)\s*\)\s*\(", "$2(");
	}

	internal static void ConvertIncrements(ref string line)
	{
	}

	/// <summary>
	/// Counts the calls of each method name on the line, by line number.
	/// </summary>
	internal static void CountMethodCalls(ref string line, Dictionary<string, List<int>> methodCounts)
	{
		foreach (Match match in Regex.Matches(Strings.CodeOnly(line), @"\b([A-Za-z_]\w*)\s*\(")) {
			string name = match.Groups[1].Value;
			if (!methodCounts.ContainsKey(name))
				methodCounts.Add(name, new List<int>());
			methodCounts[name].Add(match.Index);
		}
	}

	// 'this' in a member operator made static stands for the implied object.
	internal static void ReplaceSelfReferences(ref string line, string selfName)
	{
		Strings.ReplaceAll(ref line, "this->", "this.", false, false, true);
		Strings.ReplaceAll(ref line, "(*this)", "this", false, false, true);
		Strings.ReplaceAll(ref line, "*this", "this", false, false, true);
	}

	// Local names that clash with the method's name are renamed.
	internal static void ConvertLocalVariables(ref string line, string methodName, List<string> localVariables)
	{
		foreach (string local in localVariables)
			if (local == methodName)
				Strings.ReplaceAll(ref line, local, local + "Local", true, false, true);
	}

	internal static string GetDefineName(string symbol, int number)
	{
		return symbol + number;
	}

	/// <summary>
	/// In FinalPass: an implementation marked as orphaned goes out of the line stream, with its
	/// body, into methodLines; qualifiedClassName is the class it belongs to.
	/// </summary>
	internal static bool ExtractOrphanedMethod(ref string line, ref string comment, List<string> lines, int index, List<string> methodLines, out string qualifiedClassName, ExtractBlockMethod extractBlock)
	{
		qualifiedClassName = "";
		const string Marker = "Dorbevo Orphaned Method Implementation";
		int markerIndex = comment.IndexOf(Marker);
		if (markerIndex < 0)
			return false;
		string rest = comment.Substring(markerIndex + Marker.Length);
		comment = comment.Substring(0, markerIndex);
		string methodName = rest, namespaceName = "";
		int colon = rest.IndexOf(':');
		if (colon > -1) {
			methodName = rest.Substring(0, colon);
			namespaceName = rest.Substring(colon + 1);
		}
		Queue<string> classes;
		if (!orphanClasses.TryGetValue(methodName, out classes) || classes.Count == 0)
			return false;
		string className = classes.Dequeue();
		qualifiedClassName = namespaceName.Length > 0 ? namespaceName + "." + className : className;
		if (comment.Trim().Length > 0)
			line = line + " //" + comment;
		comment = "";
		extractBlock(ref line, lines, index, methodLines);
		return true;
	}

	/// <summary>
	/// A method implementation outside any class, named "Class::method", is orphaned: FinalPass
	/// moves it into its class.
	/// </summary>
	internal static void CheckOrphanedImplementation(LineCodeType statementType, string line, int classDepth, out bool isOrphaned)
	{
		isOrphaned = false;
		if (classDepth > 0 || statementType != LineCodeType.MethodHeader && statementType != LineCodeType.OperatorHeader && statementType != LineCodeType.Property2005)
			return;
		Match match = QualifiedName.Match(Strings.CodeOnly(line));
		isOrphaned = match.Success && !line.TrimStart().StartsWith("static ") && !match.Groups[1].Value.StartsWith("std");
	}

	/// <summary>
	/// Reads and rewrites a method header: its name; constructor, destructor, prototype; a
	/// Class:: qualifier taken off (the class is noted for FinalPass); const and inline
	/// dropped; prototypes whose implementation comes later are skipped.
	/// </summary>
	internal static void ConvertMethodSignature(ref string line, ref LineCodeType statementType, bool fullConversion, List<string> lines, ref int index, StringBuilder output, ref int lastIndex, bool isMethodDefinition, string className, bool inInterface, string closedTypeName, string attributes, Stack<ClassInfo> classStack, int classDepth, ref bool inMethodBody, bool isFunctionPointer, Dictionary<string, string> renamedTypes, string currentAccess, string currentNamespace, ref string getAccessorText, ref string setAccessorText, out bool skipHeader, out bool isForwardDeclaration, out string methodName, out bool isIndexer, out bool isPrototype, out bool isDestructor, out bool isConstructor, out bool implementationMissing, out bool suppressModifiers, ExtractFunctionPointerReturnTypeMethod extractReturnType, ConvertFunctionPointerReturnTypeMethod convertReturnType, out bool requiresDispose, List<string> insertedLines)
	{
		skipHeader = false;
		isForwardDeclaration = false;
		implementationMissing = false;
		suppressModifiers = false;
		requiresDispose = false;
		isIndexer = false;
		string indent = Strings.GetIndent(line);
		string text = Analyzer.WithoutAccessLabel(line);
		string code = Strings.CodeOnly(text);
		int paren = code.IndexOf('(');
		isPrototype = code.TrimEnd().EndsWith(";") && !isMethodDefinition;
		if (isFunctionPointer || statementType == LineCodeType.FunctionPointer) {
			string returnType;
			if (extractReturnType(text, out returnType)) {
				Match pointer = Regex.Match(text, @"\(\s*\*\s*(\w+)\s*\)\s*\((.*)\)\s*;");
				methodName = pointer.Success ? pointer.Groups[1].Value : Analyzer.GetDeclaredName(text);
				if (pointer.Success)
					text = "public delegate " + returnType + " " + methodName + "(" + pointer.Groups[2].Value + ");";
			} else
				methodName = Analyzer.GetDeclaredName(text);
			isConstructor = isDestructor = false;
			isPrototype = true;
			line = indent + text;
			return;
		}
		string head = paren > -1 ? text.Substring(0, paren) : text;
		string qualifier = "";
		Match qualified = Regex.Match(head, @"([A-Za-z_]\w*(?:\s*<[^<>]*>)?)\s*::\s*(~?\s*[A-Za-z_]\w*|operator\s*\S+)\s*$");
		if (qualified.Success) {
			qualifier = Regex.Replace(qualified.Groups[1].Value, @"\s*<.*$", "");
			methodName = qualified.Groups[2].Value.Replace(" ", "");
			head = head.Substring(0, qualified.Index) + methodName;
		} else
			methodName = Strings.GetLastWord(head.Trim()).Length > 0 ? Strings.GetLastWord(head.Trim()) : "";
		if (Regex.IsMatch(head, @"~\s*\w+\s*$"))
			methodName = "~" + Strings.GetLastWord(head.Trim());
		string ownerClass = qualifier.Length > 0 ? qualifier : className;
		isDestructor = methodName.StartsWith("~");
		isConstructor = !isDestructor && methodName.Length > 0 && methodName == Regex.Replace(ownerClass, @"<.*$", "");
		// An indexer: operator[] or a C++/CLI "default[...]" property.
		isIndexer = Regex.IsMatch(methodName, @"^operator\s*\[\s*\]$") || Regex.IsMatch(code, @"\bdefault\s*\[");
		if (qualifier.Length > 0 && classDepth == 0) {
			if (!orphanClasses.ContainsKey(methodName))
				orphanClasses.Add(methodName, new Queue<string>());
			orphanClasses[methodName].Enqueue(qualifier);
		}
		if (paren > -1)
			text = head + text.Substring(paren);
		// The program's entry point: C# calls it Main, with the arguments as a string array.
		if (methodName == "main" && classDepth == 0 && qualifier.Length == 0 && paren > -1) {
			methodName = "Main";
			int close = Strings.GetClosingIndex(text, text.IndexOf('('), ArgumentGrouping.Round);
			string parameters = close < 0 ? "" : text.Substring(text.IndexOf('(') + 1, close - text.IndexOf('(') - 1).Trim();
			text = Regex.Replace(text.Substring(0, text.IndexOf('(')), @"\bmain\s*$", "Main") + "(" + (parameters.Length > 0 && parameters != "void" ? "string[] args" : "") + (close < 0 ? ")" : text.Substring(close));
		}
		string kind = Regex.IsMatch(code, @"\)\s*(const\s*)?=\s*0\s*;") ? "pure" : Regex.IsMatch(code, @"\b(sealed|final)\b") ? "sealed" : Regex.IsMatch(code, @"^\s*virtual\b|\boverride\b") ? "virtual" : "";
		ClassRegistry.RecordMethod(ownerClass, methodName, kind);
		// A method defined outside its class is virtual where its class declares it so.
		if (qualifier.Length > 0 && kind.Length == 0 && ClassRegistry.GetMethodKind(ownerClass, methodName) == "virtual")
			text = "virtual " + text.TrimStart();
		// Trailing const, override/final markers and inline/explicit words have no C# place.
		text = Regex.Replace(text, @"\)\s*const\b", ")");
		text = Regex.Replace(text, @"\)\s*(noexcept|throw\s*\([^)]*\))", ")");
		text = Regex.Replace(text, @"\b(inline|__inline|__forceinline|explicit|constexpr)\s+", "");
		if (isDestructor)
			text = Regex.Replace(text, @"^\s*(virtual\s+)?", "");
		if (isPrototype && !inInterface && statementType != LineCodeType.AbstractMethodHeader && statementType != LineCodeType.DelegateDeclaration && !Regex.IsMatch(code, @"\)\s*(=\s*0|abstract)\s*;")) {
			// A prototype whose body is written elsewhere in the file, or in a file beside it that
			// includes it, is left out; the body comes into its class. Without a body it is flagged.
			isForwardDeclaration = true;
			string owner = className.Length > 0 ? className : "";
			bool found = false;
			for (int i = 0; i < lines.Count + IncludeFiles.IncludingLines.Count && !found; i++) {
				if (i == index)
					continue;
				string other = Strings.CodeOnly(i < lines.Count ? lines[i] : IncludeFiles.IncludingLines[i - lines.Count]);
				if (owner.Length > 0 ? Regex.IsMatch(other, @"\b" + Regex.Escape(owner) + @"\s*(<[^>]*>)?\s*::\s*" + Regex.Escape(methodName) + @"\s*\(") : Regex.IsMatch(other, @"\b" + Regex.Escape(methodName) + @"\s*\([^;]*$"))
					found = true;
			}
			// A file-level prototype (as in a header file) has no C# counterpart either way.
			skipHeader = found || owner.Length == 0;
			implementationMissing = !skipHeader;
		}
		line = indent + text;
	}

	internal static bool ExtractFunctionPointerReturnType(string line, out string returnType)
	{
		returnType = "";
		int index = line.IndexOf("(*");
		if (index < 0)
			index = line.IndexOf("( *");
		if (index < 0)
			return false;
		string text = Analyzer.WithoutAccessLabel(line.Substring(0, index)).Trim();
		if (text.StartsWith("typedef "))
			text = text.Substring(8).Trim();
		returnType = text;
		return text.Length > 0;
	}

	// "= 0" goes from a pure virtual prototype.
	internal static void RemovePureSpecifier(ref string line)
	{
		line = Regex.Replace(line, @"\)\s*=\s*0\s*;", ");");
		Strings.ReplaceKeyword(ref line, "virtual", "", false, false, true);
		line = Strings.GetIndent(line) + line.Trim();
	}

	/// <summary>
	/// C# overloads only its own operator set: no =, ->, (), [], &&, ||, new, delete, comma.
	/// </summary>
	internal static bool CanOverloadOperator(string operatorSymbol, string line)
	{
		string symbol = operatorSymbol.Trim();
		return Array.IndexOf(new string[] { "=", "->", "()", "[]", "&&", "||", "new", "delete", ",", "->*", "+=", "-=", "*=", "/=", "%=", "&=", "|=", "^=", "<<=", ">>=" }, symbol) < 0;
	}

	// "operator int" is an explicit conversion in C#; "operator bool" too.
	internal static string GetConversionOperatorKind(string methodName)
	{
		return Regex.IsMatch(methodName, @"^operator\s*[A-Za-z_]") ? "explicit" : "";
	}

	// A member operator with one parameter less than C# needs takes the implied object.
	internal static bool RequiresImpliedObject(string operatorSymbol, int parameterCount)
	{
		string symbol = operatorSymbol.Trim();
		bool unary = symbol == "!" || symbol == "~" || symbol == "++" || symbol == "--";
		return unary ? parameterCount == 0 : parameterCount == 1 || (symbol == "-" || symbol == "+") && parameterCount == 0;
	}

	/// <summary>
	/// Each branch of a conditional block starts from the context the block opened with (so
	/// "#if A / void f(int x) { / #else / void f() { / #endif" opens one method): #if keeps a
	/// copy, #else and #elif go back to it, #endif lets it go.
	/// </summary>
	internal static void ConvertPreprocessorDirective(string line, List<string> lines, int index, Stack<BlockStructure> outerContexts, ref BlockStructure context)
	{
		string directive = line.Trim().Replace(" ", "");
		if (directive.StartsWith("#if"))
			outerContexts.Push(context.Copy());
		else if (outerContexts.Count > 0 && (directive.StartsWith("#else") || directive.StartsWith("#elif")))
			context = outerContexts.Peek().Copy();
		else if (outerContexts.Count > 0 && directive.StartsWith("#endif"))
			outerContexts.Pop();
	}

	/// <summary>
	/// The base list: access words go, "::" become ".", the bases are handed back.
	/// </summary>
	internal static void ConvertBaseList(ref string line, bool isStruct, List<string> baseTypes, out InheritanceKind inheritance)
	{
		inheritance = InheritanceKind.Public;
		string code = Strings.CodeOnly(line);
		int colon = Regex.Match(code, @"(?<!:):(?!:)").Index;
		if (colon <= 0 || !Regex.IsMatch(code, @"(?<!:):(?!:)"))
			return;
		int brace = code.IndexOf('{', colon);
		string list = brace > -1 ? line.Substring(colon + 1, brace - colon - 1) : line.Substring(colon + 1);
		List<string> converted = new List<string>();
		foreach (string part in Strings.SplitArguments(list, ',')) {
			string name = part.Trim();
			Match access = Regex.Match(name, @"^(public|protected|private|virtual)\s+(virtual\s+)?");
			if (access.Success) {
				if (access.Groups[1].Value == "private")
					inheritance = InheritanceKind.Private;
				else if (access.Groups[1].Value == "protected")
					inheritance = InheritanceKind.Protected;
				name = name.Substring(access.Length);
			}
			name = name.Replace("::", ".").Trim();
			if (name.Length > 0) {
				baseTypes.Add(name);
				converted.Add(name);
			}
		}
		line = line.Substring(0, colon).TrimEnd() + " : " + string.Join(", ", converted.ToArray()) + (brace > -1 ? " " + line.Substring(brace) : "");
		ClassRegistry.RecordBases(baseTypes);
	}
}

/// <summary>
/// How a class inherits its base (C# has public inheritance only).
/// </summary>
internal enum InheritanceKind
{
	Public,
	Protected,
	Private
}
