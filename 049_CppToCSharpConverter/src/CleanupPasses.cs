/*
 * Runs two line-by-line cleanup passes that prepare C++ source text for conversion to C#, VB or
 * Java. _g98 splits the code into lines and walks them with a cursor that can re-read, skip or
 * insert lines. Along the way it joins continued lines, splits text after braces onto new lines,
 * inlines headers, drops include guards, and turns #define constants and typedefs into
 * declarations or table entries. RunSecondPass then sends each remaining code line through a fixed
 * chain of small text converters. The passes share static state: Reset creates the typedef, define
 * and method tables that _g98 relies on, arrayKind found in the first pass picks the array
 * conversion in the second, and properties gathered by ConvertDeclspec feed
 * RenamePropertyAccessors. Lines set to "ignore" are skipped by both passes, and marker strings
 * carry information from one step to a later one.
 */
using System;
using System.Collections.Generic;
using System.Text;

internal static class CleanupPasses
{
	/// <summary>
	/// Whole-line comments are recognised by this prefix after leading spaces. A comment continued
	/// with a trailing backslash passes the prefix on to the next line.
	/// </summary>
	private const string CommentMarker = "//";
	/// <summary>
	/// RunSecondPass writes this text, followed by '.', in place of a global '::' when the output
	/// language is C#.
	/// </summary>
	internal const string TempGlobalMarker = "DorbevoTempGlobal";
	/// <summary>
	/// ClassifyBraceLine inserts this tag just before a '{' that IsBlockOpener reports as an
	/// initializer list. WrapBraceInitializers later drops the tag and wraps the braced list in
	/// parentheses.
	/// </summary>
	private const string BraceInitializerTag = "DorbevoBraceInitializer";
	/// <summary>
	/// RunSecondPass removes every occurrence of this marker from each line it converts, near the
	/// end of its chain.
	/// </summary>
	internal const string TempImmunityMarker = "DorbevoTempImmunity";
	/// <summary>
	/// FracturedInitializerStart, FracturedInitializerBody and FracturedInitializerClose all start with this character, so RemoveFracturedInitializerMarkers can skip any line without '$'.
	/// </summary>
	internal const char FracturedMarkerStart = '$';
	/// <summary>
	/// RemoveFracturedInitializerMarkers strips these three markers or turns the close marker into
	/// "};". In _g98, a line that holds the body marker is kept away from ClassifyBraceLine, so it
	/// is neither split nor joined there.
	/// </summary>
	internal const string FracturedInitializerStart = "$DorbevoFracturedBraceInitializerStart };";
	internal const string FracturedInitializerBody = "$DorbevoFracturedBraceInitializerBody = ";
	internal const string FracturedInitializerClose = "$DorbevoFracturedBraceInitializerClose";
	/// <summary>
	/// ConvertRawStringLiterals writes these placeholders and ConvertVerbatimStrings reverses them.
	/// The open and close tags bound the raw text, and the other three stand for a quote, a
	/// backslash and a line break inside it.
	/// </summary>
	private const string VerbatimOpenTag = "DorbevoTempVerbatimOpenTag";
	private const string VerbatimCloseTag = "DorbevoTempVerbatimCloseTag";
	private const string VerbatimDoubleQuote = "DorbevoTempVerbatimDoubleQuote";
	private const string VerbatimBackslash = "DorbevoTempVerbatimBackslash";
	private const string VerbatimLineJoin = "DorbevoTempVerbatimStringLiteralLineJoin";

	/// <summary>
	/// Maps the key passed to AddMethodInfo to its distinct (firstValue, secondValue) pairs. Reset
	/// creates it empty.
	/// </summary>
	private static Dictionary<string, List<_g71>> methodInfos;
	/// <summary>
	/// Typedef table filled by AddTypedef in _g98 and applied to lines in both passes. Only Reset
	/// creates it, so its entries survive from one _g98 call to the next.
	/// </summary>
	private static CppToCSharpConverter.TypedefConverter declarationHandler;
	/// <summary>
	/// Names that AddTypedef reported as matching, plus any typedef name met inside an #if block.
	/// The list is handed to every ReplaceTypedefs call and read by IsVariableName.
	/// </summary>
	private static List<string> variableNames;
	/// <summary>
	/// Macro and bare-define table. _g98 builds a new one on each call, and its scopes follow the
	/// #if nesting.
	/// </summary>
	private static CppToCSharpConverter.MacroConverter macroHandler;
	/// <summary>
	/// Constants built from #define lines that carry a value, keyed by name. Only Reset creates it,
	/// and QualifyDefines rewrites lines against it.
	/// </summary>
	private static DefineTable defineHandler;
	private static List<string> macroNames;
	/// <summary>
	/// Property triples found by ConvertDeclspec in RunSecondPass and read by
	/// RenamePropertyAccessors. _g98 starts a new list on each call.
	/// </summary>
	private static List<PropertyAccessors> properties;

	//Indicates whether or not the header file contained any attribute lines that have the form:
	//__declspec(property(get = <getter method name>, put = <setter method name>)) <property type> <property name>;
	private static bool propertyAttributesFound = false;

	/// <summary>
	/// Set to Undetermined at the start of each _g98 call. DetermineArrayKind sets it from the
	/// first line that reveals the array syntax, and RunSecondPass reads it to choose between
	/// converting C++/CLI arrays and only noting std::array.
	/// </summary>
	private static ArrayKind arrayKind = ArrayKind.Undetermined;

	/// <summary>
	/// RunSecondPass inserts a space between the text of _g1560._g1604 and any of these characters
	/// that directly follows it.
	/// </summary>
	private static readonly char[] OperatorSymbols = new char[]{'&', '|', '!', '~', '(', '[', ',', '%', '^', '+', '-', '*', '/', '=', '<', '>'};

	/// <summary>
	/// DetermineArrayKind takes any of these, found as a word on a line, as proof of C++/CLI code.
	/// </summary>
	private static readonly List<string> CppCliIndicators = new List<string>(){"gcnew", "cli::array", "System::", "ref class", "ref struct", "value class", "value struct", "interface class"};

	/// <summary>
	/// ConvertCommonConstructs replaces each prefix&lt;T&gt; with "T*". It tries the prefixes in
	/// this order, so the qualified spellings are replaced whole before the bare name is looked
	/// for.
	/// </summary>
	private static string[] SharedPointerPrefixes = new string[]{"boost::shared_ptr", "std::shared_ptr", "shared_ptr"};

	/// <summary>
	/// ConvertCommonConstructs replaces each prefix&lt;T&gt; with "new T", in the same order as
	/// SharedPointerPrefixes. For example, "std::make_shared&lt;Foo&gt;(1)" becomes "new Foo(1)".
	/// </summary>
	private static string[] MakeSharedPrefixes = new string[]{"boost::make_shared", "std::make_shared", "make_shared"};

	/// <summary>
	/// The characters where the scan in ClassifyBraceLine stops.
	/// </summary>
	private static char[] ScanCharacters = new char[]{'"', '\'', ';', '}', '{', '[', '('};

	/// <summary>
	/// A namespace or class scope seen in _g98, with the number of brace-only '{' lines opened
	/// inside it. TrackScopeBraces pops the entry when the count drops back to 0, and the names
	/// form the scope prefix given to AddTypedef.
	/// </summary>
	private sealed class ScopeEntry
	{
		internal string Name;
		internal int BraceDepth;
		/// <summary>
		/// Depth starts at 0: the header line pushes the entry, and the following lone '{' line
		/// raises it to 1.
		/// </summary>
		internal ScopeEntry(string name)
		{
			this.Name = name;
			this.BraceDepth = 0;
		}
		/// <summary>
		/// Stack.CopyTo writes the top of the stack first, so the loop runs backwards and joins
		/// names from outermost to innermost with '.'. Empty names are skipped, so scopes pushed as
		/// "A", "", "B" give "A.B". An empty stack gives "".
		/// </summary>
		internal static string GetQualifiedName(Stack<ScopeEntry> scopes)
		{
			if (scopes.Count > 0)
			{
				ScopeEntry[] entries = new ScopeEntry[scopes.Count];
				scopes.CopyTo(entries, 0);
				string retval = "";
				for (int i = entries.Length - 1; i > -1; i--)
				{
					if (retval.Length == 0)
					{
						retval = entries[i].Name;
					}
					else if (entries[i].Name.Length > 0)
					{
						retval += "." + entries[i].Name;
					}
				}
				return retval;
			}
			return "";
		}
	}

	/// <summary>
	/// Only valid after Reset has created variableNames.
	/// </summary>
	internal static bool IsVariableName(string name)
	{
		return variableNames.Contains(name);
	}

	internal static Dictionary<string, List<DefineVariant>> Defines
	{
		get
		{
			return defineHandler.Defines;
		}
	}

	internal static bool PropertyAttributesFound
	{
		get
		{
			return propertyAttributesFound;
		}
	}

	internal static void SetPropertyAttributesFound()
	{
		propertyAttributesFound = true;
	}

	internal static List<string> MacroNames
	{
		get
		{
			return macroNames;
		}
	}

	internal static Dictionary<string, List<_g71>> MethodInfos
	{
		get
		{
			return methodInfos;
		}
	}

	/// <summary>
	/// Adds the pair under key unless the same pair is already there; an unknown key first gets an
	/// empty list. Calling it twice with ("a", "k", "b") leaves a single entry under "k", while a
	/// later ("a", "k", "c") adds a second one.
	/// </summary>
	internal static void AddMethodInfo(string firstValue, string key, string secondValue)
	{
		bool exists = false;
		if (methodInfos.ContainsKey(key))
		{
			foreach (_g71 info in methodInfos[key])
			{
				if (info._g72 == firstValue && info._g73 == secondValue)
				{
					exists = true;
					break;
				}
			}
		}
		else
		{
			methodInfos.Add(key, new List<_g71>());
		}
		if (!exists)
		{
			methodInfos[key].Add(new _g71(firstValue, secondValue));
		}
	}

	/// <summary>
	/// Only lines that are exactly '{' raise depths; lines accepted by LineScanner.IsClosingBraceLine lower them. The
	/// innermost class and the innermost namespace are both adjusted, and each is popped when it
	/// reaches 0.
	/// </summary>
	private static void TrackScopeBraces(string line, Stack<ScopeEntry> namespaceScopes, Stack<ScopeEntry> classScopes)
	{
		string trimmedLine = line.Trim();
		// Only the top entry of each stack is counted. An outer scope's depth therefore stays put
		// while an inner one is open, and the outer entry takes over again once the inner one is
		// popped.
		if (trimmedLine == "{")
		{
			if (classScopes.Count > 0)
			{
				classScopes.Peek().BraceDepth++;
			}
			if (namespaceScopes.Count > 0)
			{
				namespaceScopes.Peek().BraceDepth++;
			}
		}
		else if (LineScanner.IsClosingBraceLine(trimmedLine))
		{
			if (classScopes.Count > 0)
			{
				classScopes.Peek().BraceDepth--;
				if (classScopes.Peek().BraceDepth == 0)
				{
					classScopes.Pop();
				}
			}
			if (namespaceScopes.Count > 0)
			{
				namespaceScopes.Peek().BraceDepth--;
				if (namespaceScopes.Peek().BraceDepth == 0)
				{
					namespaceScopes.Pop();
				}
			}
		}
	}

	/// <summary>
	/// Must run before _g98, which relies on declarationHandler, defineHandler, variableNames and
	/// methodInfos already existing. arrayKind and properties are not touched here; _g98 resets
	/// them itself.
	/// </summary>
	internal static void Reset()
	{
		declarationHandler = new CppToCSharpConverter.TypedefConverter();
		variableNames = new List<string>();
		macroHandler = new CppToCSharpConverter.MacroConverter();
		macroNames = new List<string>();
		defineHandler = new DefineTable();
		propertyAttributesFound = false;
		methodInfos = new Dictionary<string, List<_g71>>();
	}

	/// <summary>
	/// Appends line to result, with a newline before it unless result is still empty. The line's
	/// trailing comment follows, then any comment lines held back while a multi-line directive was
	/// being gathered; both are cleared so they are written only once. On the line that carried the
	/// process-only end marker, FinishLine also switches processOnly off, after that line has been
	/// handled as process-only.
	/// </summary>
	private static void FinishLine(StringBuilder result, string line, ref string comment, List<string> commentLines, ref bool processOnly, bool endProcessOnly)
	{
		if (processOnly && endProcessOnly)
		{
			processOnly = false;
		}

		_g823._g833(result);

		if (result.Length == 0)
		{
			result.Append(line);
		}
		else
		{
			result.Append(StringHelpers.NewLine + line);
		}

		if (comment.Length > 0)
		{
			result.Append(" //" + comment);
			comment = "";
		}

		if (commentLines.Count > 0)
		{
			for (int i = 0; i < commentLines.Count; i++)
			{
				result.Append(StringHelpers.NewLine + commentLines[i]);
			}

			commentLines.Clear();
		}
	}

	/// <summary>
	/// First pass. It returns the cleaned text, or "" when an included header aborts the pass or
	/// the limit check fails. The cursor currentLine walks a growing list: lines can be inserted
	/// below it, set to "ignore", or rewritten and read again by stepping the cursor back.
	/// codeLineCount is the final line count less blank, process-only and brace-only lines.
	/// hasDeclarations is only ever set to true here, so a true value passed in stays true.
	/// </summary>
	internal static string _g98(string code, out int codeLineCount, bool checkLimit, bool isLicensed, string filePath, string includeFolders, out bool aborted, ref bool hasDeclarations)
	{
		_g1031._g1038 = checkLimit;

		DeclarationHelpers._g980(filePath);

		// Macros start empty on every call, unlike the typedef and define tables, which only Reset
		// creates.
		macroHandler = new CppToCSharpConverter.MacroConverter();
		macroNames = new List<string>();

		string errorFile = "";
		if (CleanupOptions.WriteTraceFiles)
		{
			// Each line read is appended to this trace file. The file is deleted again only when
			// the pass reaches its normal end, so an early return leaves it in place.
			errorFile = System.Windows.Forms.Application.ExecutablePath + " CleanupPassOne.txt";
		}

		arrayKind = ArrayKind.Undetermined;

		aborted = false;
		codeLineCount = 0;
		int ifDepth = 0;
		properties = new List<PropertyAccessors>();

		List<string> lines = new List<string>();
		lines.AddRange(StringHelpers.SplitLines(code));

		LineScanner._g403(lines);

		// Whole-list steps run before the loop. After this call each continued directive is a
		// single line, and the lines it absorbed are marked "ignore".
		JoinContinuedDirectives(lines);

		//This handles lambda functions that have function-calls as arguments:
		ExpressionConverter._g107(lines);

		StringBuilder result = new StringBuilder();

		string line = "";
		string comment = "";
		// pendingComment keeps the comment of a line that was merged into a later one, so that
		// FinishLine writes it with the next code line read.
		string pendingComment = "";
		// currentLine is raised at the top of each iteration. Lowering it by one and continuing
		// therefore makes the loop read the same index again, which is how a rewritten line is
		// processed again.
		int currentLine = -1;

		// These counts are subtracted from lines.Count to give codeLineCount.
		int blankLineCount = 0;
		int braceLineCount = 0;

		// Holds the indent of each open '{' seen by ClassifyBraceLine. A '}' split off the front
		// of a remainder is placed at the indent on top of the stack.
		Stack<string> braceIndents = new Stack<string>();

		// inMultiLine is set while a directive ending in a backslash, or a line that
		// ClassifyBraceLine calls incomplete, is collected in multiLineText; the next non-blank
		// line is appended to it. continuedInString means the break fell inside a string literal,
		// so the join adds no space and tabs on the next line are kept.
		bool inMultiLine = false;
		bool continuedInString = false;
		string multiLineText = "";
		List<string> pendingCommentLines = new List<string>();

		// processOnly is on from the process-only start marker line through the end marker line.
		// Those lines still pass through the macro, define and typedef steps, but they are counted
		// out of codeLineCount and some output is skipped for them.
		bool processOnly = false;
		bool endProcessOnly = false;
		int processOnlyLineCount = 0;
		// Popped at each header-end or process-only-end marker line, and handed to
		// IncludeFiles.InsertIncludedHeader.
		Stack<System.IO.FileInfo> headerFiles = new Stack<System.IO.FileInfo>();

		// inMethodBody changes how ClassifyBraceLine treats commas and closing braces.
		// splitLineCount counts lines inserted by a brace split that have not been read yet.
		bool inMethodBody = false;
		int splitLineCount = 0;

		// Open namespace and class scopes, used to prefix typedef names with their qualified
		// scope.
		Stack<ScopeEntry> namespaceScopes = new Stack<ScopeEntry>();
		Stack<ScopeEntry> classScopes = new Stack<ScopeEntry>();

		// lines.Count is read on every test because lines are inserted while the loop runs.
		while (currentLine < lines.Count - 1)
		{
			_g823._g832();
			// An exception on one line is caught below. The text last stored in _g823._g843 is
			// then written after a to-do note, unless the line is process-only, and the loop goes
			// on with the next line.
			try
			{
				currentLine++;

				// Lines produced from this one are inserted after insertIndex, which moves down
				// with each insertion. Several inserts therefore keep their order directly below
				// the current line.
				int insertIndex = currentLine;

				// Lines absorbed or dropped by earlier steps are marked "ignore" and produce no
				// output.
				if (lines[currentLine] == "ignore")
				{
					continue;
				}

				//Make sure no carriage-returns linger:
				line = lines[currentLine].TrimEnd('\r');
				// Drops the last of two trailing semicolons unless StringHelpers.IsInLiteralOrComment holds at that
				// position.
				if (line.EndsWith(";;", StringComparison.Ordinal) && !StringHelpers.IsInLiteralOrComment(line, line.Length - 1))
				{
					line = line.Substring(0, line.Length - 1);
				}

				//In case a newly inserted line contains a carriage-return, need to put it in the correct position:
				int returnIndex = line.IndexOf('\r');
				if (returnIndex > -1)
				{
					// The text after the carriage return becomes the next line: "a;\rb;" keeps
					// "a;" here and inserts "b;" below it.
					insertIndex++;
					lines.Insert(insertIndex, line.Substring(returnIndex + 1));
					line = line.Substring(0, returnIndex);
				}

				if (CleanupOptions.WriteTraceFiles)
				{
					TraceFile.AppendLine(errorFile, line);
				}

				CodeHelpers._g1475(ref line);

				bool isSplitLine;
				// A line inserted by a brace split comes straight after its source, so this count
				// marks exactly the lines read next. Those lines skip the raw-string, gathering
				// and attribute steps, because their text already went through them as part of the
				// source line.
				if (splitLineCount > 0)
				{
					splitLineCount--;
					isSplitLine = true;
				}
				else
				{
					isSplitLine = false;
				}

				// On a whole-line comment only the leading tabs become CodeHelpers.Indent, so tabs
				// inside the comment text stay. Other lines have every tab replaced, except a line
				// that continues a string literal.
				if (line.TrimStart().StartsWith(CommentMarker, StringComparison.Ordinal))
				{
					if (line.IndexOf("\t") > -1)
					{
						int indentLength = line.Length - line.TrimStart().Length;
						line = line.Substring(0, indentLength).Replace("\t", CodeHelpers.Indent) + line.Substring(indentLength);
					}
				}
				else if (!continuedInString)
				{
					StringHelpers.ReplaceAll(ref line, "\t", CodeHelpers.Indent, true);
				}

				comment = "";

				endProcessOnly = false;

				// The end marker line itself is still handled as process-only; endProcessOnly
				// makes FinishLine switch the mode off once that line is written. A header-end
				// marker line produces no output.
				if (line.EndsWith("Dorbevo Process Only Start", StringComparison.Ordinal))
				{
					processOnly = true;
				}
				else if (line.EndsWith("Dorbevo Process Only End", StringComparison.Ordinal))
				{
					endProcessOnly = true;
					if (headerFiles.Count > 0)
					{
						headerFiles.Pop();
					}
				}
				else if (line.EndsWith("Dorbevo Header File End", StringComparison.Ordinal))
				{
					if (headerFiles.Count > 0)
					{
						headerFiles.Pop();
					}

					continue;
				}

				if (processOnly)
				{
					// Process-only lines are counted here and later taken out of codeLineCount.
					processOnlyLineCount++;
				}

				if (line.TrimStart().StartsWith(CommentMarker, StringComparison.Ordinal))
				{
					//A comment ending with a backslash continues to the next line:
					if (line.TrimEnd().EndsWith("\\", StringComparison.Ordinal))
					{
						line = line.TrimEnd(new char[] {'\\', ' '});
						// The next line is turned into a comment too, unless it already starts
						// with "//" at column 0.
						if (currentLine + 1 < lines.Count && !lines[currentLine + 1].StartsWith(CommentMarker, StringComparison.Ordinal))
						{
							lines[currentLine + 1] = CommentMarker + lines[currentLine + 1];
						}
					}
					// While a directive is being collected, comment lines are held back and
					// written after the joined line by FinishLine. A marker text is stripped from
					// them first.
					if (inMultiLine)
					{
						pendingCommentLines.Add(line.Replace("//Dorbevo continue code after comment", ""));
						continue;
					}
				}
				else
				{
					_g823._g843 = line;
					// From here the line holds code only; FinishLine puts its comment back.
					CodeHelpers.ExtractComment(ref line, out comment);

					// A comment held from a merged line is attached here. When the line also has
					// its own comment, the result reads "own comment - held comment".
					if (pendingComment.Length > 0)
					{
						if (comment.Length == 0)
						{
							comment = pendingComment;
						}
						else
						{
							comment = comment + " - " + pendingComment;
						}
						pendingComment = "";
					}

					if (!isSplitLine)
					{
						// Raw string literals are rewritten first, so the steps below never treat
						// their quotes, backslashes or line breaks as syntax. Lines that such a
						// literal spans are absorbed into this one.
						ConvertRawStringLiterals(ref line, lines, currentLine);

						if (inMultiLine)
						{
							// A blank line inside a gathered block is skipped, and gathering goes
							// on.
							if (line.Trim().Length == 0)
							{
								continue;
							}

							if (continuedInString)
							{
								line = multiLineText + line;
							}
							else
							{
								// An #include met while gathering is inserted as a header right
								// away, and this line is marked "ignore". multiLineText stays
								// pending for the next line.
								if (line.TrimStart().StartsWith("#include", StringComparison.Ordinal))
								{
									IncludeFiles.InsertIncludedHeader(ref line, lines, currentLine, filePath, includeFolders, processOnly, headerFiles, out aborted, true);
									if (aborted)
									{
										return "";
									}

									lines[currentLine] = "ignore";
									currentLine--;
									continue;
								}

								//The macro contained a line-join using backslashes between lines:
								line = multiLineText + " " + line.Trim();
							}

							// The joined text is now the current line, so the gathering state is
							// cleared.
							inMultiLine = false;
							multiLineText = "";
							continuedInString = false;

							_g823._g843 = line;
						}

						int attributeIndex = -1;

						// Each __attribute__((...)) is cut from the word through its closing
						// parenthesis: "int f() __attribute__((pure));" leaves "int f() ;". The
						// search resumes one past the cut. A group that never closes is left in
						// place, and the search moves past it.
						while ((attributeIndex = StringHelpers.IndexOfWord(line, "__attribute__", attributeIndex + 1, false, true)) > -1)
						{
							if (line.Substring(attributeIndex + "__attribute__".Length).TrimStart().StartsWith("(("))
							{
								int openParen = line.IndexOf('(', attributeIndex);
								int closeParen = StringHelpers.GetClosingIndex(line, openParen, ArgumentGrouping.Round);
								if (closeParen > -1)
								{
									line = line.Remove(attributeIndex, 1 + closeParen - attributeIndex);

									if (attributeIndex + 1 > line.Length - 1)
									{
										break;
									}
								}
							}
						}

						StringHelpers.ReplaceWord(ref line, _g1560._g1598 + " [", _g1560._g1598 + "[", false, false, true);
						StringHelpers.ReplaceWord(ref line, _g1560._g1573 + " [", _g1560._g1573 + "[", false, false, true);

						// A stray ';' after a lone '{' is dropped, and the indent is kept.
						if (line.Trim() == "{;")
						{
							line = StringHelpers.GetIndent(line) + "{";
						}

						line = line.Replace("} ;", "};");

						StringHelpers.CollapseSpaces(ref line);
					}

					// Blank lines, including lines holding only spaces and NUL characters, are
					// counted out of codeLineCount. A NUL-only line is emptied.
					if (line.Trim().Length == 0)
					{
						blankLineCount++;
					}
					else if (line.Trim().Trim('\0').Length == 0)
					{
						line = "";
						blankLineCount++;
					}
					else
					{
						//Move trailing #define directives to their own lines:
						while (StringHelpers._g1206(line.TrimStart(), "#define", line.Length - 1, true, true) > 0)
						{
							// While _g1206 returns a positive index, the text from that index on
							// is moved to a new line right below, indented like this one, and this
							// line is cut there. Each moved #define is handled when the loop
							// reaches it.
							int defineIndex = StringHelpers._g1206(line, "#define", line.Length - 1, true, true);
							lines.Insert(currentLine + 1, StringHelpers.GetIndent(line) + line.Substring(defineIndex).Trim());
							line = line.Substring(0, defineIndex).TrimEnd();
							_g823._g843 = line;
						}

						bool isDirective = false;

						//Handle preprocessor directives:
						if (line.TrimStart().StartsWith("#", StringComparison.Ordinal))
						{
							StringHelpers.ReplaceWord(ref line, "_DEBUG", "DEBUG", true, false, true);

							bool excluded;
							CheckExcludedDefines(line, lines, currentLine, out excluded);

							if (excluded)
							{
								continue;
							}

							if (LineScanner._g457(line, lines, currentLine))
							{
								continue;
							}

							//Detect include guards of the form #ifndef X / #define X:
							string guardName;
							// An include guard is "#ifndef X" or "#if !defined(X)" whose next line
							// found by CodeHelpers.GetNextNonEmptyLineIndex is "#define X" or "#define X value".
							if (line.TrimStart().StartsWith("#ifndef ", StringComparison.Ordinal))
							{
								guardName = line.TrimStart().Substring("#ifndef ".Length).Trim();
							}
							else if (line.TrimStart().Replace(" ", "").StartsWith("#if!defined(", StringComparison.Ordinal))
							{
								guardName = line.TrimStart().Replace(" ", "").Substring("#if!defined(".Length).TrimEnd(')').Trim();
							}
							else
							{
								guardName = "";
							}

							// For "#if !defined(FOO_H)" the spaces are removed first, so guardName
							// is "FOO_H". The #ifndef, the #define and the matching #endif are all
							// set to "ignore", so the guarded text passes through without them.
							// Without a matching #endif, the guard stays.
							if (guardName.Length > 0)
							{
								int nextIndex = CodeHelpers.GetNextNonEmptyLineIndex(lines, currentLine + 1);
								if (nextIndex > -1)
								{
									string nextDirective = lines[nextIndex].Trim();

									if (nextDirective.StartsWith("#define", StringComparison.Ordinal))
									{
										StringHelpers.CollapseSpaces(ref nextDirective);

										bool isSameDefine = (nextDirective == "#define " + guardName);
										bool isValueDefine = (nextDirective.StartsWith("#define " + guardName + " ", StringComparison.Ordinal));
										if (isSameDefine || isValueDefine)
										{
											int guardEndIndex = LineScanner.GetEndifIndex(lines, currentLine);
											if (guardEndIndex > -1)
											{
												// A guard that defines a value is kept when nothing
												// but its #define sits between the #ifndef and the
												// #endif. For example, "#ifndef V", "#define V 2",
												// "#endif" then goes through as ordinary directives.
												bool keepGuard = false;
												if (isValueDefine)
												{
													int afterDefineIndex = CodeHelpers.GetNextNonEmptyLineIndex(lines, nextIndex + 1);
													if (afterDefineIndex == guardEndIndex)
													{
														keepGuard = true;
													}
												}

												if (!keepGuard)
												{
													lines[guardEndIndex] = "ignore";
													lines[currentLine] = "ignore";
													lines[nextIndex] = "ignore";
													continue;
												}
											}
										}
									}
								}
							}

							// A directive still ending in a backslash starts gathering. The
							// backslash and trailing spaces are dropped, and the next non-blank
							// line is appended with one space.
							if (line.TrimEnd().EndsWith("\\", StringComparison.Ordinal))
							{
								inMultiLine = true;
								multiLineText = line.TrimEnd(new char[] {'\\', ' '});
								continue;
							}
							else if (line.Trim() == "#pragma once")
							{
								continue;
							}

							StringHelpers.CollapseSpaces(ref line);

							if (line.TrimStart().StartsWith("#include", StringComparison.Ordinal))
							{
								bool changed;
								List<string> expandedLines;
								bool multiLined;
								// Macros and defines are replaced in the #include line before
								// IncludeFiles.InsertIncludedHeader reads it. QualifyDefines is
								// skipped when the macro expanded to several lines.
								macroHandler.ReplaceMacros(ref line, true, out changed, out expandedLines, out multiLined, macroNames, false);

								if (!multiLined)
								{
									defineHandler.QualifyDefines(ref line);
								}

								IncludeFiles.InsertIncludedHeader(ref line, lines, currentLine, filePath, includeFolders, processOnly, headerFiles, out aborted, false);
								// An aborted include ends the whole pass with an empty result.
								if (aborted)
								{
									return "";
								}
							}
							else
							{
								//A '#if 0' block is flagged as a block that should be ignored:
								if (line.Trim() == "#if 0" || line.Trim() == "#elif 0")
								{
									DeclarationHelpers._g923(lines, currentLine);
								}

								if (line.TrimStart().StartsWith("#if", StringComparison.Ordinal))
								{
									LineScanner._g441(lines, currentLine, new StabilizeLineMethod(ClassifyBraceLine));
								}

								// After DeclarationPass.ConvertDirectives, a line that became
								// "#error" or a comment is written at once and skips the #if depth
								// tracking below.
								DeclarationPass.ConvertDirectives(ref line);
								if (line.TrimStart().StartsWith("#error") || line.TrimStart().StartsWith(CommentMarker))
								{
									FinishLine(result, line, ref comment, pendingCommentLines, ref processOnly, endProcessOnly);
									continue;
								}
							}

							if (line == "ignore")
							{
								continue;
							}

							if (line.TrimStart().StartsWith(CommentMarker, StringComparison.Ordinal))
							{
								FinishLine(result, line, ref comment, pendingCommentLines, ref processOnly, endProcessOnly);
								continue;
							}

							// Directives skip the code-only steps that follow and go on to the #if
							// tracking further down.
							isDirective = true;
						}

						if (!isDirective)
						{
							// Managed Extensions keywords are rewritten before ClassifyBraceLine
							// runs, so it sees the rewritten words.
							ConvertManagedExtensionsKeywords(ref line);

							StringHelpers.ReplaceWord(ref line, _g1560._g1609 + " :", _g1560._g1609 + ":", false);
							StringHelpers.ReplaceWord(ref line, _g1560._g1606 + " :", _g1560._g1606 + ":", false);
							StringHelpers.ReplaceWord(ref line, _g1560._g1608 + " :", _g1560._g1608 + ":", false);

							string nextLine = "";
							// nextLine is the line found by CodeHelpers.GetNextNonEmptyLineIndex with its trailing
							// comment cut off. It drives the join and split decisions below.
							int nextLineIndex = CodeHelpers.GetNextNonEmptyLineIndex(lines, currentLine + 1, true);
							if (nextLineIndex > -1)
							{
								nextLine = lines[nextLineIndex].Trim();
								string nextComment;
								CodeHelpers.ExtractComment(ref nextLine, out nextComment);
							}

							// ClassifyBraceLine fills these. usingBrace means the line is
							// incomplete and should be joined with the next one. firstBrace is the
							// index of the last character kept before the rest is split off.
							// closingBrace receives an opening '{' whose match is not on this
							// line.
							bool usingBrace = false;
							int firstBrace = -1;
							int closingBrace = -1;
							// Lines holding the fractured-initializer body marker skip
							// classification, so they are never split or joined here.
							if (line.IndexOf('$') <= -1 || !line.Contains(FracturedInitializerBody))
							{
								ClassifyBraceLine(ref line, nextLine, braceIndents, inMethodBody, out usingBrace, out firstBrace, out closingBrace);
							}

							if (usingBrace && closingBrace > -1)
							{
								// alreadyReplaced holds when StringHelpers.PreviousNonSpaceChar gives '=' just before
								// the unmatched '{'.
								bool alreadyReplaced = (closingBrace > 0 && StringHelpers.PreviousNonSpaceChar(line, closingBrace - 1) == '=');

								bool openBraceFollows;
								if (LineScanner._g404(ref line, lines, ref currentLine, closingBrace, alreadyReplaced, out openBraceFollows))
								{
									// When LineScanner._g404 takes over the line, its comment moves to
									// pendingComment so it lands on the finished line.
									if (comment.Length > 0)
									{
										pendingComment = comment;
										comment = "";
									}
									continue;
								}
								else if (openBraceFollows)
								{
									// LineScanner._g404 declined the line but reported that an
									// opening brace follows, so the unclosed brace is set aside
									// and the line goes on as if it were complete.
									usingBrace = false;
									closingBrace = -1;
								}
							}

							if (firstBrace > -1)
							{
								// A split needs something after firstBrace. Worked example: "    {
								// a = 1;" has firstBrace 4. The line becomes "    {", and "a = 1;"
								// is inserted below one CodeHelpers.Indent deeper. splitLineCount marks
								// that inserted line.
								if (firstBrace < line.Length - 1)
								{
									splitLineCount++;
									string remainder = line.Substring(firstBrace + 1).TrimStart();
									// The split is skipped when the remainder is just ";" and the
									// line starts with the keyword _g1560._g1633; the line then
									// stays whole.
									if (!(((remainder.TrimEnd()) == ";") && StringHelpers.StartsWithKeyword(line.TrimStart(), _g1560._g1633, false, true)))
									{
										line = line.Substring(0, firstBrace + 1).TrimEnd();
										bool atBraceIndent = false;
										bool indentRemainder;
										// A remainder that starts with '}' goes to the indent of
										// the innermost open brace. After a '{', or when none of
										// the listed endings apply, it goes one CodeHelpers.Indent
										// deeper. After '}', ';', a template header, a remainder
										// starting with '{', or a ':' on a line that does not
										// start with _g1560._g1568 or _g1560._g1573, it keeps this
										// line's indent.
										if (remainder.StartsWith("}", StringComparison.Ordinal))
										{
											atBraceIndent = true;
											indentRemainder = false;
										}
										else if (line.EndsWith("{", StringComparison.Ordinal))
										{
											indentRemainder = true;
										}
										else if (remainder.StartsWith("{", StringComparison.Ordinal))
										{
											indentRemainder = false;
										}
										else if (line.EndsWith("}", StringComparison.Ordinal))
										{
											indentRemainder = false;
										}
										else if (line.EndsWith(";", StringComparison.Ordinal))
										{
											indentRemainder = false;
										}
										else if (line.EndsWith(":", StringComparison.Ordinal))
										{
											if (line.TrimStart().StartsWith(_g1560._g1568 + " ", StringComparison.Ordinal) || line.TrimStart().StartsWith(_g1560._g1573, StringComparison.Ordinal))
											{
												indentRemainder = true;
											}
											else
											{
												indentRemainder = false;
											}
										}
										else if (DeclarationReader.IsTemplateHeader(line))
										{
											indentRemainder = false;
										}
										else
										{
											indentRemainder = true;
										}

										if (atBraceIndent && braceIndents.Count > 0)
										{
											// If no brace is open, a '}' remainder falls back to
											// this line's indent without the extra level.
											lines.Insert(currentLine + 1, braceIndents.Peek() + remainder);
										}
										else
										{
											lines.Insert(currentLine + 1, StringHelpers.GetIndent(line) + (indentRemainder ? CodeHelpers.Indent : "") + remainder);
										}
									}
								}
							}
							else if (lines.Count > currentLine + 1 && nextLine.Length > 0)
							{
								// With no split, a line that ClassifyBraceLine calls incomplete is
								// held in multiLineText and joined to the next non-blank line at
								// the top of the loop. A complete line clears any gathering state.
								if (usingBrace)
								{
									bool nextIsDefine = false;

									// A line skipped before nextLine may be a directive. With
									// #define the join is skipped. With #if, LineScanner._g452 handles
									// the line and it is not output here. With #elif, #else or
									// #endif the line is output unjoined.
									if (nextLineIndex > (currentLine + 1))
									{
										int tempIndex = CodeHelpers.GetNextNonEmptyLineIndex(lines, currentLine + 1);
										string tempLine = lines[tempIndex].TrimStart().Replace(" ", "");

										if (tempLine.StartsWith("#", StringComparison.Ordinal))
										{
											if (tempLine.StartsWith("#define", StringComparison.Ordinal))
											{
												nextIsDefine = true;
											}
											else if (tempLine.StartsWith("#if", StringComparison.Ordinal))
											{
												LineScanner._g452(lines, line, tempIndex);
												continue;
											}
											else if (tempLine.StartsWith("#elif", StringComparison.Ordinal) || tempLine.StartsWith("#else", StringComparison.Ordinal) || tempLine.StartsWith("#endif", StringComparison.Ordinal))
											{
												FinishLine(result, line, ref comment, pendingCommentLines, ref processOnly, endProcessOnly);
												continue;
											}
										}
									}

									if (!nextIsDefine)
									{
										// Two string literals split across lines are linked with "
										// + ", so the joined line has a '+' between them.
										if (line.EndsWith("\"", StringComparison.Ordinal))
										{
											if (nextLine.StartsWith("\"", StringComparison.Ordinal))
											{
												//Need to add a '+' operator between the strings:
												line += " + ";
											}
										}
										else if (line.EndsWith("\\", StringComparison.Ordinal))
										{
											// A trailing backslash inside a string means the
											// literal goes on (for VB, StringHelpers._g1227 is also
											// checked). The backslash is removed, and
											// continuedInString makes the next line join without a
											// space.
											if ((OutputLanguage.Language == CodeType.VBCode && StringHelpers._g1227(line, line.Length - 1)) || StringHelpers.IsInOpenLiteral(line, line.Length - 1))
											{
												continuedInString = true;
												line = line.Substring(0, line.Length - 1);
											}
											else if (StringHelpers.PreviousNonSpaceChar(line, line.Length - 2) == System.Convert.ToChar("\""))
											{
												// A backslash outside any literal, right after a
												// closing quote, becomes " + " and links that
												// literal to one on the next line. Any other
												// backslash is simply dropped.
												line = line.TrimEnd(new char[] { '\\', ' ' }) + " + ";
											}
											else
											{
												line = line.TrimEnd(new char[] { '\\' });
											}
										}

										// The line is not written yet: the loop moves on, and the
										// next non-blank line is appended to multiLineText. The
										// line's comment waits in pendingComment.
										inMultiLine = true;
										multiLineText = line;
										if (comment.Length > 0)
										{
											pendingComment = comment;
											comment = "";
										}

										_g823._g833(result);
										continue;
									}
								}
								else
								{
									inMultiLine = false;
									multiLineText = "";
									continuedInString = false;
								}
							}

							CodeHelpers._g1466(ref line);

							if (inMethodBody)
							{
								// inMethodBody ends at a line that is just '}' or '};'. It starts
								// at a line passing both DeclarationReader.IsFunctionHeader and LineScanner.IsMethodImplementation. ClassifyBraceLine treats
								// commas and braces differently inside bodies.
								if (line.Trim() != "{" && (line.Trim() == "};" || line.Trim() == "}"))
								{
									inMethodBody = false;
								}
							}
							else if (DeclarationReader.IsFunctionHeader(line) && LineScanner.IsMethodImplementation(line, lines, currentLine))
							{
								inMethodBody = true;
							}

							// Brace-only lines are written here and skip the macro, define and
							// typedef steps. They update the scope stacks and are counted out of
							// codeLineCount.
							if ((line.Trim() == "{" || line.Trim() == "}" || line.Trim() == "};"))
							{
								braceLineCount++;
								TrackScopeBraces(line, namespaceScopes, classScopes);
								FinishLine(result, line, ref comment, pendingCommentLines, ref processOnly, endProcessOnly);
								continue;
							}
						}

						_g823._g843 = line;

						WrapBraceInitializers(ref line);

						int zeroIndex = -1;
						// At most one octal note is given per line.
						while ((zeroIndex = StringHelpers.IndexOf(line, '0', zeroIndex + 1, true)) > 0)
						{
							if (CodeHelpers.IsOctalLiteralAt(line, zeroIndex))
							{
								_g823._g838(MessageTypes.ToDo, "Octal literals cannot be represented in C#:");
								break;
							}
						}

						if (!line.TrimStart().StartsWith(_g1560._g1625 + " ", StringComparison.Ordinal) && !line.TrimStart().StartsWith("#if", StringComparison.Ordinal) && !line.TrimStart().StartsWith("#elif ", StringComparison.Ordinal) && !line.TrimStart().StartsWith("#undef ", StringComparison.Ordinal))
						{
							string original = line;
							bool changed;
							bool multiLined;
							List<string> expandedLines;
							macroHandler.ReplaceMacros(ref line, false, out changed, out expandedLines, out multiLined, macroNames, false);

							if (!multiLined)
							{
								defineHandler.QualifyDefines(ref line);
							}

							// A macro that expands to several lines inserts them below and drops
							// this line. A one-line change is written back and the cursor stepped
							// back, so the new text goes through every step again, including
							// further expansion.
							if (multiLined)
							{
								//Insert the expanded macro as multiple lines:
								for (int j = 0; j < expandedLines.Count; j++)
								{
									insertIndex++;
									lines.Insert(insertIndex, expandedLines[j]);
								}

								continue;
							}
							else if (changed && line != original)
							{
								//Process the changed line again:
								lines[currentLine] = line;
								currentLine--;

								continue;
							}
						}

						//Keep track of the #ifs and #endifs:
						if (isDirective)
						{
							// Each #if opens a new macro, define and typedef scope. #elif and
							// #else disable at the current ifDepth and swap the scope for a fresh
							// one. #endif enables again and pops. ifDepth is lowered only after
							// the Enable calls, so they receive the depth of the block being
							// closed.
							string sIf = "#if";
							string sElse = "#else";
							string sElif = "#elif";
							string sEndif = "#endif";

							if (line.TrimStart().StartsWith(sIf, StringComparison.Ordinal))
							{
								ifDepth++;
								macroHandler.PushMacroScope();
								macroHandler.PushDefineScope();
								declarationHandler.PushScope();
							}
							else if (line.TrimStart().StartsWith(sElif, StringComparison.Ordinal) || line.Trim() == sElse)
							{
								declarationHandler.DisableTypedefs(ifDepth);
								macroHandler.DisableDefines(ifDepth);
								macroHandler.DisableMacros(ifDepth);
								macroHandler.PopMacroScope();
								macroHandler.PushMacroScope();

								macroHandler.PopDefineScope();
								macroHandler.PushDefineScope();

								declarationHandler.PopScope();

								declarationHandler.PushScope();
							}
							else if (line.TrimStart().StartsWith(sEndif, StringComparison.Ordinal))
							{
								declarationHandler.EnableTypedefs(ifDepth);
								macroHandler.EnableDefines(ifDepth);
								macroHandler.EnableMacros(ifDepth);
								ifDepth--;

								macroHandler.PopMacroScope();

								macroHandler.PopDefineScope();

								declarationHandler.PopScope();
							}

							// "#define MAX 10" gives rest "MAX 10" and name "MAX"; the value "10"
							// is read further down.
							if (line.TrimStart().StartsWith("#define ", StringComparison.Ordinal))
							{
								int defineStart = line.IndexOf("#define ", StringComparison.Ordinal);
								string rest = line.Substring(defineStart + "#define ".Length).Trim();
								string name = StringHelpers.GetFirstWord(rest);

								int nameIndex = StringHelpers.IndexOf(rest, name, 0, false, true);
								bool handled = false;
								// A function-like macro has '(' right after its name. With
								// MiscOptions.ExpandMacrosInline unset, it is dropped with a note.
								if (nameIndex + name.Length < rest.Length && StringHelpers.NextNonSpaceChar(rest, nameIndex + name.Length) == '(')
								{
									int openIndex = rest.IndexOf('(');
									int closeIndex = StringHelpers.GetClosingIndex(rest, openIndex, ArgumentGrouping.Round);
									if (closeIndex > -1)
									{
										if (closeIndex + 1 < rest.Length)
										{
											if (MiscOptions.ExpandMacrosInline)
											{
												string body = rest.Substring(closeIndex + 1).Trim();
												if (body.Length > 0)
												{
													bool hasEllipsis = false;

													string arguments = StringHelpers.GetInnerText(rest, openIndex, closeIndex);

													bool usesArguments = false;

													string[] args;
													if (arguments.Trim().Length > 0)
													{
														args = StringHelpers.SplitArguments(arguments, ',');
														for (int j = 0; j < args.Length; j++)
														{
															args[j] = args[j].Trim();
															// A "..." parameter sets hasEllipsis and does not
															// count as a use of the parameters.
															if (args[j] == "...")
															{
																hasEllipsis = true;
															}
															else if (body.Contains(args[j]))
															{
																usesArguments = true;
															}
														}
													}
													else
													{
														args = null;
													}

													// Only a body that contains at least one parameter
													// name is stored as a macro. For "#define SQ(x)
													// ((x)*(x))" the parameters are ["x"] and the body
													// is "((x)*(x))", and the line is written back from
													// _g823._g843.
													if (usesArguments)
													{
														// The macro's own name in its body gets
														// "DorbevoTempFlag_", so the re-run above does not
														// take it as the macro again. The flag is removed
														// further down.
														StringHelpers.ReplaceWord(ref body, name, name + "DorbevoTempFlag_", true, false, true);

														macroHandler.AddMacro(name, args, body, hasEllipsis, processOnly, macroNames, ifDepth);

														line = _g823._g843;
														handled = true;
													}
												}
											}
											else
											{
												_g823._g838(MessageTypes.ToDo, "The following #define macro was ignored, as specified on the Options dialog:");
												handled = true;
											}
										}
										else
										{
											// When the parentheses close the line they hold the
											// value, not parameters. "#define X (5)" leaves rest
											// as "X 5", so the value read below is "5".
											string innerValue = rest.Substring(name.Length).Trim();
											rest = name + " " + innerValue.Substring(1, innerValue.Length - 2);
											line = "#define " + name + " " + rest;
										}
									}
								}

								if (handled)
								{
									FinishLine(result, line, ref comment, pendingCommentLines, ref processOnly, endProcessOnly);
									continue;
								}

								// A name with no value, such as "#define DEBUG", is recorded as a
								// bare define and written as it is.
								if (rest == name)
								{
									macroHandler.AddDefine(name, "", processOnly, macroNames, ifDepth, false);
									FinishLine(result, line, ref comment, pendingCommentLines, ref processOnly, endProcessOnly);
									continue;
								}

								// Inside a class scope, the constant replaces the directive as an
								// indented local const line. Elsewhere a declaration is built and
								// stored in defineHandler, and the directive is cut down to its
								// name.
								bool isPrivate = classScopes.Count > 0;

								string modifier;
								if (isPrivate)
								{
									modifier = "private";
								}
								else
								{
									modifier = "public";
								}

								string value = rest.Substring(name.Length).Trim();
								string declaration = "";

								if (value.Length <= 0)
								{
									FinishLine(result, line, ref comment, pendingCommentLines, ref processOnly, endProcessOnly);
									continue;
								}

								bool matched = false;

								string localDeclaration = "";

								string originalValue = value;

								List<string> unusedLines;
								bool useOriginal;
								declarationHandler.ReplaceTypedefs(ref value, variableNames, out unusedLines, out useOriginal, false, false);

								if (useOriginal)
								{
									value = originalValue;
								}

								// A string value, or F("text") where
								// ExpressionConverter.IsTextMacro accepts F, becomes a string
								// constant.
								if (StringHelpers.IsStringLiteral(value) || TryExtractStringValue(ref value))
								{
									matched = true;

									if (isPrivate)
									{
										if (OutputLanguage.Language == CodeType.CSharpCode)
										{
											localDeclaration = "const string " + name + " = " + value + ";";
										}
										else
										{
											localDeclaration = "const String " + name + " = " + value + ";";
										}
									}
									else if (OutputLanguage.Language == CodeType.CSharpCode)
									{
										declaration = modifier + " const string " + name + " = " + value + ";";
									}
									else if (OutputLanguage.Language == CodeType.VBCode)
									{
										declaration = modifier + " Const " + name + " As String = " + value;
									}
									else if (OutputLanguage.Language == CodeType.JavaCode)
									{
										declaration = modifier + " static final String " + name + " = " + value + ";";
									}
								}
								else if (StringHelpers.IsCharLiteral(value))
								{
									matched = true;

									if (isPrivate)
									{
										if (OutputLanguage.Language == CodeType.VBCode)
										{
											localDeclaration = "const Char " + name + " = " + value + ";";
										}
										else
										{
											localDeclaration = "const char " + name + " = " + value + ";";
										}
									}
									else if (OutputLanguage.Language == CodeType.CSharpCode)
									{
										declaration = modifier + " const char " + name + " = " + value + ";";
									}
									else if (OutputLanguage.Language == CodeType.VBCode)
									{
										declaration = modifier + " Const " + name + " As Char = " + value;
									}
									else if (OutputLanguage.Language == CodeType.JavaCode)
									{
										declaration = modifier + " static final char " + name + " = " + value + ";";
									}
								}
								else if (LiteralChecks.IsIntegerLiteral(value))
								{
									matched = true;

									string typeName;
									// A trailing 'L' or 'l', or StringHelpers.IsBeyondIntRange at index 0, selects
									// the long type; otherwise the int type is used.
									if (value.EndsWith("L", StringComparison.Ordinal) || value.EndsWith("l", StringComparison.Ordinal))
									{
										typeName = BasicTypeInfo.GetCSharpName(equivalenttype.Long);
									}
									else if (StringHelpers.IsBeyondIntRange(value, 0))
									{
										typeName = BasicTypeInfo.GetCSharpName(equivalenttype.Long);
									}
									else
									{
										typeName = BasicTypeInfo.GetCSharpName(equivalenttype.Int);
									}

									// For example, "#define MAX 10" outside any class, with C#
									// output, gives "public const " + typeName + " MAX = 10;".
									if (isPrivate)
									{
										localDeclaration = "const " + typeName + " " + name + " = " + value + ";";
									}
									else if (OutputLanguage.Language == CodeType.CSharpCode)
									{
										declaration = modifier + " const " + typeName + " " + name + " = " + value + ";";
									}
									else if (OutputLanguage.Language == CodeType.VBCode)
									{
										declaration = modifier + " Const " + name + " As " + typeName + " = " + value;
									}
									else if (OutputLanguage.Language == CodeType.JavaCode)
									{
										declaration = modifier + " static final " + typeName + " " + name + " = " + value + ";";
									}
								}
								else
								{
									bool isNumber = StringHelpers.ConsistsOf(value, "-.0123456789");
									bool isDouble = false;
									bool isFloat = false;
									bool isUnsignedLong = false;
									bool isUnsigned = false;
									bool isLongLong = false;
									bool isLong = false;

									if (isNumber)
									{
										isDouble = LiteralChecks.IsRealLiteral(value);
										if (!isDouble)
										{
											if (StringHelpers.EndsWithKeyword(value, "F", true, false) && !StringHelpers.ConsistsOf(value.Substring(0, value.Length - 1), "-.0123456789"))
											{
												isFloat = true;
											}
											else if (StringHelpers.EndsWithKeyword(value, "ULL", true, false) && !StringHelpers.ConsistsOf(value.Substring(0, value.Length - 3), "-.0123456789"))
											{
												isUnsignedLong = true;
												value = value.Substring(0, value.Length - 3);
											}
											else if ((StringHelpers.EndsWithKeyword(value, "UL", true, false) || StringHelpers.EndsWithKeyword(value, "LU", true, false)) && !StringHelpers.ConsistsOf(value.Substring(0, value.Length - 2), "-.0123456789"))
											{
												isUnsigned = true;
												value = value.Substring(0, value.Length - 2);
											}
											else if (StringHelpers.EndsWithKeyword(value, "U", true, false) && !StringHelpers.ConsistsOf(value.Substring(0, value.Length - 1), "-.0123456789"))
											{
												isUnsigned = true;
												value = value.Substring(0, value.Length - 1);
											}
											else if (StringHelpers.EndsWithKeyword(value, "LL", true, false) && !StringHelpers.ConsistsOf(value.Substring(0, value.Length - 2), "-.0123456789"))
											{
												isLongLong = true;
												value = value.Substring(0, value.Length - 2);
											}
											else if (StringHelpers.EndsWithKeyword(value, "L", true, false) && !StringHelpers.ConsistsOf(value.Substring(0, value.Length - 1), "-.0123456789"))
											{
												isLong = true;
												value = value.Substring(0, value.Length - 1);
											}
											else if (value.StartsWith("(", StringComparison.Ordinal))
											{
												if (value.StartsWith("(unsigned long long)", StringComparison.Ordinal) && value != "(unsigned long long)")
												{
													string temp = value.Substring("(unsigned long long)".Length);
													if (!StringHelpers.ConsistsOf(temp, "-0123456789"))
													{
														isUnsignedLong = true;
														value = temp;
													}
												}
												else if (value.StartsWith("(unsigned long)", StringComparison.Ordinal) && value != "(unsigned long)")
												{
													string temp = value.Substring("(unsigned long)".Length);
													if (!StringHelpers.ConsistsOf(temp, "-0123456789"))
													{
														isUnsigned = true;
														value = temp;
													}
												}
												else if (value.StartsWith("(unsigned)", StringComparison.Ordinal) && value != "(unsigned)")
												{
													string temp = value.Substring("(unsigned)".Length);
													if (!StringHelpers.ConsistsOf(temp, "-0123456789"))
													{
														isUnsigned = true;
														value = temp;
													}
												}
												else if (value.StartsWith("(long long)", StringComparison.Ordinal) && value != "(long long)")
												{
													string temp = value.Substring("(long long)".Length);
													if (!StringHelpers.ConsistsOf(temp, "-0123456789"))
													{
														isLongLong = true;
														value = temp;
													}
												}
												else if (value.StartsWith("(long)", StringComparison.Ordinal) && value != "(long)")
												{
													string temp = value.Substring("(long)".Length);
													if (!StringHelpers.ConsistsOf(temp, "-0123456789"))
													{
														isLong = true;
														value = temp;
													}
												}
											}
										}
									}

									// A value made only of digits, '-' and '.' that
									// LiteralChecks.IsRealLiteral rejects is not turned into a
									// constant. It is recorded as a define, and the line is
									// written back from _g823._g843.
									if (!isDouble && !isFloat && !isUnsignedLong && !isUnsigned && !isLongLong && !isLong && isNumber)
									{
										macroHandler.AddDefine(name, value, processOnly, macroNames, ifDepth, true);
										line = _g823._g843;
									}
									else if (isFloat)
									{
										matched = true;

										if (isPrivate)
										{
											if (OutputLanguage.Language == CodeType.VBCode)
											{
												localDeclaration = "const Single " + name + " = " + value + ";";
											}
											else
											{
												localDeclaration = "const float " + name + " = " + value + ";";
											}
										}
										else if (OutputLanguage.Language == CodeType.CSharpCode)
										{
											declaration = modifier + " const float " + name + " = " + value + ";";
										}
										else if (OutputLanguage.Language == CodeType.VBCode)
										{
											declaration = modifier + " Const " + name + " As Single = " + value;
										}
										else if (OutputLanguage.Language == CodeType.JavaCode)
										{
											declaration = modifier + " static final float " + name + " = " + value + ";";
										}
									}
									else if (isDouble || value.IndexOf('.') > -1)
									{
										// Any other value containing a '.' is declared as a
										// double.
										matched = true;

										if (isPrivate)
										{
											if (OutputLanguage.Language == CodeType.VBCode)
											{
												localDeclaration = "const Double " + name + " = " + value + ";";
											}
											else
											{
												localDeclaration = "const double " + name + " = " + value + ";";
											}
										}
										else if (OutputLanguage.Language == CodeType.CSharpCode)
										{
											declaration = modifier + " const double " + name + " = " + value + ";";
										}
										else if (OutputLanguage.Language == CodeType.VBCode)
										{
											declaration = modifier + " Const " + name + " As Double = " + value;
										}
										else if (OutputLanguage.Language == CodeType.JavaCode)
										{
											declaration = modifier + " static final double " + name + " = " + value + ";";
										}
									}
									else if (isUnsignedLong)
									{
										matched = true;

										if (isPrivate)
										{
											if (OutputLanguage.Language == CodeType.VBCode)
											{
												localDeclaration = "const ULong " + name + " = " + value + ";";
											}
											else if (OutputLanguage.Language == CodeType.JavaCode)
											{
												localDeclaration = "const long " + name + " = " + value + ";";
											}
											else
											{
												localDeclaration = "const ulong " + name + " = " + value + ";";
											}
										}
										else if (OutputLanguage.Language == CodeType.CSharpCode)
										{
											declaration = modifier + " const ulong " + name + " = " + value + ";";
										}
										else if (OutputLanguage.Language == CodeType.VBCode)
										{
											declaration = modifier + " Const " + name + " As ULong = " + value;
										}
										else if (OutputLanguage.Language == CodeType.JavaCode)
										{
											declaration = modifier + " static final long " + name + " = " + value + ";";
										}
									}
									else if (isUnsigned)
									{
										matched = true;

										if (isPrivate)
										{
											if (OutputLanguage.Language == CodeType.VBCode)
											{
												localDeclaration = "const UInteger " + name + " = " + value + ";";
											}
											else if (OutputLanguage.Language == CodeType.JavaCode)
											{
												localDeclaration = "const int " + name + " = " + value + ";";
											}
											else
											{
												localDeclaration = "const uint " + name + " = " + value + ";";
											}
										}
										else if (OutputLanguage.Language == CodeType.CSharpCode)
										{
											declaration = modifier + " const uint " + name + " = " + value + ";";
										}
										else if (OutputLanguage.Language == CodeType.VBCode)
										{
											declaration = modifier + " Const " + name + " As UInteger = " + value;
										}
										else if (OutputLanguage.Language == CodeType.JavaCode)
										{
											declaration = modifier + " static final int " + name + " = " + value + ";";
										}
									}
									else if (isLongLong)
									{
										matched = true;

										if (isPrivate)
										{
											if (OutputLanguage.Language == CodeType.VBCode)
											{
												localDeclaration = "const Long " + name + " = " + value + ";";
											}
											else
											{
												localDeclaration = "const long " + name + " = " + value + ";";
											}
										}
										else if (OutputLanguage.Language == CodeType.CSharpCode)
										{
											declaration = modifier + " const long " + name + " = " + value + ";";
										}
										else if (OutputLanguage.Language == CodeType.VBCode)
										{
											declaration = modifier + " Const " + name + " As Long = " + value;
										}
										else if (OutputLanguage.Language == CodeType.JavaCode)
										{
											declaration = modifier + " static final long " + name + " = " + value + ";";
										}
									}
									else
									{
										// A value that fits no earlier case gets the integer type.
										// "#define B A + 1" at namespace level, with C# output,
										// gives "public const int B = A + 1;".
										matched = true;

										if (isPrivate)
										{
											if (OutputLanguage.Language == CodeType.VBCode)
											{
												localDeclaration = "const Integer " + name + " = " + value + ";";
											}
											else
											{
												localDeclaration = "const int " + name + " = " + value + ";";
											}
										}
										else if (OutputLanguage.Language == CodeType.CSharpCode)
										{
											declaration = modifier + " const int " + name + " = " + value + ";";
										}
										else if (OutputLanguage.Language == CodeType.VBCode)
										{
											declaration = modifier + " Const " + name + " As Integer = " + value;
										}
										else if (OutputLanguage.Language == CodeType.JavaCode)
										{
											declaration = modifier + " static final int " + name + " = " + value + ";";
										}
									}
								}

								// Only the plain-number case above leaves matched false, and its
								// line is written without a constant.
								if (!matched)
								{
									FinishLine(result, line, ref comment, pendingCommentLines, ref processOnly, endProcessOnly);
									continue;
								}

								if (isPrivate && localDeclaration.Length > 0)
								{
									// A local constant gets at least one CodeHelpers.Indent, since
									// it sits inside a class scope.
									string indent = StringHelpers.GetIndent(line);
									if (indent.Length == 0)
									{
										indent = CodeHelpers.Indent;
									}

									line = indent + localDeclaration;
									FinishLine(result, line, ref comment, pendingCommentLines, ref processOnly, endProcessOnly);
									continue;
								}

								// The declaration is stored under its name. The flag records
								// whether it came from inside an #if block.
								defineHandler.Add(name, new DefineVariant(name, declaration, (ifDepth > 0)));

								// The directive is cut down to its name for C# and becomes "#Const
								// NAME = ..." for VB. For Java it keeps its stored full text, with
								// #define changed to #Const.
								if (OutputLanguage.Language == CodeType.CSharpCode)
								{
									line = StringHelpers.GetIndent(line) + "#define " + name;
								}
								else if (OutputLanguage.Language == CodeType.VBCode)
								{
									line = StringHelpers.GetIndent(line) + "#Const " + name + " = " + StringHelpers._g1178(_g1560._g1623);
								}
								else if (OutputLanguage.Language == CodeType.JavaCode)
								{
									line = _g823._g843.Replace("#define ", "#Const ");
								}

								FinishLine(result, line, ref comment, pendingCommentLines, ref processOnly, endProcessOnly);
								continue;
							}
						}

						int attributeStart = -1;

						// Each [[...]] attribute is removed with a to-do note: "[[nodiscard]] int
						// f();" leaves " int f();". An unclosed one is skipped over.
						while ((attributeStart = StringHelpers.IndexOf(line, "[[", attributeStart + 1, false, true)) > -1)
						{
							int attributeEnd = StringHelpers.GetClosingIndex(line, attributeStart, ArgumentGrouping.Square);
							if (attributeEnd > -1)
							{
								_g823._g844();
								_g823._g838(MessageTypes.ToDo, "C++11 attributes are not converted to " + OutputLanguage.Name + ":");
								line = line.Remove(attributeStart, 1 + attributeEnd - attributeStart);
							}
						}

						StringHelpers.ReplaceWord(ref line, "decltype (", "decltype(", true, false, true);

						//Convert alias declarations to typedefs:
						if (line.TrimStart().StartsWith("using ", StringComparison.Ordinal))
						{
							// "using Size = unsigned int;" becomes "typedef unsigned int Size;",
							// without its indent. "using namespace X;" has no '=' and is left
							// alone, and so is an alias right after a line starting with
							// "template".
							string usingRest = line.Trim().Substring("using".Length).Trim().TrimEnd(';').TrimEnd();
							int equalsIndex = usingRest.IndexOf('=');
							if (equalsIndex > -1)
							{
								int parenIndex = usingRest.IndexOf('(');

								//Function-pointer aliases are not converted:
								if (parenIndex == -1)
								{
									if (currentLine == 0 || !lines[currentLine - 1].TrimStart().StartsWith("template"))
									{
										string alias = usingRest.Substring(0, equalsIndex).Trim();
										string target = usingRest.Substring(equalsIndex + 1).TrimStart();
										line = "typedef " + target + " " + alias + ";";
									}
								}
							}
						}

						// Lines starting with _g1560._g1625 as a keyword are recorded by
						// AddTypedef here when they contain no '(' or start with "typedef
						// decltype(".
						if (StringHelpers.StartsWithKeyword(line.Trim(), _g1560._g1625 + " ", false, true))
						{
							line = line.Replace(" [", "[");

							if (line.IndexOf('(') == -1 || line.TrimStart().StartsWith("typedef decltype("))
							{
								string typeKeyword;

								// A line that does not end in ';' and names one of the five _g1560
								// words checked here is not recorded. It goes on to the steps
								// below instead.
								if (!line.EndsWith(";", StringComparison.Ordinal))
								{
									if (StringHelpers.IndexOf(line, _g1560._g1570, 0, false, true) > -1)
									{
										typeKeyword = _g1560._g1570;
									}
									else if (StringHelpers.IndexOf(line, _g1560._g1618, 0, false, true) > -1)
									{
										typeKeyword = _g1560._g1618;
									}
									else if (StringHelpers.IndexOf(line, _g1560._g1628, 0, false, true) > -1)
									{
										typeKeyword = _g1560._g1628;
									}
									else if (StringHelpers.IndexOf(line, _g1560._g1595, 0, false, true) > -1)
									{
										typeKeyword = _g1560._g1595;
									}
									else if (StringHelpers.IndexOf(line, _g1560._g1579, 0, false, true) > -1)
									{
										typeKeyword = _g1560._g1579;
									}
									else
									{
										typeKeyword = "";
									}
								}
								else
								{
									typeKeyword = "";
								}

								if (typeKeyword.Length == 0)
								{
									bool notVariableDefinition = false;

									// A _g1560._g1609, _g1560._g1606 or _g1560._g1608 right after
									// the first word is dropped. With _g1560._g1606, the entry
									// also gets no scope prefix.
									if (line.TrimStart().StartsWith(_g1560._g1625 + " " + _g1560._g1609 + " ", StringComparison.Ordinal))
									{
										StringHelpers.ReplaceAll(ref line, _g1560._g1625 + " " + _g1560._g1609, _g1560._g1625, false, false, true);
									}
									else if (line.TrimStart().StartsWith(_g1560._g1625 + " " + _g1560._g1606 + " ", StringComparison.Ordinal))
									{
										StringHelpers.ReplaceAll(ref line, _g1560._g1625 + " " + _g1560._g1606, _g1560._g1625, false, false, true);
										notVariableDefinition = true;
									}
									else if (line.TrimStart().StartsWith(_g1560._g1625 + " " + _g1560._g1608 + " ", StringComparison.Ordinal))
									{
										StringHelpers.ReplaceAll(ref line, _g1560._g1625 + " " + _g1560._g1608, _g1560._g1625, false, false, true);
									}

									// Several declarators are split. The first stays here, ending
									// with ';'. Each other one is inserted below, after the text
									// of the first up to the token from CppToCSharpConverter.TypedefConverter.GetTypedefName.
									string[] parts = StringHelpers.SplitArguments(line.Trim().TrimEnd(';'), ',');
									if (parts.Length > 1)
									{
										line = parts[0] + ";";
										string lastToken = CppToCSharpConverter.TypedefConverter.GetTypedefName(parts[0]);
										int lastTokenIndex = parts[0].LastIndexOf(lastToken);
										string prefix = parts[0].Substring(0, lastTokenIndex);

										for (int j = 1; j < parts.Length; j++)
										{
											string insert = prefix + parts[j] + ";";
											insertIndex++;
											lines.Insert(insertIndex, insert);
										}
									}

									// The prefix joins namespace and class names with '.': a
									// typedef in class C inside namespace N gets "N.C".
									string scopePrefix = "";
									if (!notVariableDefinition)
									{
										string namespaceName = ScopeEntry.GetQualifiedName(namespaceScopes);
										string className = ScopeEntry.GetQualifiedName(classScopes);

										if (namespaceName.Length > 0)
										{
											scopePrefix = namespaceName;
											if (className.Length > 0)
											{
												scopePrefix += "." + className;
											}
										}
										else
										{
											scopePrefix = className;
										}
									}

									string firstName;
									bool nameMatches;
									bool isInitializer;
									List<string> extraLines;
									declarationHandler.AddTypedef(line, scopePrefix, out firstName, out nameMatches, variableNames, out extraLines, out isInitializer, processOnly, ifDepth);

									// In process-only code, a typedef whose name matched, or an
									// initializer, produces no output.
									if (processOnly)
									{
										if (nameMatches || isInitializer)
										{
											continue;
										}
									}

									// For an initializer, the lines returned by AddTypedef are
									// appended directly in place of this line.
									if (isInitializer)
									{
										for (int j = 0; j < extraLines.Count; j++)
										{
											result.Append(StringHelpers.NewLine + extraLines[j]);
										}
										continue;
									}

									// Typedef names recorded inside an #if block are treated as
									// variable names as well.
									if (nameMatches || ifDepth > 0)
									{
										if (!variableNames.Contains(firstName))
										{
											variableNames.Add(firstName);
										}
									}

									// The text written is the one last stored in _g823._g843, not
									// the reworked line.
									line = _g823._g843;

									FinishLine(result, line, ref comment, pendingCommentLines, ref processOnly, endProcessOnly);
									continue;
								}
							}
						}

						// This applies to lines that LineScanner.IsMethodImplementation accepts.
						// Function headers and global variables mark declarations, and a namespace
						// header pushes a namespace scope. A class or struct header pushes a class
						// scope named by the first word after the keyword, once the _g1560._g1615,
						// _g1560._g1561 and _g1560._g1625 words are removed.
						if (LineScanner.IsMethodImplementation(line, lines, currentLine))
						{
							if (DeclarationReader.IsGlobalVariableDeclaration(line) || DeclarationReader.IsFunctionHeader(line))
							{
								if (!processOnly)
								{
									hasDeclarations = true;
								}
							}
							else if (line.TrimStart().StartsWith("namespace ", StringComparison.Ordinal) || line.Trim() == "namespace")
							{
								if (!processOnly)
								{
									hasDeclarations = true;
								}

								namespaceScopes.Push(new ScopeEntry(DeclarationReader.GetNamespaceName(line)));
							}
							else
							{
								bool isClass = DeclarationReader.IsClassHeader(line);
								bool isStruct;
								if (isClass)
								{
									isStruct = false;
								}
								else
								{
									isStruct = DeclarationReader.IsStructHeader(line);
								}

								if (isClass || isStruct)
								{
									if (!processOnly)
									{
										hasDeclarations = true;
									}

									string keyword;
									if (isClass)
									{
										keyword = _g1560._g1570;
									}
									else
									{
										keyword = _g1560._g1618;
									}

									string temp = line;
									StringHelpers.ReplaceWord(ref temp, " " + _g1560._g1615, "", false, false, true);
									StringHelpers.ReplaceWord(ref temp, " " + _g1560._g1561, "", false, false, true);
									StringHelpers.ReplaceWord(ref temp, _g1560._g1625 + " ", "", false, false, true);

									int keywordIndex = StringHelpers.IndexOfWord(temp, keyword, 0, false, true);
									string typeName = StringHelpers.GetFirstWord(temp.Substring(keywordIndex + keyword.Length));
									// A header with no name after the keyword pushes nothing, so
									// its braces count toward the enclosing scope.
									if (typeName.Length != 0)
									{
										classScopes.Push(new ScopeEntry(typeName));
									}
								}
							}
						}

						List<string> insertLines;
						bool foundMatch;
						// When recorded typedefs expand this line into several, they are inserted
						// below and this line is dropped. In process-only code the line goes on
						// with whatever ReplaceTypedefs changed in place.
						declarationHandler.ReplaceTypedefs(ref line, variableNames, out insertLines, out foundMatch, false, false);
						if (foundMatch && !processOnly)
						{
							for (int j = 0; j < insertLines.Count; j++)
							{
								insertIndex++;
								lines.Insert(insertIndex, insertLines[j]);
							}

							continue;
						}

						// The temporary suffix put on a macro's own name inside its body is
						// removed before output.
						line = line.Replace("DorbevoTempFlag_", "");

						if (!processOnly && line.IndexOf("\\?") > -1)
						{
							_g823._g838(MessageTypes.ToDo, "There is no equivalent to escaping the '?' character in " + OutputLanguage.Name + ":");
						}

						// With a file path, every line that gets this far counts as a declaration.
						// Without one, only #include lines do here.
						if (filePath.Length > 0)
						{
							hasDeclarations = true;
						}
						else if (line.TrimStart().StartsWith("#include", StringComparison.Ordinal))
						{
							hasDeclarations = true;
						}

						StringHelpers.ReplaceAll(ref line, "array <", "array<", true, false, true);

						// Checked line by line until one line decides the array syntax.
						if (arrayKind == ArrayKind.Undetermined)
						{
							DetermineArrayKind(line);
						}
					}
				}

				FinishLine(result, line, ref comment, pendingCommentLines, ref processOnly, endProcessOnly);
			}
			catch
			{
				_g823._g830 = false;

				// Process-only lines that fail are dropped without a note.
				if (!processOnly)
				{
					_g823._g839(result, MessageTypes.ToDo, "The following line could not be converted:");
				}

				if (!processOnly)
				{
					result.Append(StringHelpers.NewLine + _g823._g843);
				}
			}
		}

		// lines.Count includes inserted lines and lines marked "ignore". For example, 100 lines
		// with 20 blank, 10 process-only and 15 brace-only give 55.
		codeLineCount = lines.Count - blankLineCount - processOnlyLineCount - braceLineCount;

		if (checkLimit && !isLicensed)
		{
			// When the limit applies and isLicensed is false, either check on _g19 members ends
			// the pass with an empty result.
			if ((int)_g19._g21 == 0 && _g19._g31 != 200)
			{
				_g823._g856(_g823._g854);
				return "";
			}
			if (!_g19._g39(codeLineCount))
			{
				return "";
			}
		}

		if (CleanupOptions.WriteTraceFiles)
		{
			System.IO.File.Delete(errorFile);
		}

		return result.ToString();
	}

	/// <summary>
	/// Inspects one line. std::array as a word means C++11 arrays. An array&lt;...&gt; with a
	/// single template argument, or any CppCliIndicators word, means C++/CLI. Anything else leaves
	/// arrayKind Undetermined, so the next line is tried: "array&lt;int&gt;^ a;" gives CPlusCLI,
	/// while "array&lt;int, 3&gt; a;" decides nothing.
	/// </summary>
	private static void DetermineArrayKind(string line)
	{
		if (StringHelpers.IndexOfWord(line, "std::array", 0, false, true) > -1)
		{
			arrayKind = ArrayKind.CPlus11;
			return;
		}

		int index = -1;

		while ((index = StringHelpers.IndexOf(line, "array<", index + 1, false, true)) > -1)
		{
			int opener = line.IndexOf('<', index);
			string args = StringHelpers.GetInnerText(line, opener, ArgumentGrouping.Angle).Trim();
			if (StringHelpers.SplitArguments(args, ',').Length == 1)
			{
				arrayKind = ArrayKind.CPlusCLI;
				return;
			}
		}

		foreach (string indicator in CppCliIndicators)
		{
			if (StringHelpers.IndexOfWord(line, indicator, 0, false, true) > -1)
			{
				arrayKind = ArrayKind.CPlusCLI;
				return;
			}
		}
	}

	/// <summary>
	/// Second pass over _g98's output. Blank, comment, brace-only and directive lines are written
	/// unchanged, and every other line runs through a fixed chain of converters. Order matters
	/// where a step reads text an earlier one wrote. For example, ':: ' spacing is removed before
	/// the '::' scan, and ConvertMfcExceptionMacros can set a line to "ignore" for the check right
	/// after it. inMethodBody is tracked as in _g98.
	/// </summary>
	internal static string RunSecondPass(string code, bool checkLimit)
	{
		string errorFile = "";
		if (CleanupOptions.WriteTraceFiles)
		{
			errorFile = System.Windows.Forms.Application.ExecutablePath + " CleanupPassTwo.txt";
		}

		List<string> lines = new List<string>();
		lines.AddRange(StringHelpers.SplitLines(code));

		bool inMethodBody = false;
		StringBuilder result = new StringBuilder();

		string line = "";

		string comment = "";

		int currentLine = -1;
		while (currentLine < lines.Count - 1)
		{
			_g823._g832();

			try
			{
				currentLine++;

				int lineIndex = currentLine;

				if (lines[currentLine] == "ignore")
				{
					continue;
				}

				//Make sure no carriage-returns linger:
				line = lines[currentLine].TrimEnd('\r');

				if (CleanupOptions.WriteTraceFiles)
				{
					TraceFile.AppendLine(errorFile, line);
				}

				if (line.Trim().Length != 0 && !line.TrimStart().StartsWith(CommentMarker, StringComparison.Ordinal) && !(line.Trim() == "{"))
				{
					if (line.Trim() == "}" || line.Trim() == "};")
					{
						// A closing brace ends the method body, and the brace line is written
						// unchanged.
						if (inMethodBody)
						{
							inMethodBody = false;
						}
					}
					else if (line.TrimStart()[0] != '#')
					{
						// The comment is cut off here and appended again after the converted code.
						_g823._g843 = line;
						comment = "";
						CodeHelpers.ExtractComment(ref line, out comment);
						ProcessDeclarations(ref line);

						if (!inMethodBody && DeclarationReader.IsFunctionHeader(line) && LineScanner.IsMethodImplementation(line, lines, currentLine))
						{
							inMethodBody = true;
						}

						// '*', '&' and '^' are each separated from a name directly before them;
						// see SeparatePointerOperator.
						SeparatePointerOperator(ref line, '*');
						SeparatePointerOperator(ref line, '&');
						SeparatePointerOperator(ref line, '^');

						ConvertWideCharLiterals(ref line);
						ConvertStringLiteralMacros(ref line);
						ConvertMfcExceptionMacros(ref line);

						if (line == "ignore")
						{
							continue;
						}

						// BEGIN_INTERFACE and END_INTERFACE lines are commented out and skip every
						// other conversion.
						if (line.Trim() == "BEGIN_INTERFACE" || line.Trim() == "END_INTERFACE")
						{
							line = CodeHelpers.CommentOut(line);
						}
						else
						{
							AddMissingConstructorParentheses(ref line);

							ConvertStdMethodMacros(ref line);
							FixPointerToArrayDeclaration(ref line);

							ConvertWindowsPointerTypes(ref line);

							ExpressionConverter._g129(ref line);
							ExpressionConverter._g128(ref line);
							ExpressionConverter._g125(ref line);
							ExpressionConverter._g126(ref line);

							// DeclarationPass.ConvertSystemTypeNames runs only outside method bodies.
							if (!inMethodBody)
							{
								DeclarationPass.ConvertSystemTypeNames(ref line);
							}

							ConvertAlternativeOperators(ref line);

							if (line.Trim() == "main()")
							{
								if (OutputLanguage.Language == CodeType.VBCode)
								{
									line = StringHelpers.GetIndent(line) + "Integer main()";
								}
								else
								{
									line = StringHelpers.GetIndent(line) + "int main()";
								}
							}

							// Matched after every space is removed, so "if ( 1 )" also becomes "if
							// (true)" and "while(1)" becomes "while (true)".
							if (line.Trim().Replace(" ", "") == "if(1)")
							{
								line = StringHelpers.GetIndent(line) + "if (true)";
							}
							else if (line.Trim().Replace(" ", "") == "if(0)")
							{
								line = StringHelpers.GetIndent(line) + "if (false)";
							}
							else if (line.Trim().Replace(" ", "") == "else if(1)")
							{
								line = StringHelpers.GetIndent(line) + "else if (true)";
							}
							else if (line.Trim().Replace(" ", "") == "else if(0)")
							{
								line = StringHelpers.GetIndent(line) + "else if (false)";
							}
							else if (line.Trim().Replace(" ", "") == "while(1)")
							{
								line = StringHelpers.GetIndent(line) + "while (true)";
							}
							else if (line.Trim().Replace(" ", "") == "while(0)")
							{
								line = StringHelpers.GetIndent(line) + "while (false)";
							}

							LineScanner._g460(ref line, lines, ref lineIndex);

							ConvertCommonConstructs(ref line);

							DeclarationPass._g1513(ref line);

							ConvertDeclspec(ref line, result);

							if (line == "ignore")
							{
								continue;
							}

							if (StringHelpers.IndexOfWord(line, _g1560._g1625, 0, false, true) > -1)
							{
								StringHelpers.ReplaceWord(ref line, "_CRT_ALIGN(16) ", "", false, false, true);
								StringHelpers.ReplaceWord(ref line, "_CRT_ALIGN(8) ", "", false, false, true);
							}

							ConvertAccessModifiers(ref line);

							string tempstr = _g1560._g1607 + " " + _g1560._g1630;
							StringHelpers.ReplaceAll(ref line, tempstr, _g1560._g1630 + " " + _g1560._g1607, false, false, true);

							if (arrayKind == ArrayKind.CPlusCLI)
							{
								ConvertArrayDeclarations(ref line);
								ConvertArrayTypes(ref line);
							}
							else if (StringHelpers.IndexOfWord(line, "array<", 0, false, true) > -1)
							{
								_g823._g838(MessageTypes.ToDo, "C++11 std::array is not converted since " + OutputLanguage.Name + " does not allow fixed-size arrays for method return types or parameters:");
							}

							// A line holding static_assert is commented out whole.
							if (StringHelpers.IndexOfWord(line, "static_assert(", 0, false, true) > -1 || StringHelpers.IndexOfWord(line, "static_assert (", 0, false, true) > -1)
							{
								line = CodeHelpers.CommentOut(line);
								_g823._g838(MessageTypes.ToDo, "There is no equivalent in " + OutputLanguage.Name + " to 'static_assert':");
							}

							// "inline namespace N" becomes "namespace N", with a to-do note.
							int inlineIndex = StringHelpers.IndexOfWord(line, "inline namespace ", 0, false, true);
							if (inlineIndex > -1)
							{
								line = line.Remove(inlineIndex, "inline ".Length);
								_g823._g838(MessageTypes.ToDo, "There is no equivalent in " + OutputLanguage.Name + " to 'inline' namespaces:");
								_g823._g844();
							}

							// Only the first alignas(...) on the line is removed. alignof only
							// gets a note and stays.
							int alignasIndex = StringHelpers.IndexOfWord(line, "alignas(", 0, false, true);
							if (alignasIndex > -1)
							{
								int openIndex = line.IndexOf('(', alignasIndex);
								int closeIndex = StringHelpers.GetClosingIndex(line, openIndex, ArgumentGrouping.Round);
								if (closeIndex > -1)
								{
									line = line.Remove(alignasIndex, 1 + closeIndex - alignasIndex);
									_g823._g838(MessageTypes.ToDo, "There is no equivalent in " + OutputLanguage.Name + " to 'alignas':");
									_g823._g844();
								}
							}

							int alignofIndex = StringHelpers.IndexOfWord(line, "alignof(", 0, false, true);
							if (alignofIndex > -1)
							{
								int openIndex = line.IndexOf('(', alignofIndex);
								int closeIndex = StringHelpers.GetClosingIndex(line, openIndex, ArgumentGrouping.Round);
								if (closeIndex > -1)
								{
									_g823._g838(MessageTypes.ToDo, "There is no equivalent in " + OutputLanguage.Name + " to 'alignof':");
								}
							}

							//Remove C++/CLI tracking reference operators:
							StringHelpers.ReplaceAll(ref line, " =% ", " = ", true);
							StringHelpers.ReplaceAll(ref line, " =%", " = ", true);
							StringHelpers.ReplaceAll(ref line, " = % ", " = ", true);
							StringHelpers.ReplaceAll(ref line, " = %", " = ", true);
							StringHelpers.ReplaceAll(ref line, "(%", "(", true);
							StringHelpers.ReplaceAll(ref line, "( %", "(", true);
							StringHelpers.ReplaceAll(ref line, ",%", ",", true);
							StringHelpers.ReplaceAll(ref line, ", %", ", ", true);

							StringHelpers.ReplaceAll(ref line, " =& ", " = &", true);
							StringHelpers.ReplaceAll(ref line, " =&", " = &", true);

							// Spaces around "->" and after "::" are removed, so the '::' scan
							// below and the operator-call rewrite see "a->b" and "A::b".
							StringHelpers.ReplaceAll(ref line, "-> ", "->", true, false, true);
							StringHelpers.ReplaceAll(ref line, " ->", "->", true, false, true);

							StringHelpers.ReplaceAll(ref line, ":: ", "::", true, false, true);

							//Leading '::' refers to the global namespace:
							int scopeIndex = -1;
							// A '::' is global at the start of the line, after _g1560._g1614, or
							// after a character for which StringHelpers.IsIdentifierStart and char.IsDigit both
							// fail. '_', '>' and ']' end qualifiers and do not count. A ')' counts
							// only when its matching '(' follows such a character. VB gets
							// "Global.", C# the TempGlobalMarker placeholder, and Java drops the '::'.
							while ((scopeIndex = StringHelpers.IndexOf(line, "::", scopeIndex + 1, false, true)) > -1)
							{
								bool isGlobal = false;

								bool removeSpace = false;

								if (scopeIndex == 0)
								{
									isGlobal = true;
								}
								else if (StringHelpers.EndsWithKeyword(line.Substring(0, scopeIndex).TrimEnd(), _g1560._g1614))
								{
									isGlobal = true;
								}
								else
								{
									char prevchar = StringHelpers.PreviousNonSpaceChar(line, scopeIndex - 1);
									if (!StringHelpers.IsIdentifierStart(prevchar) && !char.IsDigit(prevchar))
									{
										if (prevchar == ')')
										{
											int lastClosingIndex = line.LastIndexOf(')', scopeIndex - 1);
											int matchingOpener = StringHelpers.GetOpeningIndex(line, lastClosingIndex, ArgumentGrouping.Round);

											if (matchingOpener > -1 && matchingOpener > 0)
											{
												char beforeOpener = StringHelpers.PreviousNonSpaceChar(line, matchingOpener - 1);
												if (!StringHelpers.IsIdentifierStart(beforeOpener) && !char.IsDigit(beforeOpener))
												{
													isGlobal = true;
												}
											}
										}
										else if (prevchar != '_' && prevchar != '>' && prevchar != ']')
										{
											isGlobal = true;
										}
									}
									else if (Char.IsWhiteSpace(line[scopeIndex - 1]))
									{
										// A '::' after a name, with spaces before it, loses one
										// space each time it is matched: "A ::B" becomes "A::B".
										removeSpace = true;
									}
								}

								if (isGlobal)
								{
									if (OutputLanguage.Language == CodeType.VBCode)
									{
										StringHelpers.ReplaceRange(ref line, scopeIndex, 2, "Global.");
									}
									else if (OutputLanguage.Language == CodeType.CSharpCode)
									{
										StringHelpers.ReplaceRange(ref line, scopeIndex, 2, TempGlobalMarker + ".");
									}
									else if (OutputLanguage.Language == CodeType.JavaCode)
									{
										StringHelpers.ReplaceRange(ref line, scopeIndex, 2, "");
									}
								}
								else if (removeSpace)
								{
									StringHelpers.ReplaceRange(ref line, scopeIndex - 1, 1, "");
								}
							}

							if (line.IndexOf(':') > -1)
							{
								// Spaces after "::" before '~' or '!' are removed, so "A:: ~A"
								// becomes "A::~A".
								StringHelpers.ReplaceAll(ref line, ":: ~", "::~", true, false, true);
								StringHelpers.ReplaceAll(ref line, "::~ ", "::~", true, false, true);
								StringHelpers.ReplaceAll(ref line, ":: !", "::!", true, false, true);
								StringHelpers.ReplaceAll(ref line, "::! ", "::!", true, false, true);
							}

							StringHelpers.ReplaceWord(ref line, _g1560._g1630 + "~", _g1560._g1630 + " ~", false, false, true);
							StringHelpers.ReplaceWord(ref line, _g1560._g1630 + "!", _g1560._g1630 + " !", false, false, true);

							bool isOperatorMethod = LineScanner.IsMethodImplementation(line, lines, currentLine) && DeclarationReader.IsOperatorDeclaration(line, "", true);

							// Calls written as "a.operator [](i)", "p->operator [](i)" or
							// "T::operator [](i)" become "a[i]", "p[i]" and "T[i]". In operator
							// method definitions nothing is rewritten. A match whose previous
							// non-space character is not '.', '>' or ':' is passed over.
							if (line.IndexOf(_g1560._g1604, StringComparison.Ordinal) > -1)
							{
								foreach (char symbol in OperatorSymbols)
								{
									StringHelpers.ReplaceAll(ref line, _g1560._g1604 + symbol, _g1560._g1604 + " " + symbol, false, false, true);
								}

								if (!isOperatorMethod)
								{
									int operatorIndex = -1;
									while ((operatorIndex = StringHelpers.IndexOf(line, "operator []", operatorIndex + 1, false, true)) > 0)
									{
										char prev = StringHelpers.PreviousNonSpaceChar(line, operatorIndex - 1);
										switch (prev)
										{
											case '.':
											case '>':
											case ':':
												break;
											default:
												continue;
										}

										int bracketCloseIndex = line.IndexOf(']', operatorIndex);

										if (bracketCloseIndex < line.Length - 1 && StringHelpers.NextNonSpaceChar(line, bracketCloseIndex + 1) == '(')
										{
											int openParenIndex = line.IndexOf('(', bracketCloseIndex + 1);
											int closeParenIndex = StringHelpers.GetClosingIndex(line, openParenIndex, ArgumentGrouping.Round);

											if (closeParenIndex > -1)
											{
												string argument = StringHelpers.GetInnerText(line, openParenIndex, closeParenIndex).Trim();

												if (prev == '>')
												{
													int accessIndex = line.LastIndexOf("->", operatorIndex);

													if (accessIndex > -1)
													{
														StringHelpers.ReplaceRange(ref line, accessIndex, 1 + closeParenIndex - accessIndex, "[" + argument + "]");
													}
												}
												else if (prev == '.')
												{
													int accessIndex = line.LastIndexOf('.', operatorIndex);
													StringHelpers.ReplaceRange(ref line, accessIndex, 1 + closeParenIndex - accessIndex, "[" + argument + "]");
												}
												else if (prev == ':')
												{
													int accessIndex = line.LastIndexOf("::", operatorIndex);

													if (accessIndex > -1)
													{
														StringHelpers.ReplaceRange(ref line, accessIndex, 1 + closeParenIndex - accessIndex, "[" + argument + "]");
													}
												}
											}
										}
									}
								}
							}

							// Outside operator definitions, "x::default[i]" and "x->default[i]"
							// lose "::default" or "->default", which leaves "x[i]".
							if (!isOperatorMethod)
							{
								int defaultIndex = -1;
								while ((defaultIndex = StringHelpers.IndexOf(line, "default[", defaultIndex + 1, false, true)) > 0)
								{
									if (line.Substring(0, defaultIndex).EndsWith("::") || line.Substring(0, defaultIndex).EndsWith("->"))
									{
										line = line.Remove(defaultIndex - 2, 2 + "default".Length);
									}
								}
							}

							// Spaces after '.' are removed unless the line holds "...": "a. b"
							// becomes "a.b".
							if (StringHelpers.IndexOf(line, ". ", 0, false, true) > -1 && !line.Contains("..."))
							{
								StringHelpers.ReplaceAll(ref line, ". ", ".", true, false, true);
							}

							line = line.Replace(TempImmunityMarker, "");
							// The Managed C++ 2003 type words marked in the first pass (so they were
							// not taken for C++/CLI there) become "ref class", "value struct", ...
							line = line.Replace("temp2003", "");
						}
					}
				}
				// Every line not dropped by "ignore" reaches here. Lines that skipped the
				// converters are written unchanged.
				_g823._g833(result);

				if (result.Length == 0)
				{
					result.Append(line);
				}
				else
				{
					result.Append(StringHelpers.NewLine + line);
				}

				if (comment.Length > 0)
				{
					result.Append(" //" + comment);
					comment = "";
				}
			}
			catch
			{
				// A failing line is written as last stored in _g823._g843, after a to-do note.
				_g823._g830 = false;
				_g823._g839(result, MessageTypes.ToDo, "The following line could not be converted:");
				result.Append(StringHelpers.NewLine + _g823._g843);
			}
		}

		if (CleanupOptions.WriteTraceFiles)
		{
			System.IO.File.Delete(errorFile);
		}

		return result.ToString();
	}

	/// <summary>
	/// Applies the recorded typedefs with the last ReplaceTypedefs flag set to true and ignores any
	/// inserted lines. It then strips the temporary suffix left on a macro's own name.
	/// </summary>
	private static void ProcessDeclarations(ref string line)
	{
		bool foundMatch;
		List<string> insertLines;
		declarationHandler.ReplaceTypedefs(ref line, variableNames, out insertLines, out foundMatch, false, true);

		line = line.Replace("DorbevoTempFlag_", "");
	}

	/// <summary>
	/// Turns a parenthesised pointer or reference to an array into a plain array: "int (*p)[4];"
	/// becomes "int p[4];". It acts only when the text before '(' passes
	/// CodeHelpers.IsQualifiedName and the ']' ends the line or is followed by ';' or '='. The
	/// three removals run right to left, so the earlier indexes stay valid.
	/// </summary>
	private static void FixPointerToArrayDeclaration(ref string line)
	{
		int index = StringHelpers.IndexOf(line, ")[", 0, false, true);
		if (index == -1)
		{
			index = StringHelpers.IndexOf(line, ") [", 0, false, true);
		}

		if (index == -1)
		{
			return;
		}

		int openIndex = StringHelpers.GetOpeningIndex(line, index, ArgumentGrouping.Round);
		if (openIndex > -1)
		{
			char c = StringHelpers.NextNonSpaceChar(line, openIndex + 1);
			if (c == '&' || c == '*')
			{
				int bracketIndex = line.IndexOf('[', index);
				int closerBracket = StringHelpers.GetClosingIndex(line, bracketIndex, ArgumentGrouping.Square);

				if (closerBracket > -1)
				{
					char next = closerBracket == line.Length - 1 ? '\0' : StringHelpers.NextNonSpaceChar(line, closerBracket + 1);
					if (next != '\0' && next != ';' && next != '=')
					{
						return;
					}

					string beforeParen = line.Substring(0, openIndex).Trim();
					if (CodeHelpers.IsQualifiedName(beforeParen))
					{
						line = line.Remove(index, 1);
						int pointerIndex = line.IndexOf(c, openIndex + 1);
						line = line.Remove(pointerIndex, 1);
						line = line.Remove(openIndex, 1);
						StringHelpers.CollapseSpaces(ref line);
					}
				}
			}
		}
	}

	/// <summary>
	/// First, each BraceInitializerTag before a '{' is removed and its braced list wrapped in
	/// parentheses: "T" + tag + "{1, 2}" becomes "T({1, 2})". In the second loop, a wrapped '{' is
	/// found again, but it now follows '(' and is left alone.
	/// </summary>
	private static void WrapBraceInitializers(ref string line)
	{
		int tagIndex = -1;
		while ((tagIndex = line.IndexOf(BraceInitializerTag, tagIndex + 1)) > -1)
		{
			int openCheck = tagIndex + BraceInitializerTag.Length;
			if (openCheck < line.Length && StringHelpers.NextNonSpaceChar(line, openCheck) == '{')
			{
				int open = line.IndexOf('{', openCheck);
				int close = StringHelpers.GetClosingIndex(line, open, ArgumentGrouping.Curly);

				if (close > -1)
				{
					line = line.Insert(close + 1, ")");
					line = line.Insert(open, "(");
					line = line.Remove(tagIndex, BraceInitializerTag.Length);
				}
			}
		}

		int index = -1;

		// Inside each parenthesised group, a '{' right after a character passing StringHelpers.IsIdentifierStart, a
		// digit or '_' is wrapped the same way. Groups with "struct" from the '(' onward are left
		// alone.
		while ((index = StringHelpers.IndexOf(line, '(', index + 1, false)) > -1)
		{
			int closingParen = StringHelpers.GetClosingIndex(line, index, ArgumentGrouping.Round);
			int braceIndex = index + 1;

			while ((braceIndex = StringHelpers.IndexOf(line, '{', braceIndex + 1, false)) > -1 && braceIndex < closingParen)
			{
				char prev = StringHelpers.PreviousNonSpaceChar(line, braceIndex - 1);
				if (StringHelpers.IsIdentifierStart(prev) || char.IsDigit(prev) || prev == '_')
				{
					if (StringHelpers.IndexOfWord(line, "struct", index, false, true) > -1)
					{
						break;
					}

					int closingBrace = StringHelpers.GetClosingIndex(line, braceIndex, ArgumentGrouping.Curly);
					if (closingBrace > -1 && closingBrace < closingParen)
					{
						line = line.Insert(closingBrace + 1, ")");
						line = line.Insert(braceIndex, "(");
					}
				}
			}
		}
	}

	/// <summary>
	/// Rewrites access words. A pair of _g1560._g1606 or _g1560._g1608 with _g1560._g1609 before
	/// ':' becomes "internal:" or "protected internal:". The _g1560._g1608/_g1560._g1606 pair gets
	/// a to-do note and becomes "protected:". The first lone _g1560._g1606 that is not followed by
	/// ':' and not preceded by ':' or ',' becomes "internal"; later lone occurrences are not
	/// checked.
	/// </summary>
	private static void ConvertAccessModifiers(ref string line)
	{
		string internalReplacement = "internal";
		string protectedReplacement = "protected";

		if (line.IndexOf(':') > -1)
		{
			StringHelpers.ReplaceAll(ref line, _g1560._g1606 + " " + _g1560._g1609 + ":", internalReplacement + ":", true, false, true);
			StringHelpers.ReplaceAll(ref line, _g1560._g1609 + " " + _g1560._g1606 + ":", internalReplacement + ":", true, false, true);
			StringHelpers.ReplaceAll(ref line, _g1560._g1608 + " " + _g1560._g1609 + ":", protectedReplacement + " " + internalReplacement + ":", true, false, true);
			StringHelpers.ReplaceAll(ref line, _g1560._g1609 + " " + _g1560._g1608 + ":", protectedReplacement + " " + internalReplacement + ":", true, false, true);
		}

		if (StringHelpers.IndexOf(line, _g1560._g1608 + " " + _g1560._g1606, 0, false, true) > -1 || StringHelpers.IndexOf(line, _g1560._g1606 + " " + _g1560._g1608, 0, false, true) > -1)
		{
			_g823._g838(MessageTypes.ToDo, "The 'protected private' C++ modifier does not translate to any " + OutputLanguage.Name + " access modifier:");
			_g823._g844();

			StringHelpers.ReplaceAll(ref line, _g1560._g1608 + " " + _g1560._g1606 + ":", protectedReplacement + ":", true, false, true);
			StringHelpers.ReplaceAll(ref line, _g1560._g1606 + " " + _g1560._g1608 + ":", protectedReplacement + ":", true, false, true);
		}

		int start = StringHelpers.IndexOfWord(line, _g1560._g1606, 0, false, true);
		if (start > -1)
		{
			int afterIndex = start + _g1560._g1606.Length;
			if (afterIndex < line.Length && StringHelpers.NextNonSpaceChar(line, afterIndex) != ':')
			{
				bool change;
				if (start == 0)
				{
					change = true;
				}
				else
				{
					char prev = StringHelpers.PreviousNonSpaceChar(line, start - 1);
					if (prev != ':' && prev != ',')
					{
						change = true;
					}
					else
					{
						change = false;
					}
				}

				if (change)
				{
					StringHelpers.ReplaceRange(ref line, start, _g1560._g1606.Length, internalReplacement);
				}
			}
		}
	}

	/// <summary>
	/// Joins each directive ending in '\' with the following lines, dropping each backslash and
	/// marking the absorbed lines "ignore". For example, "#define A 1 + \" followed by "2" gives
	/// "#define A 1 + 2" and "ignore". Block comments are then cut from the joined text. The last
	/// line of the list is never examined.
	/// </summary>
	internal static void JoinContinuedDirectives(List<string> lines)
	{
		int index = -1;
		while (index < lines.Count - 1)
		{
			index++;

			if (index < lines.Count - 1 && lines[index].TrimStart().StartsWith("#", StringComparison.Ordinal))
			{
				lines[index] = CodeHelpers.NormalizeDirective(lines[index]);
				if (lines[index].TrimEnd().EndsWith("\\", StringComparison.Ordinal))
				{
					//Join the continued directive lines:
					int joinIndex = index;
					while (joinIndex < lines.Count - 1 && lines[index].TrimEnd().EndsWith("\\", StringComparison.Ordinal))
					{
						int backslashIndex = lines[index].LastIndexOf('\\');
						joinIndex++;
						lines[index] = lines[index].Substring(0, backslashIndex) + lines[joinIndex];
						lines[joinIndex] = "ignore";
					}

					//Remove block comments from the joined line:
					int commentStart = -1;

					while ((commentStart = StringHelpers.IndexOf(lines[index], "/*", commentStart + 1, false, true)) > -1)
					{
						int commentEnd = lines[index].IndexOf("*/", commentStart);
						if (commentEnd > -1)
						{
							lines[index] = lines[index].Substring(0, commentStart) + lines[index].Substring(commentEnd + 2);
						}
					}
				}
			}
		}
	}

	/// <summary>
	/// Rewrites common library and compiler-specific forms on one line: BOOST_FOREACH, shared
	/// pointers, qualified C++/CLI names, predefined macros, __box, __identifier, lists holding
	/// only _g1560._g1631, endl, NULL, TRUE and FALSE, reversed null comparisons and new(nothrow).
	/// Several predefined macros only get a to-do note and stay.
	/// </summary>
	private static void ConvertCommonConstructs(ref string line)
	{
		if (line.TrimStart().StartsWith("BOOST_FOREACH("))
		{
			int start = line.IndexOf('(');
			int closingParen = StringHelpers.GetClosingIndex(line, start, ArgumentGrouping.Round);
			// BOOST_FOREACH(x, v) becomes "for (x : v)" only when its parentheses close the line
			// and hold exactly two arguments.
			if (closingParen == line.Length - 1)
			{
				string argumentText = StringHelpers.GetInnerText(line, start, closingParen).Trim();
				string[] parts = StringHelpers.SplitArguments(argumentText, ',');
				if (parts.Length == 2)
				{
					line = StringHelpers.GetIndent(line) + "for (" + parts[0].Trim() + " : " + parts[1].Trim() + ")";
				}
			}
		}

		foreach (string prefix in SharedPointerPrefixes)
		{
			int index = -1;
			while ((index = StringHelpers.IndexOfWord(line, prefix, index + 1, false, true)) > -1)
			{
				int endIndex = index + prefix.Length;
				if (StringHelpers.NextNonSpaceChar(line, endIndex) == '<')
				{
					int opener = line.IndexOf('<', endIndex);
					int closer = StringHelpers.GetTemplateClosingIndex(line, opener);
					if (closer > -1)
					{
						string typeArgument = StringHelpers.GetInnerText(line, opener, closer).Trim();
						// For example, "std::shared_ptr<Foo> p" becomes "Foo* p".
						StringHelpers.ReplaceRange(ref line, index, 1 + closer - index, typeArgument + "*");
					}
				}
			}
		}

		foreach (string prefix in MakeSharedPrefixes)
		{
			int index = -1;
			while ((index = StringHelpers.IndexOfWord(line, prefix, index + 1, false, true)) > -1)
			{
				int endIndex = index + prefix.Length;
				if (StringHelpers.NextNonSpaceChar(line, endIndex) == '<')
				{
					int opener = line.IndexOf('<', endIndex);
					int closer = StringHelpers.GetTemplateClosingIndex(line, opener);
					if (closer > -1)
					{
						string typeArgument = StringHelpers.GetInnerText(line, opener, closer).Trim();
						StringHelpers.ReplaceRange(ref line, index, 1 + closer - index, "new " + typeArgument);
					}
				}
			}
		}

		// A (string) cast directly before a literal is dropped, and an S prefix on a literal is
		// removed further down.
		StringHelpers.ReplaceAll(ref line, "(string)\"", "\"", true, false, false);
		StringHelpers.ReplaceAll(ref line, "* *", "**", true);
		StringHelpers.ReplaceWord(ref line, "new struct ", "new ", true, false, true);
		StringHelpers.ReplaceWord(ref line, "new class ", "new ", true, false, true);
		StringHelpers.ReplaceWord(ref line, "cli::pin_ptr", "pin_ptr", true, false, true);
		StringHelpers.ReplaceWord(ref line, "cli::array", "array", true, false, true);
		StringHelpers.ReplaceWord(ref line, "cli::safe_cast", "safe_cast", true, false, true);
		StringHelpers.ReplaceWord(ref line, "std::array", "array", true, false, true);

		if (line.Contains("__"))
		{
			if (StringHelpers.IndexOfWord(line, "__LINE__", 0, false, true) > -1)
			{
				_g823._g838(MessageTypes.ToDo, "There is no direct equivalent in " + OutputLanguage.Name + " to the C++ __LINE__ macro:");
			}

			if (StringHelpers.IndexOfWord(line, "__FILE__", 0, false, true) > -1)
			{
				_g823._g838(MessageTypes.ToDo, "There is no direct equivalent in " + OutputLanguage.Name + " to the C++ __FILE__ macro:");
			}

			if (StringHelpers.IndexOfWord(line, "__DATE__", 0, false, true) > -1)
			{
				_g823._g838(MessageTypes.ToDo, "There is no direct equivalent in " + OutputLanguage.Name + " to the C++ __DATE__ macro:");
			}

			if (StringHelpers.IndexOfWord(line, "__TIME__", 0, false, true) > -1)
			{
				_g823._g838(MessageTypes.ToDo, "There is no direct equivalent in " + OutputLanguage.Name + " to the C++ __TIME__ macro:");
			}

			if (StringHelpers.IndexOfWord(line, "__STDC__", 0, false, true) > -1)
			{
				_g823._g838(MessageTypes.ToDo, "There is no direct equivalent in " + OutputLanguage.Name + " to the C++ __STDC__ macro:");
			}

			if (StringHelpers.IndexOfWord(line, "__cplusplus", 0, false, true) > -1)
			{
				_g823._g838(MessageTypes.ToDo, "There is no direct equivalent in " + OutputLanguage.Name + " to the C++ __cplusplus macro:");
			}

			if (StringHelpers.IndexOfWord(line, "__FUNCSIG__", 0, false, true) > -1)
			{
				_g823._g838(MessageTypes.ToDo, "There is no direct equivalent in " + OutputLanguage.Name + " to the C++ __FUNCSIG__ macro:");
			}

			if (StringHelpers.IndexOfWord(line, "__FUNCTION__", 0, false, true) > -1)
			{
				if (OutputLanguage.Language == CodeType.JavaCode)
				{
					_g823._g838(MessageTypes.ToDo, "There is no direct equivalent in " + OutputLanguage.Name + " to the C++ __FUNCTION__ macro:");
				}
				else
				{
					StringHelpers.ReplaceWord(ref line, "__FUNCTION__", "System.Reflection.MethodBase.GetCurrentMethod().Name", true, false, true);
				}
			}

			//Remove the unnecessary __box keyword:
			StringHelpers.ReplaceWord(ref line, "__box ", "", true, false, true);
			int boxIndex = -1;
			// __box(x) becomes x. The ')' is removed first and then the six characters of
			// "__box(", so the earlier index stays valid.
			while ((boxIndex = StringHelpers.IndexOfWord(line, "__box(", boxIndex + 1, false, true)) > -1)
			{
				int openIndex = boxIndex + 5;
				int closeIndex = StringHelpers.GetClosingIndex(line, openIndex, ArgumentGrouping.Round);

				line = line.Remove(closeIndex, 1);
				line = line.Remove(boxIndex, 6);
			}

			//Convert __identifier(x) to @x:
			int identifierIndex = -1;
			// __identifier(x) becomes "@x": both parentheses are removed, and then the word is
			// replaced by '@'.
			while ((identifierIndex = StringHelpers.IndexOf(line, "__identifier", identifierIndex + 1, false, true)) > -1)
			{
				if (StringHelpers.NextNonSpaceChar(line, identifierIndex + "__identifier".Length) == '(')
				{
					int start = line.IndexOf('(', identifierIndex);
					int end = StringHelpers.GetClosingIndex(line, start, ArgumentGrouping.Round);

					if (end > -1)
					{
						line = line.Remove(end, 1);
						line = line.Remove(start, 1);
						line = line.Remove(identifierIndex, "__identifier".Length);
						line = line.Insert(identifierIndex, "@");
					}
				}
			}
		}

		StringHelpers.ReplaceAll(ref line, _g1560._g1601 + " " + _g1560._g1584 + " ", _g1560._g1637 + " ", true, false, OutputLanguage.Language != CodeType.VBCode);

		// Only a line that starts with "typename " at column 0 has it removed, and then everywhere
		// on the line.
		if (line.StartsWith("typename ", StringComparison.Ordinal))
		{
			StringHelpers.ReplaceAll(ref line, "typename ", "", false);
		}

		StringHelpers.ReplaceWord(ref line, "__" + _g1560._g1619, _g1560._g1635, true, false, true);
		StringHelpers.ReplaceWord(ref line, _g1560._g1619, _g1560._g1635, true, false, true);
		StringHelpers.ReplaceWord(ref line, "S\"", "\"", true, false, true);

		if (line.IndexOf('(') > -1)
		{
			string voidArgument = "(" + _g1560._g1631 + ")";

			StringHelpers.ReplaceAll(ref line, "( " + _g1560._g1631 + " )", voidArgument, true, false, true);
			int voidIndex = -1;

			// For a list holding only _g1560._g1631, the whole group is removed after '=', '(' or
			// ','. Otherwise only the word goes, which leaves "()"; "f(X)" with X as _g1560._g1631
			// becomes "f()".
			while ((voidIndex = StringHelpers.IndexOf(line, voidArgument, voidIndex + 1, false, true)) > -1)
			{
				if (voidIndex > 0)
				{
					char c = StringHelpers.PreviousNonSpaceChar(line, voidIndex - 1);
					if (c == '=' || c == '(' || c == ',')
					{
						line = line.Remove(voidIndex, voidArgument.Length);
					}
					else
					{
						line = line.Remove(voidIndex + 1, voidArgument.Length - 2);
					}
				}
			}
		}

		// endl becomes ControlChars.Lf for VB and a "\n" literal otherwise.
		if (OutputLanguage.Language == CodeType.VBCode)
		{
			StringHelpers.ReplaceWord(ref line, "endl", "ControlChars.Lf", true, false, true);
		}
		else
		{
			StringHelpers.ReplaceWord(ref line, "endl", "\"\\n\"", true, false, true);
		}

		if (OutputLanguage.Language == CodeType.VBCode)
		{
			StringHelpers.ReplaceWord(ref line, "null", "Nothing", true, false, true);
		}

		// NULL, nullptr and __nullptr become _g1560._g1634; TRUE and FALSE become 1 and 0; OR and
		// AND become '|' and '&'.
		StringHelpers.ReplaceWord(ref line, "NULL", _g1560._g1634, true, false, true);
		StringHelpers.ReplaceWord(ref line, "TRUE", "1", true, false, true);
		StringHelpers.ReplaceWord(ref line, "FALSE", "0", true, false, true);
		StringHelpers.ReplaceWord(ref line, "OR", "|", true, false, true);
		StringHelpers.ReplaceWord(ref line, "AND", "&", true, false, true);
		StringHelpers.ReplaceWord(ref line, "nullptr", _g1560._g1634, true, false, true);
		StringHelpers.ReplaceWord(ref line, "__nullptr", _g1560._g1634, true, false, true);
		StringHelpers.ReplaceWord(ref line, "gcnew ", _g1560._g1637 + " ", true, false, true);
		StringHelpers.ReplaceWord(ref line, "gcnew(", _g1560._g1637 + "(", true, false, true);

		//Reverse comparisons of the form 'null == x':
		if (line.Contains("=="))
		{
			// With N as _g1560._g1634, "N == p" becomes "p == N". The text from after N through
			// the token that StringHelpers.TokenAfter gives after "==" is removed, then that token and " == "
			// go in front of N.
			int nullIndex = -1;

			while ((nullIndex = StringHelpers.IndexOfWord(line, _g1560._g1634, nullIndex + 1, false, true)) > -1)
			{
				int afterNull = nullIndex + _g1560._g1634.Length;
				if (afterNull < line.Length && line.Substring(afterNull).TrimStart().StartsWith("==", StringComparison.Ordinal))
				{
					int operatorIndex = line.IndexOf("==", afterNull);

					string token = StringHelpers.TokenAfter(line, operatorIndex + 1, true, true).Trim();

					int tokenIndex = line.IndexOf(token, operatorIndex + 1, StringComparison.Ordinal);
					int comparisonEnd = tokenIndex + token.Length;
					line = line.Remove(afterNull, comparisonEnd - afterNull);

					line = line.Insert(nullIndex, token + " == ");
				}
			}
		}

		if (line.IndexOf('(') > -1 && StringHelpers.IndexOfWord(line, "nothrow", 0, false, true) > -1)
		{
			StringHelpers.ReplaceWord(ref line, "new ( nothrow )", _g1560._g1637 + " ", true, false, true);
			StringHelpers.ReplaceWord(ref line, "new (nothrow)", _g1560._g1637 + " ", true, false, true);
			StringHelpers.ReplaceWord(ref line, "new( nothrow )", _g1560._g1637 + " ", true, false, true);
			StringHelpers.ReplaceWord(ref line, "new(nothrow)", _g1560._g1637 + " ", true, false, true);
			StringHelpers.CollapseSpaces(ref line);
		}
	}

	/// <summary>
	/// Handles the first __declspec(...) on the line. The space after its ')' is removed first and
	/// fullRange is measured afterwards, so removing fullRange takes that space too. When no case
	/// matches, "__declspec(dllexport) void f();" becomes "void f();" with a warning.
	/// </summary>
	private static void ConvertDeclspec(ref string line, StringBuilder result)
	{
		int declspecIndex = StringHelpers.IndexOfWord(line, "__declspec", 0, false, true);
		if (declspecIndex > -1 && StringHelpers.NextNonSpaceChar(line, declspecIndex + "__declspec".Length) == '(')
		{
			int openIndex = line.IndexOf('(', declspecIndex);
			int closeIndex = StringHelpers.GetClosingIndex(line, openIndex, ArgumentGrouping.Round);

			if (closeIndex > -1)
			{
				if (closeIndex + 1 < line.Length && line[closeIndex + 1] == ' ')
				{
					line = line.Remove(closeIndex + 1, 1);
				}

				bool foundMatch = false;

				int fullRange = 1 + closeIndex - declspecIndex;

				string command = StringHelpers._g1241(line.Substring(openIndex + 1));
				// dllimport becomes a [DllImport(<dll file name>)] attribute with a to-do note.
				// This happens only on a ';'-ended line that
				// DeclarationReader.IsOperatorDeclaration accepts once the __declspec is removed;
				// otherwise the warning path below removes the __declspec.
				if (command == "dllimport")
				{
					if (line.EndsWith(";", StringComparison.Ordinal))
					{
						string withoutDeclspec = line.Remove(declspecIndex, fullRange);
						if (DeclarationReader.IsOperatorDeclaration(withoutDeclspec, "", false))
						{
							if (OutputLanguage.Language == CodeType.JavaCode)
							{
								_g823._g838(MessageTypes.ToDo, "Enter the dll name in the loadLibrary call for the dll containing this method:");
							}
							else
							{
								_g823._g838(MessageTypes.ToDo, "Enter the dll name in the following attribute:");
							}
							_g823._g844();

							if (StringHelpers.IndexOfWord(line, _g1560._g1617, 0, false, true) > -1)
							{
								line = StringHelpers.GetIndent(line) + "[DllImport(<dll file name>)]" + withoutDeclspec.TrimStart();
							}
							else
							{
								line = StringHelpers.GetIndent(line) + "[DllImport(<dll file name>)]" + _g1560._g1617 + " " + withoutDeclspec.TrimStart();
							}

							foundMatch = true;
						}
					}
				}
				else if (command == _g1560._g1607)
				{
					// This form records getter, setter and property name for RenamePropertyAccessors, and the line
					// is dropped. Spaces in the accessor list are removed, so "get = GetX" matches
					// as "get=GetX".
					string propertyName = StringHelpers._g1246(line.TrimEnd(';', ' ', ']', '['));
					if (propertyName.Length > 0)
					{
						int start = line.IndexOf('(', openIndex + 1);
						string accessors = StringHelpers.GetInnerText(line, start, ArgumentGrouping.Round).Replace(" ", "");

						int getIndex = accessors.IndexOf("get=", StringComparison.Ordinal);
						int putIndex = accessors.IndexOf("put=", StringComparison.Ordinal);
						if (getIndex > -1 || putIndex > -1)
						{
							string getterName;
							if (getIndex > -1)
							{
								getterName = StringHelpers._g1241(accessors.Substring(getIndex + "get=".Length));
							}
							else
							{
								getterName = "";
							}

							string setterName;
							if (putIndex > -1)
							{
								setterName = StringHelpers._g1241(accessors.Substring(putIndex + "put=".Length));
							}
							else
							{
								setterName = "";
							}

							properties.Add(new PropertyAccessors(getterName, setterName, propertyName));

							foundMatch = true;

							line = "ignore";
						}
					}
				}
				else if (command == "deprecated")
				{
					// "__declspec(deprecated("use g")) void f();" becomes "[Obsolete("use g")]void
					// f();". With no inner parentheses, the attribute is "[Obsolete()]".
					foundMatch = true;
					int argumentIndex = line.IndexOf('(', openIndex + 1);
					string argument;
					if (argumentIndex > -1 && argumentIndex < closeIndex)
					{
						argument = StringHelpers.GetInnerText(line, argumentIndex, ArgumentGrouping.Round).Trim();
					}
					else
					{
						argument = "";
					}

					line = StringHelpers.GetIndent(line) + "[Obsolete(" + argument + ")]" + line.Remove(declspecIndex, fullRange);
				}

				if (!foundMatch)
				{
					_g823._g843 = line;
					line = line.Remove(declspecIndex, fullRange);
					_g823._g838(MessageTypes.Warning, "Most '__declspec' modifiers cannot be converted to " + OutputLanguage.Name + ".");
					_g823._g844();
				}
			}
		}
	}

	/// <summary>
	/// Classifies one line against the brace structure and the next line. usingBrace asks the
	/// caller to join the line with nextLine. firstBrace is the index of the last character to
	/// keep, the rest being split onto a new line. unclosedBrace is a '{' whose '}' is not on the
	/// line. Lines that are only braces just push or pop braceIndents. The line itself may change:
	/// a leading comma dropped, a trailing comma added, or BraceInitializerTag inserted.
	/// </summary>
	internal static void ClassifyBraceLine(ref string line, string nextLine, Stack<string> braceIndents, bool inMethodBody, out bool usingBrace, out int firstBrace, out int unclosedBrace)
	{
		usingBrace = false;
		firstBrace = -1;
		unclosedBrace = -1;

		string trimmed = line.TrimStart();

		if (trimmed == "{")
		{
			braceIndents.Push(StringHelpers.GetIndent(line));
			return;
		}

		if (trimmed == "}" || trimmed == "};")
		{
			if (braceIndents.Count > 0)
			{
				braceIndents.Pop();
			}
			return;
		}

		// A line that starts with '{' and holds more is split right after that brace: "{ a = 1;"
		// keeps "{".
		if (trimmed.StartsWith("{", StringComparison.Ordinal))
		{
			braceIndents.Push(StringHelpers.GetIndent(line));
			firstBrace = line.IndexOf('{');
			return;
		}

		// "}; x" is split after the ';' and "} else" right after the '}', while "} while" goes on
		// to the checks below.
		if (trimmed.StartsWith("};", StringComparison.Ordinal))
		{
			if (braceIndents.Count > 0)
			{
				braceIndents.Pop();
			}
			firstBrace = line.IndexOf('}') + 1;
			return;
		}

		if (trimmed.StartsWith("}", StringComparison.Ordinal))
		{
			if (braceIndents.Count > 0)
			{
				braceIndents.Pop();
			}

			if (!line.Replace(" ", "").StartsWith("}while", StringComparison.Ordinal))
			{
				firstBrace = line.IndexOf('}');
				return;
			}
		}

		if (inMethodBody)
		{
			// A leading comma is dropped here. It was already added to the end of the previous
			// line by the check below, which ran while that line was current and this one was
			// nextLine.
			if (trimmed.StartsWith(",", StringComparison.Ordinal))
			{
				line = StringHelpers.GetIndent(line) + line.TrimStart().TrimStart(',', ' ');
			}

			int closerIndex = StringHelpers.IndexOf(line, '}', 0, false);
			int openerIndex = StringHelpers.IndexOf(line, '{', 0, false);
			bool isListInitializer;
			if (closerIndex > -1 && (openerIndex == -1 || openerIndex > closerIndex || line.LastIndexOf('(', openerIndex) < line.LastIndexOf(')', openerIndex) && IsBlockOpener(line.Substring(0, openerIndex).TrimEnd(), out isListInitializer)))
			{
				// closerIndex - 1 makes the '}' the first character of the remainder, so it lands
				// on a line of its own. So does one after a first '{' that opens a block behind a
				// ')' ("if (x) { y; }"); after any other first '{' (an initializer list, a list in
				// parentheses, "else {", "do {") the line is left to the scan below, as outside a
				// method body.
				firstBrace = closerIndex - 1;
				return;
			}

			// A line ending with a comma is neither joined nor split. The exception is a line that
			// starts with '[' where StringHelpers.IsInsideBrackets holds for its final character.
			if (trimmed.EndsWith(",", StringComparison.Ordinal))
			{
				if (!trimmed.StartsWith("[", StringComparison.Ordinal) || !StringHelpers.IsInsideBrackets(trimmed, trimmed.Length - 1, ArgumentGrouping.Square))
				{
					return;
				}
			}
			else if (nextLine.StartsWith("}", StringComparison.Ordinal))
			{
				return;
			}

			if (nextLine.StartsWith(",", StringComparison.Ordinal))
			{
				line = line + ",";
				return;
			}
		}

		int placement = 0;
		bool matched = false;
		// The first word picks a rule. _g1560._g1575, _g1560._g1624 and _g1560._g1585, and
		// _g1560._g1577 unless _g1560._g1592 follows it, split right after the word.
		// _g1560._g1592, _g1560._g1587, _g1560._g1633, _g1560._g1620, _g1560._g1569, and
		// _g1560._g1577 followed by _g1560._g1592, split after their parenthesised part.
		string firstToken = StringHelpers._g1241(trimmed);

		if (firstToken == _g1560._g1575)
		{
			placement = _g1560._g1575.Length;
		}
		else if (firstToken == _g1560._g1624)
		{
			placement = _g1560._g1624.Length;
		}
		else if (firstToken == _g1560._g1585)
		{
			placement = _g1560._g1585.Length;
		}
		else if (firstToken == _g1560._g1577)
		{
			if (StringHelpers.StartsWithKeyword(trimmed.Substring(_g1560._g1577.Length).TrimStart(), _g1560._g1592, false, true))
			{
				matched = true;
			}
			else
			{
				placement = _g1560._g1577.Length;
			}
		}
		else if (firstToken == _g1560._g1592 || firstToken == _g1560._g1587 || firstToken == _g1560._g1633 || firstToken == _g1560._g1620 || firstToken == _g1560._g1569)
		{
			matched = true;
		}
		else if (DeclarationReader.IsTemplateHeader(line))
		{
			// For a template header the split goes after its closing '>' and any clauses
			// introduced by _g1560._g1632, with their comma-separated lists. usingBrace is set
			// when the angle brackets or a clause do not finish on this line, or when nextLine
			// starts another _g1560._g1632 clause.
			int indexOpener = line.IndexOf('<');

			int indexCloser = StringHelpers.GetTemplateClosingIndex(line, indexOpener);
			if (indexCloser == -1)
			{
				usingBrace = true;
				return;
			}

			// A header whose '>' ends the line is not split. It asks for a join only when the next
			// line starts a _g1560._g1632 clause.
			if (indexCloser == line.Length - 1)
			{
				if (nextLine.StartsWith(_g1560._g1632 + " ", StringComparison.Ordinal))
				{
					usingBrace = true;
				}
				return;
			}

			int index = indexCloser + 1;

			while (line.Substring(index).TrimStart().StartsWith(_g1560._g1632 + " ", StringComparison.Ordinal))
			{
				int keywordIndex = line.IndexOf(_g1560._g1632, index, StringComparison.Ordinal);
				int colonIndex = line.IndexOf(':', keywordIndex);

				if (colonIndex == -1)
				{
					usingBrace = true;
					return;
				}

				index = colonIndex + 1;

				bool foundAny = false;

				string token;
				// Each token of a clause list is skipped together with a following empty gcnew()
				// call, a _g1560._g1570 after _g1560._g1611 or _g1560._g1629, or a template
				// argument list. A ',' ending the line, or a nextLine starting with ',', means the
				// list continues.
				while ((token = StringHelpers._g1241(line.Substring(index))).Length > 0)
				{
					foundAny = true;

					int tokenIndex = line.IndexOf(token, index, StringComparison.Ordinal);
					index = tokenIndex + token.Length;

					if (token == "gcnew" && StringHelpers.NextNonSpaceChar(line, index) == '(')
					{
						int parenIndex = line.IndexOf('(', index);

						if (StringHelpers.NextNonSpaceChar(line, parenIndex + 1) == ')')
						{
							index = 1 + line.IndexOf(')', parenIndex);
						}
					}
					else if (token == _g1560._g1611 || token == _g1560._g1629)
					{
						if (StringHelpers._g1241(line.Substring(index)) == _g1560._g1570)
						{
							index = line.IndexOf(_g1560._g1570, index, StringComparison.Ordinal) + _g1560._g1570.Length;
						}
					}
					else if (StringHelpers.NextNonSpaceChar(line, index) == '<')
					{
						int angleOpen = line.IndexOf('<', index);
						int angleClose = StringHelpers.GetTemplateClosingIndex(line, angleOpen);

						if (angleClose > -1)
						{
							index = angleClose + 1;
						}
						else
						{
							usingBrace = true;
							return;
						}
					}

					if (StringHelpers.NextNonSpaceChar(line, index) == ',')
					{
						int commaIndex = line.IndexOf(',', index);
						if (commaIndex == line.Length - 1)
						{
							usingBrace = true;
							return;
						}

						index = commaIndex + 1;
					}
					else if (nextLine.StartsWith(",", StringComparison.Ordinal))
					{
						usingBrace = true;
						return;
					}
					else
					{
						break;
					}
				}

				if (!foundAny)
				{
					usingBrace = true;
					return;
				}
			}

			if (nextLine.StartsWith(_g1560._g1632 + " ", StringComparison.Ordinal))
			{
				usingBrace = true;
				return;
			}

			// index is just past the header and its clauses, so index - 1 is the last character
			// kept.
			firstBrace = index - 1;
			return;
		}
		else if (StringHelpers.StartsWithKeyword(trimmed, _g1560._g1568, false, true))
		{
			//Look for an isolated colon (not part of '::'):
			int colonIndex = -1;
			while ((colonIndex = StringHelpers.IndexOf(line, ':', colonIndex + 2, false)) > -1)
			{
				if (colonIndex == line.Length - 1)
				{
					return;
				}

				if (line[colonIndex + 1] != ':')
				{
					break;
				}
			}

			// The line is split after its first lone ':'. A ':' at the very end of the line leaves
			// the line whole.
			if (colonIndex > -1)
			{
				placement = line.Substring(0, colonIndex + 1).Trim().Length;
			}
		}
		else if (line.IndexOf(':') > -1)
		{
			int colonIndex = StringHelpers.IndexOf(trimmed, ':', 0, false);

			// In other lines, a ':' that is not part of '::' and has no '?' before it can end a
			// label or a run of access words. For "  done: x = 1;", when
			// CodeHelpers.IsQualifiedName accepts "done", placement is 5 and firstBrace is 2 + 5 -
			// 1 = 6, so "  done:" is kept.
			if (colonIndex > -1)
			{
				int questionIndex = trimmed.IndexOf('?');

				if (questionIndex == -1 || questionIndex > colonIndex)
				{
					if (colonIndex == trimmed.Length - 1 || trimmed[colonIndex + 1] != ':')
					{
						string firstPart = trimmed.Substring(0, colonIndex).TrimEnd();

						if (CodeHelpers.IsQualifiedName(firstPart))
						{
							placement = colonIndex + 1;
						}
						else if (firstPart.StartsWith(_g1560._g1609 + " ", StringComparison.Ordinal) || firstPart.StartsWith(_g1560._g1606 + " ", StringComparison.Ordinal) || firstPart.StartsWith(_g1560._g1608 + " ", StringComparison.Ordinal))
						{
							if (firstPart.EndsWith(" " + _g1560._g1609, StringComparison.Ordinal) || firstPart.EndsWith(" " + _g1560._g1606, StringComparison.Ordinal) || firstPart.EndsWith(" " + _g1560._g1608, StringComparison.Ordinal))
							{
								placement = colonIndex + 1;
							}
						}
					}
				}
			}
		}

		if (matched)
		{
			// In the matched group, "K (a) b;" with K one of those words is split after ')', and
			// an unclosed '(' means a join. Without any '(', a line not ending in ';' is joined.
			int parenIndex = line.IndexOf('(');
			if (parenIndex > -1)
			{
				int closingParen = StringHelpers.GetClosingIndex(line, parenIndex, ArgumentGrouping.Round);
				if (closingParen > -1 && closingParen < line.Length)
				{
					firstBrace = closingParen;
					return;
				}

				usingBrace = true;
				return;
			}

			if (!line.EndsWith(";", StringComparison.Ordinal))
			{
				usingBrace = true;
				return;
			}
		}
		else if (placement > 0)
		{
			if (trimmed.Length > placement)
			{
				firstBrace = StringHelpers.GetIndent(line).Length + placement - 1;
			}
			return;
		}

		int braceIndex = -1;
		// Any '{' for which _g240._g241 holds splits the line just before it.
		while ((braceIndex = StringHelpers.IndexOf(line, '{', braceIndex + 1, false)) > -1)
		{
			if (_g240._g241(line, braceIndex, nextLine))
			{
				firstBrace = braceIndex - 1;
				return;
			}
		}

		// The scan walks the line, jumping over string and char literals and bracketed groups. The
		// first ';' ends the kept part: "x = f(1); y = 2;" skips "(1)" and splits after index 8. A
		// '}' with text after it splits before the '}', unless that text starts with
		// _g1560._g1633. An unterminated string, bracket or '{' asks for a join.
		int scanIndex = -1;

		while (scanIndex < line.Length - 1 && (scanIndex = line.IndexOfAny(ScanCharacters, scanIndex + 1)) > -1)
		{
			if (line[scanIndex] == '"')
			{
				scanIndex = StringHelpers.GetStringLiteralEnd(line, scanIndex);

				//No closing quote was found:
				if (scanIndex == -1)
				{
					usingBrace = true;
					return;
				}
			}
			else if (line[scanIndex] == '\'')
			{
				int charEnd = StringHelpers.GetCharLiteralEnd(line, scanIndex);
				if (charEnd > -1)
				{
					scanIndex = charEnd;
				}
			}
			else
			{
				if (line[scanIndex] == ';')
				{
					firstBrace = scanIndex;
					return;
				}
				else if (line[scanIndex] == '}')
				{
					if (scanIndex < line.Length - 1 && !StringHelpers.StartsWithKeyword(line.Substring(scanIndex + 1).TrimStart(), _g1560._g1633, false, true))
					{
						firstBrace = scanIndex - 1;
						return;
					}
				}
				else if (line[scanIndex] == '{')
				{
					// At a '{', a block opener splits the line before it, as for "void f() {
					// return; }" when the scan reaches the brace. An initializer list gets
					// BraceInitializerTag in front, at most once, and is skipped as a group.
					bool isInitializer;

					if (IsBlockOpener(line.Substring(0, scanIndex).TrimEnd(), out isInitializer))
					{
						firstBrace = scanIndex - 1;
						return;
					}

					if (isInitializer && !line.Substring(0, scanIndex).TrimEnd().EndsWith(BraceInitializerTag))
					{
						line = line.Insert(scanIndex, BraceInitializerTag);
						scanIndex += BraceInitializerTag.Length;
					}

					int openIndex = scanIndex;
					scanIndex = StringHelpers.GetClosingIndex(line, scanIndex, ArgumentGrouping.Curly);

					if (scanIndex == -1)
					{
						unclosedBrace = openIndex;
						usingBrace = true;
						return;
					}
				}
				else if (line[scanIndex] == '[')
				{
					scanIndex = StringHelpers.GetLastClosingIndex(line, scanIndex, ArgumentGrouping.Square);

					if (scanIndex == -1)
					{
						usingBrace = true;
						return;
					}
				}
				else if (line[scanIndex] == '(')
				{
					scanIndex = StringHelpers.GetClosingIndex(line, scanIndex, ArgumentGrouping.Round);

					if (scanIndex == -1)
					{
						usingBrace = true;
						return;
					}
				}
			}
		}

		// Once the scan finds nothing decisive, the next line decides. A following '{' after text
		// that is not a block opener means a join, tagged as an initializer when isInitializer is
		// set; after a block opener the line is left as it is. A following '}' joins only when
		// this line holds a '{'. Any other next line, such as after "int x =", joins.
		if (nextLine.StartsWith("{", StringComparison.Ordinal))
		{
			bool isInitializer;

			if (!IsBlockOpener(trimmed, out isInitializer))
			{
				if (isInitializer && !line.EndsWith(BraceInitializerTag))
				{
					line = line + BraceInitializerTag;
				}
				usingBrace = true;
				return;
			}
		}
		else if (nextLine.StartsWith("}", StringComparison.Ordinal))
		{
			if (line.IndexOf('{') > -1)
			{
				usingBrace = true;
				return;
			}
		}
		else
		{
			usingBrace = true;
		}
	}

	/// <summary>
	/// Given the text before a '{', returns true when the brace opens a block and false for an
	/// initializer list, setting isInitializer in some of the false cases. "int a[] =" gives false,
	/// "void f()" and "class A" give true, and "Point p" gives false with isInitializer set.
	/// </summary>
	private static bool IsBlockOpener(string text, out bool isInitializer)
	{
		isInitializer = false;

		char last = text[text.Length - 1];

		if (last == '=')
		{
			return false;
		}

		// Text ending in ']' is an initializer when the name before the brackets, or before their
		// template arguments, comes right after _g1560._g1601.
		if (last == ']')
		{
			int openLoc = StringHelpers.GetOpeningIndex(text, text.Length - 1, ArgumentGrouping.Square);
			if (openLoc > -1)
			{
				int checkIndex = -1;

				if (StringHelpers.PreviousNonSpaceChar(text, openLoc - 1) == '>')
				{
					int templateClose = text.LastIndexOf('>', openLoc - 1);

					int templateOpen = StringHelpers.GetOpeningIndex(text, templateClose, ArgumentGrouping.Angle);

					if (templateOpen > -1)
					{
						checkIndex = templateOpen;
					}
				}
				else
				{
					checkIndex = openLoc;
				}

				if (checkIndex > -1)
				{
					string lastToken = StringHelpers._g1246(text.Substring(0, checkIndex));
					if (lastToken.Length > 0)
					{
						int tokenStart = text.LastIndexOf(lastToken, checkIndex);

						if (StringHelpers.EndsWithKeyword(text.Substring(0, tokenStart), _g1560._g1601 + " ", false, true))
						{
							return false;
						}
					}
				}
			}
		}

		// Text ending in ')' or '>' is an initializer when it contains gcnew with no '{' after it.
		if (last == ')' || last == '>')
		{
			int gcnewIndex = StringHelpers._g1220(text, "gcnew", text.Length - 1, false, true);
			if (gcnewIndex > -1 && text.IndexOf('{', gcnewIndex) == -1)
			{
				return false;
			}
		}
		else if (StringHelpers.IsIdentifierStart(last) || char.IsDigit(last) || last == '_')
		{
			// Text ending in a name with a closed '(' group before it opens a block, unless ':'
			// follows the ')': "Foo(int x) : m" sets isInitializer and gives false.
			int index = text.IndexOf('(', 0);

			if (index > -1)
			{
				int closerParen = StringHelpers.GetClosingIndex(text, index, ArgumentGrouping.Round);

				if (closerParen > -1)
				{
					if (StringHelpers.NextNonSpaceChar(text, closerParen + 1) == ':')
					{
						isInitializer = true;
						return false;
					}
					return true;
				}
			}

			if (index == -1)
			{
				string token = StringHelpers._g1246(text);

				if (token.Length > 0)
				{
					switch (token)
					{
						case "do":
						case "else":
						case "try":
						case "finally":
						case "asm":
						case "const":
						case "volatile":
						case "override":
						case "sealed":
						case "new":
							return true;
					}

					if (StringHelpers.IndexOfWord(text, "class", 0, false, true) > -1 || StringHelpers.IndexOfWord(text, "struct", 0, false, true) > -1 || StringHelpers.IndexOfWord(text, "enum", 0, false, true) > -1 || StringHelpers.IndexOfWord(text, "union", 0, false, true) > -1 || StringHelpers.IndexOfWord(text, "namespace", 0, false, true) > -1 || StringHelpers.IndexOfWord(text, "property", 0, false, true) > -1 || StringHelpers.IndexOfWord(text, "event", 0, false, true) > -1 || StringHelpers.IndexOfWord(text, "interface", 0, false, true) > -1 || StringHelpers.IndexOfWord(text, "__interface", 0, false, true) > -1)
					{
						return true;
					}

					isInitializer = true;
					return false;
				}
			}
		}

		return true;
	}

	/// <summary>
	/// Rewrites Managed Extensions for C++ keywords to plain or C++/CLI forms in a fixed order, so
	/// longer phrases are handled before the shorter ones they contain: "__gc __abstract class " is
	/// matched before "__gc " alone is stripped. Managed type words get the "temp2003" prefix,
	/// which RunSecondPass removes. Lines without "__" are returned at once.
	/// </summary>
	private static void ConvertManagedExtensionsKeywords(ref string line)
	{
		if (!line.Contains("__"))
		{
			return;
		}

		StringHelpers.ReplaceAll(ref line, "__delegate ", "delegate ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__value class ", "temp2003value class ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__value struct ", "temp2003value struct ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__value enum ", "enum ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__value ", "", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__gc class ", "temp2003ref class ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__gc struct ", "temp2003ref struct ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__gc __abstract class ", "temp2003abstract ref class ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__gc __abstract struct ", "temp2003abstract ref struct ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__nogc __abstract class ", "abstract class ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__nogc __abstract struct ", "abstract struct ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__abstract class ", "abstract class ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__abstract struct ", "abstract struct ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__abstract temp2003ref class ", "temp2003abstract ref class ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__abstract temp2003ref struct ", "temp2003abstract ref struct ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__abstract __nogc class ", "abstract class ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__abstract __nogc struct ", "abstract struct ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__gc __sealed class ", "temp2003sealed ref class ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__gc __sealed struct ", "temp2003sealed ref struct ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__nogc __sealed class ", "sealed class ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__nogc __sealed struct ", "sealed struct ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__sealed class ", "sealed class ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__sealed struct ", "sealed struct ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__sealed temp2003ref class ", "temp2003sealed ref class ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__sealed temp2003ref struct ", "temp2003sealed ref struct ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__sealed __nogc class ", "sealed class ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__sealed __nogc struct ", "sealed struct ", true, false, true);
		if (OutputLanguage.Language == CodeType.JavaCode)
		{
			StringHelpers.ReplaceAll(ref line, "__sealed ", "final ", true, false, true);
		}
		else
		{
			StringHelpers.ReplaceAll(ref line, "__sealed ", "sealed ", true, false, true);
		}

		StringHelpers.ReplaceAll(ref line, "__nogc class ", "class ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__nogc struct ", "struct ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__gc __interface ", "interface ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__nogc __interface ", "interface ", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__interface ", "interface ", true, false, true);
		StringHelpers.ReplaceAll(ref line, " __gc[", "[", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__gc[", "[", true, false, true);
		StringHelpers.ReplaceAll(ref line, " __nogc[", "[", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__nogc[", "[", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__gc* ", "", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__gc *", "", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__gc ", "", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__nogc* ", "", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__nogc *", "", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__nogc ", "", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__try", "try", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__finally", "finally", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__typeof", "typeof", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__inline", "inline", true, false, true);
		StringHelpers.ReplaceAll(ref line, "__forceinline", "forceinline", true, false, true);
	}

	/// <summary>
	/// For each recorded property, renames the first declaration or definition of the getter to
	/// "get_" + name ("get" + name for Java) and the setter to "set_" + name, and prefixes
	/// "__property ". When that first hit was a declaration, the next qualified definition is
	/// renamed as well. Getter GetX for property X becomes get_X. A setter line must also contain
	/// _g1560._g1631.
	/// </summary>
	internal static void RenamePropertyAccessors(List<string> lines)
	{
		bool usePrefix;
		if (OutputLanguage.Language == CodeType.JavaCode)
		{
			usePrefix = false;
		}
		else
		{
			usePrefix = true;
		}

		int getterIndex;
		bool getterIsDeclaration;
		int nextIndex;
		int setterIndex;
		bool setterIsDeclaration;

		foreach (PropertyAccessors property in properties)
		{
			if (property.GetterName.Length > 0 && FindMethodLine(lines, property.GetterName, 0, out getterIndex, out getterIsDeclaration))
			{
				string line = lines[getterIndex].TrimEnd('\r');
				if (line.Replace(" ", "").Contains(property.GetterName + "("))
				{
					StringHelpers.ReplaceWord(ref line, property.GetterName, "get" + (usePrefix ? "_" : "") + property.PropertyName, false, false, true);
					line = StringHelpers.GetIndent(line) + "__property " + line.TrimStart();
					lines[getterIndex] = line;
				}

				if (getterIsDeclaration && FindNextMethodDefinition(lines, property.GetterName, getterIndex + 1, out nextIndex))
				{
					string line2 = lines[nextIndex].TrimEnd('\r');
					if (line2.Replace(" ", "").Contains(property.GetterName + "("))
					{
						StringHelpers.ReplaceAll(ref line2, property.GetterName, "get" + (usePrefix ? "_" : "") + property.PropertyName, false, false, true);
						lines[nextIndex] = line2;
					}
				}
			}

			if (property.SetterName.Length > 0 && FindMethodLine(lines, property.SetterName, 0, out setterIndex, out setterIsDeclaration))
			{
				string line = lines[setterIndex];
				if (line.Replace(" ", "").Contains(property.SetterName + "(") && line.Contains(_g1560._g1631))
				{
					StringHelpers.ReplaceWord(ref line, property.SetterName, "set" + (usePrefix ? "_" : "") + property.PropertyName, false, false, true);
					line = StringHelpers.GetIndent(line) + "__property " + line.TrimStart();
					lines[setterIndex] = line;

					if (setterIsDeclaration && FindNextMethodDefinition(lines, property.SetterName, setterIndex + 1, out nextIndex))
					{
						string line2 = lines[nextIndex].TrimEnd('\r');

						if (line2.Replace(" ", "").Contains(property.SetterName + "(") && line2.Contains(_g1560._g1631))
						{
							StringHelpers.ReplaceAll(ref line2, property.SetterName, "set" + (usePrefix ? "_" : "") + property.PropertyName, false, false, true);
							lines[nextIndex] = line2;
						}
					}
				}
			}
		}
	}

	/// <summary>
	/// Finds the first line from startIndex that names the method, skipping lines under two
	/// characters and lines starting with OutputLanguage.LineCommentStart. A definition must pass DeclarationReader.IsOperatorDeclaration with
	/// true; a declaration must end in ';' once its comment is cut. isDeclaration tells which was
	/// found.
	/// </summary>
	private static bool FindMethodLine(List<string> lines, string methodName, int startIndex, out int foundIndex, out bool isDeclaration)
	{
		isDeclaration = false;
		for (int index = startIndex; index < lines.Count; index++)
		{
			string line = lines[index].Trim();
			if (line.Length >= 2 && !line.StartsWith(OutputLanguage.LineCommentStart, StringComparison.Ordinal) && StringHelpers.IndexOfWord(line, methodName, 0, false, true) > -1)
			{
				if (LineScanner.IsMethodImplementation(line, lines, index))
				{
					if (DeclarationReader.IsOperatorDeclaration(line, "", true))
					{
						foundIndex = index;
						return true;
					}
				}
				else
				{
					string lineComment;
					CodeHelpers.ExtractComment(ref line, out lineComment);
					if (line.EndsWith(";", StringComparison.Ordinal) && DeclarationReader.IsOperatorDeclaration(line, "", false))
					{
						foundIndex = index;
						isDeclaration = true;
						return true;
					}
				}
			}
		}
		foundIndex = -1;
		return false;
	}

	/// <summary>
	/// Finds the first line from startIndex where methodName sits at a position that
	/// StringHelpers.IsQualified accepts, on a method implementation that IsOperatorDeclaration
	/// accepts. RenamePropertyAccessors uses it to reach the definition that follows a declaration.
	/// </summary>
	private static bool FindNextMethodDefinition(List<string> lines, string methodName, int startIndex, out int foundIndex)
	{
		for (int index = startIndex; index < lines.Count; index++)
		{
			string line = lines[index].Trim();
			if (line.Length >= 2 && !line.StartsWith(OutputLanguage.LineCommentStart, StringComparison.Ordinal))
			{
				int nameIndex = StringHelpers.IndexOf(line, methodName, 0, false, true);
				if (nameIndex > -1 && StringHelpers.IsQualified(line, nameIndex) && LineScanner.IsMethodImplementation(line, lines, index) && DeclarationReader.IsOperatorDeclaration(line, "", true))
				{
					foundIndex = index;
					return true;
				}
			}
		}
		foundIndex = -1;
		return false;
	}

	/// <summary>
	/// Inserts a space before the symbol when it sits between an identifier character and a
	/// character accepted by StringHelpers._g1160 or a digit. The symbol must be at index 2 or later.
	/// After an insertion the symbol is found again, but now follows a space, so the scan moves on.
	/// </summary>
	private static void SeparatePointerOperator(ref string line, char symbol)
	{
		int index = -1;
		while ((index = StringHelpers.IndexOf(line, symbol, index + 1, true)) > -1)
		{
			if (index - 1 > 0 && index + 1 < line.Length)
			{
				if (StringHelpers.IsIdentifierStart(line[index - 1]) || char.IsDigit(line[index - 1]) || line[index - 1] == '_')
				{
					if (StringHelpers._g1160(line[index + 1]) || char.IsDigit(line[index + 1]))
					{
						line = line.Insert(index, " ");
					}
				}
			}
		}
	}

	/// <summary>
	/// Each Windows pointer alias becomes its pointee type followed by " *": "LPDWORD p" gives
	/// "DWORD * p".
	/// </summary>
	private static void ConvertWindowsPointerTypes(ref string line)
	{
		StringHelpers.ReplaceWord(ref line, "LPBOOL", "BOOL *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "LPBYTE", "BYTE *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "LPCOLORREF", "DWORD *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "LPDWORD", "DWORD *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "LPINT", "int *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "LPLONG", "long *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "LPVOID", "void *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "LPWORD", "WORD *", true, false, true);

		StringHelpers.ReplaceWord(ref line, "PBOOL", "BOOL *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PBOOLEAN", "BOOLEAN *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PBYTE", "BYTE *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PCHAR", "CHAR *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PDWORD", "DWORD *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PDWORDLONG", "DWORDLONG *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PDWORD_PTR", "DWORD_PTR *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PDWORD32", "DWORD32 *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PDWORD64", "DWORD64 *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PFLOAT", "FLOAT *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PHANDLE", "HANDLE *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PHKEY", "HKEY *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PINT", "int *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PINT_PTR", "INT_PTR *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PINT32", "INT32 *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PINT64", "INT64 *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PLONG", "LONG *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PLONGLONG", "LONGLONG *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PLONG_PTR", "LONG_PTR *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PLONG32", "LONG32 *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PLONG64", "LONG64 *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PSHORT", "SHORT *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PSIZE_T", "SIZE_T *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PSSIZE_T", "SSIZE_T *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PSTR", "CHAR *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PTBYTE", "TBYTE *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PTCHAR", "TCHAR *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PUCHAR", "UCHAR *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PUINT", "UINT *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PUINT_PTR", "UINT_PTR *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PUINT32", "UINT32 *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PUINT64", "UINT64 *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PULONG", "ULONG *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PULONGLONG", "ULONGLONG *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PULONG_PTR", "ULONG_PTR *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PULONG32", "ULONG32 *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PULONG64", "ULONG64 *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PUSHORT", "USHORT *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PVOID", "void *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PWCHAR", "WCHAR *", true, false, true);
		StringHelpers.ReplaceWord(ref line, "PWORD", "WORD *", true, false, true);
	}

	/// <summary>
	/// Each alternative operator word is replaced by its symbol: "a and not b" becomes "a
	/// &amp;&amp; ! b".
	/// </summary>
	private static void ConvertAlternativeOperators(ref string line)
	{
		StringHelpers.ReplaceWord(ref line, "and", "&&", true, false, true);
		StringHelpers.ReplaceWord(ref line, "and_eq", "&=", true, false, true);
		StringHelpers.ReplaceWord(ref line, "bitand", "&", true, false, true);
		StringHelpers.ReplaceWord(ref line, "bitor", "|", true, false, true);
		StringHelpers.ReplaceWord(ref line, "compl", "~", true, false, true);
		StringHelpers.ReplaceWord(ref line, "not", "!", true, false, true);
		StringHelpers.ReplaceWord(ref line, "not_eq", "!=", true, false, true);
		StringHelpers.ReplaceWord(ref line, "or", "||", true, false, true);
		StringHelpers.ReplaceWord(ref line, "or_eq", "|=", true, false, true);
		StringHelpers.ReplaceWord(ref line, "xor", "^", true, false, true);
		StringHelpers.ReplaceWord(ref line, "xor_eq", "^=", true, false, true);
	}

	/// <summary>
	/// STDMETHOD(Name) becomes "virtual HRESULT STDMETHODCALLTYPE Name", STDMETHOD_(T, Name)
	/// becomes "virtual T STDMETHODCALLTYPE Name", and STDMETHODIMP_(T) becomes "T
	/// STDMETHODCALLTYPE". openIndex is the line's first '(', which belongs to the macro because
	/// the macro starts the trimmed line.
	/// </summary>
	private static void ConvertStdMethodMacros(ref string line)
	{
		if (line.IndexOf('(') == -1)
		{
			return;
		}

		if (line.TrimStart().StartsWith("STDMETHOD(", StringComparison.Ordinal))
		{
			int macroIndex = line.IndexOf("STDMETHOD(", StringComparison.Ordinal);
			int openIndex = line.IndexOf('(');
			int closeIndex = StringHelpers.GetClosingIndex(line, openIndex, ArgumentGrouping.Round);

			if (closeIndex > -1)
			{
				string methodName = StringHelpers.GetInnerText(line, openIndex, closeIndex);
				if (methodName.Length > 0)
				{
					StringHelpers.ReplaceRange(ref line, macroIndex, 1 + closeIndex - macroIndex, "virtual HRESULT STDMETHODCALLTYPE " + methodName);
				}
			}
		}
		else if (line.TrimStart().StartsWith("STDMETHOD_(", StringComparison.Ordinal))
		{
			int macroIndex = line.IndexOf("STDMETHOD_(", StringComparison.Ordinal);
			int openIndex = line.IndexOf('(');
			int closeIndex = StringHelpers.GetClosingIndex(line, openIndex, ArgumentGrouping.Round);

			if (closeIndex > -1)
			{
				string insideArguments = StringHelpers.GetInnerText(line, openIndex, closeIndex);
				string[] parts = StringHelpers.SplitArguments(insideArguments, ',');
				if (parts.Length == 2)
				{
					string returnType = parts[0].Trim();
					string methodName = parts[1].Trim();

					StringHelpers.ReplaceRange(ref line, macroIndex, 1 + closeIndex - macroIndex, "virtual " + returnType + " STDMETHODCALLTYPE " + methodName);
				}
			}
		}
		else if (line.TrimStart().StartsWith("STDMETHODIMP_(", StringComparison.Ordinal))
		{
			int macroIndex = line.IndexOf("STDMETHODIMP_(", StringComparison.Ordinal);
			int openIndex = line.IndexOf('(');
			int closeIndex = StringHelpers.GetClosingIndex(line, openIndex, ArgumentGrouping.Round);

			if (closeIndex > -1)
			{
				string insideArguments = StringHelpers.GetInnerText(line, openIndex, closeIndex);
				string[] parts = StringHelpers.SplitArguments(insideArguments, ',');
				if (parts.Length == 1)
				{
					string returnType = parts[0].Trim();

					StringHelpers.ReplaceRange(ref line, macroIndex, 1 + closeIndex - macroIndex, returnType + " STDMETHODCALLTYPE");
				}
			}
		}
	}

	/// <summary>
	/// Maps MFC exception macros. TRY becomes _g1560._g1624. CATCH(T, e) and AND_CATCH(T, e) become
	/// _g1560._g1569 followed by " (T e)". CATCH_ALL(e) catches System.Exception, or Exception for
	/// Java. THROW(e) and THROW_LAST() become _g1560._g1622 statements. END_CATCH lines are set to
	/// "ignore", which RunSecondPass drops.
	/// </summary>
	private static void ConvertMfcExceptionMacros(ref string line)
	{
		string trimmedLine = line.Trim();
		if (trimmedLine == "TRY")
		{
			line = StringHelpers.GetIndent(line) + _g1560._g1624;
			return;
		}
		else if (trimmedLine == "END_CATCH" || trimmedLine == "END_CATCH_ALL")
		{
			line = "ignore";
			return;
		}
		else if (trimmedLine.StartsWith("CATCH(", StringComparison.Ordinal) || trimmedLine.StartsWith("AND_CATCH(", StringComparison.Ordinal))
		{
			int openIndex = line.IndexOf('(');

			int closeIndex = StringHelpers.GetClosingIndex(line, openIndex, ArgumentGrouping.Round);
			if (closeIndex > -1)
			{
				string arguments = StringHelpers.GetInnerText(line, openIndex, closeIndex);

				string[] parts = StringHelpers.SplitArguments(arguments, ',');
				if (parts.Length == 2)
				{
					string exceptionType = parts[0].Trim();
					string exceptionName = parts[1].Trim();
					line = StringHelpers.GetIndent(line) + _g1560._g1569 + " (" + exceptionType + " " + exceptionName + ")";
					return;
				}
			}
		}
		else if (trimmedLine.StartsWith("CATCH_ALL(", StringComparison.Ordinal) || trimmedLine.StartsWith("AND_CATCH_ALL(", StringComparison.Ordinal))
		{
			int openIndex = line.IndexOf('(');

			string arguments = StringHelpers.GetInnerText(line, openIndex, ArgumentGrouping.Round);

			if (StringHelpers.SplitArguments(arguments, ',').Length == 1)
			{
				if (OutputLanguage.Language == CodeType.JavaCode)
				{
					line = StringHelpers.GetIndent(line) + _g1560._g1569 + " (Exception " + arguments + ")";
					return;
				}

				line = StringHelpers.GetIndent(line) + _g1560._g1569 + " (System.Exception " + arguments + ")";
				return;
			}
		}
		else if (trimmedLine.Replace(" ", "") == "THROW_LAST();")
		{
			line = StringHelpers.GetIndent(line) + _g1560._g1622 + ";";
			return;
		}
		else if (trimmedLine.StartsWith("THROW(", StringComparison.Ordinal))
		{
			int openIndex = line.IndexOf('(');

			string arguments = StringHelpers.GetInnerText(line, openIndex, ArgumentGrouping.Round);

			if (StringHelpers.SplitArguments(arguments, ',').Length == 1)
			{
				line = StringHelpers.GetIndent(line) + _g1560._g1622 + " " + arguments + ";";
			}
		}
	}

	/// <summary>
	/// For C++/CLI, turns "X array&lt;T&gt;(n)", where X is _g1560._g1601, into "X T[n]", and drops
	/// a '^' after T. With several sizes, Java gets one bracket pair per size and other languages
	/// the inner text in one pair. A rank argument without sizes gives comma brackets such as
	/// "[,]", or "[][]" for Java. After an unmatched '&lt;' or an empty argument list the method
	/// stops.
	/// </summary>
	private static void ConvertArrayDeclarations(ref string line)
	{
		int searchStart = 0;
		int index;
		while ((index = StringHelpers.IndexOfWord(line, _g1560._g1601 + " array", searchStart, false, OutputLanguage.Language != CodeType.VBCode)) > -1)
		{
			int templateOpener = line.IndexOf('<', index);
			if (templateOpener == -1)
			{
				searchStart = index + 1;
				continue;
			}

			int closer = StringHelpers.GetTemplateClosingIndex(line, templateOpener);
			if (closer == -1)
			{
				return;
			}

			string argumentText = StringHelpers.GetInnerText(line, templateOpener, closer).Trim();
			if (argumentText.Length == 0)
			{
				return;
			}

			string[] arguments = StringHelpers.SplitArguments(argumentText, ',');

			string elementType = arguments[0].Trim().TrimEnd(new char[] {'^', ' '});
			string dimensions;
			int typeEnd;

			//Array dimensions given in parentheses:
			if (((closer + 1) < line.Length) && StringHelpers.NextNonSpaceChar(line, closer + 1) == '(')
			{
				int parenIndex = StringHelpers.IndexOf(line, '(', closer, false);
				if (OutputLanguage.Language == CodeType.JavaCode)
				{
					string sizes = StringHelpers.GetInnerText(line, parenIndex, ArgumentGrouping.Round);
					string[] sizeParts = StringHelpers.SplitArguments(sizes, ',');
					dimensions = "[";
					for (int i = 0; i < sizeParts.Length; i++)
					{
						if (i > 0)
						{
							dimensions += "][";
						}
						dimensions += sizeParts[i].Trim();
					}
					dimensions += "]";
				}
				else
				{
					dimensions = "[" + StringHelpers.GetInnerText(line, parenIndex, ArgumentGrouping.Round) + "]";
				}

				typeEnd = StringHelpers.GetClosingIndex(line, parenIndex, ArgumentGrouping.Round);
			}
			else
			{
				string[] parts = StringHelpers.SplitArguments(argumentText, ',');
				if (parts.Length == 1)
				{
					dimensions = "[]";
				}
				else
				{
					string rankText = parts[1].Trim();
					int rank = LiteralChecks._g1019(rankText);

					if (rank > 0)
					{
						if (OutputLanguage.Language == CodeType.JavaCode)
						{
							dimensions = StringHelpers.Repeat(rank, "[]");
						}
						else
						{
							dimensions = "[" + StringHelpers.Repeat(rank - 1, ",") + "]";
						}

						CodeHelpers._g1418(ref line, rank);
					}
					else
					{
						dimensions = "[]";
					}
				}

				typeEnd = closer;
			}

			// When a '[' group follows the type, the dimensions are appended after that group and
			// only the type part is replaced.
			if (StringHelpers.NextNonSpaceChar(line, typeEnd + 1) == '[')
			{
				int arrayOpen = line.IndexOf('[', typeEnd + 1);
				int arrayClose = StringHelpers.GetLastClosingIndex(line, arrayOpen, ArgumentGrouping.Square);

				line = line.Insert(arrayClose + 1, dimensions);

				StringHelpers.ReplaceRange(ref line, index, 1 + typeEnd - index, _g1560._g1601 + " " + elementType);
			}
			else
			{
				//Remove an initializer consisting only of empty braces:
				if ((dimensions.IndexOf('0') > -1) && dimensions.IndexOf(',') > -1 && !StringHelpers.ConsistsOf(dimensions, "[] ,0") && StringHelpers.NextNonSpaceChar(line, typeEnd + 1) == '{')
				{
					int curlyOpen = line.IndexOf('{', typeEnd);
					int curlyClose = StringHelpers.GetClosingIndex(line, curlyOpen, ArgumentGrouping.Curly);
					if (curlyClose > -1)
					{
						string bracedValues = line.Substring(curlyOpen, 1 + curlyClose - curlyOpen);
						if (!StringHelpers.ConsistsOf(bracedValues, "{} "))
						{
							line = line.Remove(curlyOpen, bracedValues.Length);
						}
					}
				}

				StringHelpers.ReplaceRange(ref line, index, 1 + typeEnd - index, _g1560._g1601 + " " + elementType + dimensions);
			}
		}
	}

	/// <summary>
	/// Replaces each array&lt;T&gt;^ type with T[], where a rank of R gives R - 1 commas, and skips
	/// array&lt;...&gt; after "..." or "]". A leading [attribute] is set aside and put back in
	/// front. "array&lt;int&gt;^ a;" becomes "int[] a;". An unmatched '&lt;' or an empty argument
	/// list stops the method and leaves the line unchanged.
	/// </summary>
	private static void ConvertArrayTypes(ref string line)
	{
		string text = line;
		string attributePrefix = "";
		if (text.TrimStart().StartsWith("[", StringComparison.Ordinal))
		{
			int start = text.IndexOf('[');
			int closing = StringHelpers.GetLastClosingIndex(text, start, ArgumentGrouping.Square);
			attributePrefix = text.Substring(0, closing + 1).Trim();
			text = text.Substring(closing + 1);
		}

		bool changed = false;
		int arrayIndex = text.Length;
		while (arrayIndex > 0 && (arrayIndex = StringHelpers._g1220(text, "array<", arrayIndex - 1, false, true)) > -1)
		{
			string before = text.Substring(0, arrayIndex).TrimEnd();
			if (!before.EndsWith("...", StringComparison.Ordinal) && !before.EndsWith("]", StringComparison.Ordinal))
			{
				int templateOpener = text.IndexOf('<', arrayIndex);
				int closingAngle = StringHelpers.GetTemplateClosingIndex(text, templateOpener);
				if (closingAngle == -1)
				{
					return;
				}

				string argumentText = StringHelpers.GetInnerText(text, templateOpener, closingAngle).Trim();
				if (argumentText.Length == 0)
				{
					return;
				}

				int rank = 0;

				string[] arguments = StringHelpers.SplitArguments(argumentText, ',');
				string elementType = arguments[0].Trim().TrimEnd(new char[] { '^', ' ' });

				if (arguments.Length == 1)
				{
					rank = 1;
				}
				else
				{
					if (arguments.Length != 2)
					{
						continue;
					}

					if (LiteralChecks.IsArrayRank(arguments[1].Trim()))
					{
						rank = LiteralChecks.GetArrayRank(arguments[1].Trim());
					}
				}

				if (StringHelpers.NextNonSpaceChar(text, closingAngle + 1) == '^')
				{
					int hat = text.IndexOf('^', closingAngle);
					text = text.Remove(hat, 1);
				}

				string rankSuffix = "[" + StringHelpers.Repeat(rank - 1, ",") + "]";

				string convertedType;
				if (elementType.EndsWith("]", StringComparison.Ordinal))
				{
					int bracketIndex = StringHelpers._g1257(elementType, elementType.Length - 1, ArgumentGrouping.Square);
					if (bracketIndex > -1)
					{
						convertedType = elementType.Substring(0, bracketIndex) + rankSuffix + elementType.Substring(bracketIndex);
					}
					else
					{
						convertedType = elementType + rankSuffix;
					}
				}
				else
				{
					convertedType = elementType + rankSuffix;
				}

				//Replace 'array<type>^' with 'type[]':
				StringHelpers.ReplaceRange(ref text, arrayIndex, 1 + closingAngle - arrayIndex, convertedType);
				CodeHelpers._g1418(ref text, rank);
				changed = true;
			}
		}

		if (changed)
		{
			line = StringHelpers.GetIndent(text) + attributePrefix + text.TrimStart();
		}
	}

	/// <summary>
	/// Drops the L of wide string literals and unwraps _T("x") and TEXT("x") to "x". A macro whose
	/// argument is not a single quoted literal is left.
	/// </summary>
	private static void ConvertStringLiteralMacros(ref string line)
	{
		//Remove the 'L' prefix of wide string literals:
		int prefixIndex = -1;
		while ((prefixIndex = StringHelpers.IndexOf(line, "L\"", prefixIndex + 1)) > -1)
		{
			line = line.Remove(prefixIndex, 1);
		}

		int macroIndex = -1;
		while ((macroIndex = StringHelpers.IndexOfWord(line, "_T(", macroIndex + 1, false, true)) > -1)
		{
			int openIndex = line.IndexOf('(', macroIndex);
			int closeIndex = StringHelpers.GetClosingIndex(line, openIndex, ArgumentGrouping.Round);
			if (closeIndex > -1)
			{
				string argument = StringHelpers.GetInnerText(line, openIndex, closeIndex).Trim();
				if (argument.StartsWith("\"", StringComparison.Ordinal) && argument.EndsWith("\"", StringComparison.Ordinal))
				{
					StringHelpers.ReplaceRange(ref line, macroIndex, 1 + closeIndex - macroIndex, argument);
				}
			}
		}

		int textIndex = -1;
		while ((textIndex = StringHelpers.IndexOfWord(line, "TEXT(", textIndex + 1, false, true)) > -1)
		{
			int openIndex = line.IndexOf('(', textIndex);
			int closeIndex = StringHelpers.GetClosingIndex(line, openIndex, ArgumentGrouping.Round);
			if (closeIndex > -1)
			{
				string argument = StringHelpers.GetInnerText(line, openIndex, closeIndex).Trim();
				if (argument.StartsWith("\"", StringComparison.Ordinal) && argument.EndsWith("\"", StringComparison.Ordinal))
				{
					StringHelpers.ReplaceRange(ref line, textIndex, 1 + closeIndex - textIndex, argument);
				}
			}
		}
	}

	/// <summary>
	/// Drops the L only from one-character literals: "L'a'" becomes "'a'", while "L'\n'" is left,
	/// because its closing quote is not three characters on.
	/// </summary>
	private static void ConvertWideCharLiterals(ref string line)
	{
		int index = -1;
		while ((index = StringHelpers.IndexOf(line, "L'", index + 1)) > -1)
		{
			if (line.Length > index + 3 && line[index + 3] == '\'')
			{
				line = line.Remove(index, 1);
			}
		}
	}

	/// <summary>
	/// Removes every line from a process-only start marker through the next end marker, both
	/// included. A start with no end removes the rest of the list.
	/// </summary>
	internal static void RemoveMarkedSections(List<string> lines)
	{
		bool inProcessOnlyBlock = false;

		int index = -1;

		while (index < lines.Count - 1)
		{
			index++;
			string current = lines[index];

			bool remove;
			string checkLine = current.TrimEnd('\r');
			if (checkLine.EndsWith("Dorbevo Process Only Start", StringComparison.Ordinal))
			{
				inProcessOnlyBlock = true;
				remove = true;
			}
			else if (inProcessOnlyBlock)
			{
				remove = true;

				if (checkLine.EndsWith("Dorbevo Process Only End", StringComparison.Ordinal))
				{
					inProcessOnlyBlock = false;
				}
			}
			else
			{
				remove = false;
			}

			if (remove)
			{
				lines.RemoveAt(index);
				index--;
			}
		}
	}

	/// <summary>
	/// After each _g1560._g1601 word, adds "()" after the type and its template arguments when what
	/// follows is not '(', '[', '*', '&amp;', '^', a name or a digit. "X Foo;" with X as
	/// _g1560._g1601 becomes "X Foo();". A _g1560._g1601 after ')' or ']', or an unmatched '&lt;',
	/// stops the scan for the rest of the line.
	/// </summary>
	private static void AddMissingConstructorParentheses(ref string line)
	{
		int newIndex = -1;

		while ((newIndex = StringHelpers.IndexOfWord(line, _g1560._g1601 + " ", newIndex + 1, false, true)) > -1)
		{
			int afterNew = newIndex + _g1560._g1601.Length;
			string typeToken = StringHelpers._g1241(line.Substring(afterNew));

			int tokenIndex = line.IndexOf(typeToken, afterNew, StringComparison.Ordinal);
			int tokenEnd = tokenIndex + typeToken.Length;

			int insertIndex;
			if (StringHelpers.NextNonSpaceChar(line, tokenEnd) == '<')
			{
				int angleOpen = line.IndexOf('<', tokenEnd);
				int angleClose = StringHelpers.GetTemplateClosingIndex(line, angleOpen);

				if (angleClose == -1)
				{
					return;
				}

				insertIndex = angleClose + 1;
			}
			else
			{
				insertIndex = tokenEnd;
			}

			bool shouldHaveParentheses = false;

			if (newIndex > 0)
			{
				char prevchar = StringHelpers.PreviousNonSpaceChar(line, newIndex - 1);
				if (prevchar == ')' || prevchar == ']')
				{
					return;
				}
			}

			if (insertIndex == line.Length)
			{
				shouldHaveParentheses = true;
			}
			else
			{
				char next = StringHelpers.NextNonSpaceChar(line, insertIndex);
				switch (next)
				{
					case '&':
					case '(':
					case '*':
					case '[':
					case '^':
						break;
					default:
						if (!StringHelpers.IsIdentifierStart(next) && !char.IsDigit(next))
						{
							shouldHaveParentheses = true;
						}
						break;
				}
			}

			if (shouldHaveParentheses)
			{
				line = line.Insert(insertIndex, "()");
			}
		}
	}

	/// <summary>
	/// CleanupOptions.OmitFromConversionTokens is a ';'-separated list of names. Lines containing '&amp;' are never excluded.
	/// "#ifdef X" matches by exact name. For #if and #elif, every defined(NAME) not preceded by '!'
	/// must be in the list; LineScanner.OmitRegion then makes the final call.
	/// </summary>
	private static void CheckExcludedDefines(string directiveLine, List<string> lines, int lineIndex, out bool excluded)
	{
		excluded = false;

		if (CleanupOptions.OmitFromConversionTokens.Length == 0)
		{
			return;
		}

		string trimmed = directiveLine.TrimStart();

		if (directiveLine.IndexOf('&') > -1)
		{
			return;
		}

		bool isElif = false;
		// #ifndef begins with "#if" but not "#ifdef", so it takes the defined() branch. Since it
		// holds no defined(...), it never matches and is never excluded.
		if (!trimmed.StartsWith("#if", StringComparison.Ordinal))
		{
			if (trimmed.StartsWith("#elif", StringComparison.Ordinal))
			{
				isElif = true;
			}
			else
			{
				return;
			}
		}

		string[] defines = CleanupOptions.OmitFromConversionTokens.Split(';');

		bool isMatch = false;

		if (trimmed.StartsWith("#ifdef", StringComparison.Ordinal))
		{
			string defineName = trimmed.Substring("#ifdef ".Length).Trim();
			for (int def = 0; def < defines.Length; def++)
			{
				if (defineName == defines[def])
				{
					isMatch = true;
					excluded = true;
					break;
				}
			}
		}
		else
		{
			bool allMatch = true;

			int index = -1;
			while ((index = trimmed.IndexOf("defined", index + 1, StringComparison.Ordinal)) > -1)
			{
				if (StringHelpers.NextNonSpaceChar(trimmed, index + "defined".Length) == '(' && StringHelpers.PreviousNonSpaceChar(trimmed, index - 1) != '!')
				{
					int openIndex = trimmed.IndexOf('(', index + "defined".Length);
					string defineName = StringHelpers.GetInnerText(trimmed, openIndex, ArgumentGrouping.Round).Trim();
					bool found = false;

					for (int def = 0; def < defines.Length; def++)
					{
						if (defineName == defines[def])
						{
							isMatch = true;
							found = true;
							break;
						}
					}

					if (!found)
					{
						allMatch = false;
					}
				}
			}

			// With the list "A", "#if defined(A) || defined(B)" finds A but not B. isMatch is then
			// true and excluded false, and OmitRegion still gets the call.
			if (!isMatch)
			{
				excluded = false;
			}
			else
			{
				excluded = allMatch;
			}
		}

		if (isMatch)
		{
			LineScanner.OmitRegion(isElif, lines, lineIndex, ref excluded);
		}
	}

	/// <summary>
	/// A value like F("abc") becomes "abc" when ExpressionConverter.IsTextMacro accepts F.
	/// </summary>
	private static bool TryExtractStringValue(ref string value)
	{
		if (value.EndsWith(")"))
		{
			int splitIndex = StringHelpers.GetOpeningIndex(value, value.Length - 1, ArgumentGrouping.Round);
			if (splitIndex > -1)
			{
				string inner = StringHelpers.GetInnerText(value, splitIndex, ArgumentGrouping.Round).Trim();

				if (StringHelpers.IsStringLiteral(inner))
				{
					string before = value.Substring(0, splitIndex).TrimEnd();
					if (ExpressionConverter.IsTextMacro(before))
					{
						value = inner;
						return true;
					}
				}
			}
		}
		return false;
	}

	/// <summary>
	/// Rewrites each R"delim(...)delim" literal as an opening quote, the open tag, the raw text,
	/// the close tag and a closing quote. Later steps on this line then never read its quotes,
	/// backslashes or line breaks as string syntax. ConvertVerbatimStrings turns the tagged text back into a
	/// verbatim literal.
	/// </summary>
	private static void ConvertRawStringLiterals(ref string line, List<string> lines, int lineIndex)
	{
		int nextLineIndex = lineIndex + 1;
		int index = -2;

		while ((index = StringHelpers.IndexOf(line, "R\"", index + 2, false, true)) > -1)
		{
			// The 'R' is removed first, so index now points at the opening quote.
			line = line.Remove(index, 1);

			int openParen = line.IndexOf('(', index);

			if (openParen == -1)
			{
				return;
			}

			string delimiter;
			// R"(text)" has an empty delimiter. R"xy(text)xy" has delimiter xy, and its closing
			// tag is )xy followed by a quote.
			if (openParen == index + 1)
			{
				delimiter = "";
				line = line.Remove(openParen, 1);
			}
			else
			{
				delimiter = line.Substring(index + 1, openParen - index - 1);
				line = line.Remove(index + 1, openParen - index);
			}

			string closingTag = ")" + delimiter + "\"";
			// The open tag goes right after the opening quote, where ConvertVerbatimStrings looks
			// for it.
			line = line.Insert(index + 1, VerbatimOpenTag);

			int closingIndex;
			if (index + 1 < line.Length)
			{
				closingIndex = line.IndexOf(closingTag, index);
			}
			else
			{
				closingIndex = -1;
			}

			if (closingIndex == -1)
			{
				//The raw string continues on the following lines:
				for (int i = nextLineIndex; i < lines.Count; i++)
				{
					int endOfString = line.Length - 1;
					// Each following line is appended after the line-join placeholder and marked
					// "ignore" until the closing tag appears. The search skips the text already
					// examined.
					line = line + VerbatimLineJoin + lines[i].TrimEnd('\r');
					lines[i] = "ignore";

					closingIndex = line.IndexOf(closingTag, 1 + endOfString + VerbatimLineJoin.Length);
					if (closingIndex > -1)
					{
						nextLineIndex = i + 1;
						break;
					}
				}
			}

			if (closingIndex > -1)
			{
				// Only the ')' and the delimiter are replaced by the close tag; the closing quote
				// stays as the end of the literal.
				line = line.Remove(closingIndex, closingTag.Length - 1);
				line = line.Insert(closingIndex, VerbatimCloseTag);
				closingIndex += VerbatimCloseTag.Length;

				int joinIndex = -1;
				// '+ "" +' joins are reduced to '+', and closingIndex moves back by the removed
				// length.
				while ((joinIndex = StringHelpers.IndexOf(line, "+ \"\" +", joinIndex + 1)) > -1)
				{
					StringHelpers.ReplaceRange(ref line, joinIndex, "+ \"\" +".Length, "+");
					closingIndex -= "+ \"\" +".Length - "+".Length;
				}

				int backslashIndex = index - 1;

				// Backslashes up to the close tag become placeholders so no later step reads them
				// as escapes. ConvertVerbatimStrings restores them as single backslashes, which a verbatim literal
				// keeps as they are.
				while (backslashIndex + 2 < line.Length && (backslashIndex = line.IndexOf("\\", backslashIndex + 2)) > -1)
				{
					if (backslashIndex > closingIndex)
					{
						break;
					}

					StringHelpers.ReplaceRange(ref line, backslashIndex, 1, VerbatimBackslash);
					closingIndex += VerbatimBackslash.Length - 1;
				}

				int quoteIndex = index;

				// Quotes inside the raw text become placeholders, and ConvertVerbatimStrings writes each one back
				// doubled, the verbatim form of one quote. The search starts after the opening
				// quote at index, so that quote is kept.
				while (quoteIndex + 1 < line.Length && (quoteIndex = line.IndexOf("\"", quoteIndex + 1)) > -1)
				{
					if (quoteIndex >= closingIndex)
					{
						break;
					}

					StringHelpers.ReplaceRange(ref line, quoteIndex, 1, VerbatimDoubleQuote);
					closingIndex += VerbatimDoubleQuote.Length - 1;
				}
			}
		}
	}

	/// <summary>
	/// For each quote followed by the open tag, restores the placeholders up to the close tag as a
	/// doubled quote, a newline or a backslash. The text from that quote through the next quote
	/// after the close tag is then replaced by an @-prefixed literal. R"(a"b)" in the source ends
	/// as @"a""b". An incomplete literal stops the method.
	/// </summary>
	internal static void ConvertVerbatimStrings(ref string line)
	{
		int index = -1;

		while ((index = line.IndexOf("\"" + VerbatimOpenTag, index + 1)) > -1)
		{
			int closeIndex = line.IndexOf(VerbatimCloseTag, index + VerbatimOpenTag.Length);
			if (closeIndex == -1)
			{
				return;
			}

			int contentStart = index + "\"".Length + VerbatimOpenTag.Length;
			string content = line.Substring(contentStart, closeIndex - contentStart);
			content = content.Replace(VerbatimDoubleQuote, "\"\"");
			content = content.Replace(VerbatimLineJoin, StringHelpers.NewLine);
			content = content.Replace(VerbatimBackslash, "\\");

			int quoteIndex = line.IndexOf("\"", closeIndex);
			if (quoteIndex == -1)
			{
				return;
			}
			StringHelpers.ReplaceRange(ref line, index, 1 + quoteIndex - index, "@\"" + content + "\"");
		}
	}

	/// <summary>
	/// A line ending with FracturedInitializerStart loses it, and a line starting with FracturedInitializerBody loses it and its trailing
	/// ';'. A comment line that is exactly "//" + FracturedInitializerClose becomes "};" and reports addedClosingBrace.
	/// Other comment lines have all three markers removed.
	/// </summary>
	internal static void RemoveFracturedInitializerMarkers(ref string line, out bool addedClosingBrace)
	{
		bool doBrace;

		doBrace = false;
		if (line.IndexOf('$') > -1)
		{
			if (line.EndsWith(FracturedInitializerStart))
			{
				line = line.Substring(0, line.Length - FracturedInitializerStart.Length);
			}
			else if (line.TrimStart().StartsWith(FracturedInitializerBody))
			{
				line = StringHelpers.GetIndent(line) + line.TrimStart().Substring(FracturedInitializerBody.Length).TrimEnd(';');
			}
			else if (line.TrimStart() == CommentMarker + FracturedInitializerClose)
			{
				line = StringHelpers.GetIndent(line) + "};";
				doBrace = true;
			}

			if (line.TrimStart().StartsWith(CommentMarker))
			{
				line = line.Replace(FracturedInitializerStart, "");
				line = line.Replace(FracturedInitializerBody, "");
				line = line.Replace(FracturedInitializerClose, "");
			}
		}

		addedClosingBrace = doBrace;
	}

	/// <summary>
	/// Accessor and property names from one __declspec property attribute; either accessor name may
	/// be empty.
	/// </summary>
	private sealed class PropertyAccessors
	{
		internal string GetterName;
		internal string SetterName;
		internal string PropertyName;
		internal PropertyAccessors(string getterName, string setterName, string propertyName)
		{
			this.GetterName = getterName;
			this.SetterName = setterName;
			this.PropertyName = propertyName;
		}
	}

	/// <summary>
	/// Array syntax found by DetermineArrayKind. Only CPlusCLI changes what RunSecondPass does.
	/// </summary>
	private enum ArrayKind
	{
		Undetermined = 0,
		CPlus11 = 1,
		CPlusCLI = 2
	}
}
