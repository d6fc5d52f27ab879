using System;
using System.Collections.Generic;
using System.Text;
using System.Text.RegularExpressions;

/// <summary>
/// The statement converter: turns the C# statements and declarations left by the cleanup pass
/// into VB lines, with one VB block per C# block, and the notes and warnings of comment_tag
/// written as comments above the line they concern.
/// </summary>
internal class StylizeCode
{
	internal enum BlockType
	{
		Block, CatchBlock, CheckedBlock, ClassBlock, DoWhileBlock, ElseBlock, ElseIfBlock, EnumBlock,
		EventAddHandlerBlock, EventRemoveHandlerBlock, ExplicitEventBlock, FinallyBlock, FixedBlock,
		ForBlock, ForEachBlock, FunctionBlock, GetBlock, IfBlock, InterfaceBlock, LockBlock,
		NamespaceBlock, OperatorBlock, PropertyBlock, SetBlock, StructBlock, SubBlock, SwitchBlock,
		TryBlock, UncheckedBlock, UnknownBlock, UnsafeBlock, UsingBlock, WhileBlock
	}

	internal enum BlockState
	{
		WaitingForClosingBrace,
		WaitingForStatement
	}

	/// <summary>
	/// A block still open while converting.
	/// </summary>
	internal class OpenBlock
	{
		internal BlockType Kind;
		internal BlockState State;
		internal string Indent = "";
		internal string Tag = "";
		internal string EndKeyword = "";
		internal string AddedLines = "";
	}

	/// <summary>
	/// A block closed by CloseBlocks: its end statement and the lines to write after it.
	/// </summary>
	internal class ClosedBlock
	{
		internal string Tag = "";
		internal string AddedLines = "";
		internal string EndStatement = "";
		internal bool NeedsEndStatement;
	}

	/// <summary>
	/// One piece of the C# text: a statement or block header (Text), an opening or closing brace,
	/// a comment line or a blank line.
	/// </summary>
	private class Piece
	{
		internal char Kind; // 's' statement, '{', '}', 'c' comment, 'b' blank
		internal string Text = "";
		internal string Comment = "";
		internal bool EndsWithSemicolon;
	}

	private static string Unit
	{
		get { return string.IsNullOrEmpty(TextHelper.IndentString) ? "    " : TextHelper.IndentString; }
	}

	private static readonly Dictionary<string, string> typeNames = new Dictionary<string, string>
	{
		{"int", "Integer"}, {"long", "Long"}, {"short", "Short"}, {"byte", "Byte"}, {"bool", "Boolean"},
		{"string", "String"}, {"object", "Object"}, {"double", "Double"}, {"float", "Single"},
		{"decimal", "Decimal"}, {"char", "Char"}, {"uint", "UInteger"}, {"ulong", "ULong"},
		{"ushort", "UShort"}, {"sbyte", "SByte"}, {"void", "Void"}, {"dynamic", "Object"}
	};

	private static readonly Dictionary<string, string> modifierNames = new Dictionary<string, string>
	{
		{"public", "Public"}, {"private", "Private"}, {"protected", "Protected"}, {"internal", "Friend"},
		{"static", "Shared"}, {"readonly", "ReadOnly"}, {"const", "Const"}, {"virtual", "Overridable"},
		{"override", "Overrides"}, {"abstract", "MustOverride"}, {"sealed", "NotOverridable"},
		{"new", "Shadows"}, {"partial", "Partial"}, {"extern", ""}, {"unsafe", ""}, {"volatile", ""},
		{"async", "Async"}, {"implicit", "Widening"}, {"explicit", "Narrowing"}
	};

	private const string typePattern = @"[A-Za-z_][\w.]*(?:<[\w\s,.<>\[\]?]*>)?(?:\[[,\s]*\])*\??";
	/// <summary>
	/// A bracketed part with any brackets of its own: a call's arguments.
	/// </summary>
	private const string bracketsPattern = @"\((?>[^()]+|\((?<open>)|\)(?<-open>))*(?(open)(?!))\)";

	private class Context
	{
		internal string Indent;
		internal string Own = "";
		internal string Kind = "";   // Namespace, Class, Module, Structure, Interface, Enum, Sub, Function, Property, Get, Set, Loop, Select, Block
		internal string Name = "";
		internal string End = "";
		internal string LoopKind = ""; // For, Do, While (for Exit/Continue)
		internal string Increment = ""; // statement written before Loop for a converted C# for
		internal string PropertyType = "";
		internal List<string> Implements = new List<string>();
		internal string BaseName = ""; // the class a Class inherits
		internal bool Shared;          // a Shared member (or one of a Module), and the blocks within it
		internal string Declared = " "; // the names the start statements of for loops written as While loops declare in this block
		internal string Methods = " ", Calls = " "; // the methods a Class or Structure declares (" Show override ToString "), and the names its bodies call
	}

	/// <summary>
	/// Converts C# code (as left by the cleanup pass, or as typed) into VB. The flags are those of
	/// the callers: whole-file conversion, a statement-only conversion, conditional compilation
	/// present, ASP.NET script.
	/// </summary>
	internal static string BeautifyAndStylizeSourceCode(string code, bool convertAll, bool statementsOnly, bool hasConditionals, bool isAspNet)
	{
		if (isAspNet)
			return ConvertAspNetPage(code);
		// The integer names of one conversion do not carry over to the next.
		if (!statementsOnly)
		{
			integerNames.Clear();
			stringNames.Clear();
			declaredEvents.Clear();
			Members.ClearLocalVariables();
		}
		List<Piece> pieces = Split(code);
		foreach (Piece piece in pieces)
		{
			foreach (Match declared in Regex.Matches(piece.Text, @"\binterface\s+(\w+)"))
				declaredInterfaces.Add(declared.Groups[1].Value);
			// The members scan can't tell an event declaration (its keyword is in the hidden
			// string table), so the events found here are given to it for its passes.
			foreach (Match declared in Regex.Matches(piece.Kind == 's' ? piece.Text : "", @"(?<!@)\bevent\s+\S+\s+(\w+)"))
				if (declaredEvents.Add(declared.Groups[1].Value))
					Members.AddEvent(declared.Groups[1].Value, true, "", false);
			foreach (Match declared in Regex.Matches(piece.Text, @"\bdelegate\s+\S+\s+(\w+)"))
				declaredMethods.Add("new " + declared.Groups[1].Value);
			foreach (Match declared in Regex.Matches(Regex.Replace(piece.Text, @"""[^""]*""", ""), @"\bstring\s+(\w+)"))
				stringNames.Add(declared.Groups[1].Value);
		}
		string currentInterface = null;
		int depth = 0, interfaceDepth = 0;
		for (int i = 0; i + 1 < pieces.Count; i++)
		{
			if (pieces[i].Kind == '{') depth++;
			else if (pieces[i].Kind == '}' && --depth < interfaceDepth) currentInterface = null;
			Match declaredInterface = Regex.Match(pieces[i].Text, @"\binterface\s+(\w+)");
			if (declaredInterface.Success && pieces[i + 1].Kind == '{')
			{
				currentInterface = declaredInterface.Groups[1].Value;
				interfaceDepth = depth + 1;
				interfaceMembers[currentInterface] = " ";
			}
			else if (currentInterface != null && depth == interfaceDepth && pieces[i].Kind == 's')
			{
				Match member = Regex.Match(pieces[i].Text, @"(\w+)\s*(\(.*\)|\{.*\})?$");
				if (member.Success)
					interfaceMembers[currentInterface] += member.Groups[1].Value + " ";
			}
			Match method = Regex.Match(pieces[i].Text, @"^[^=(]*?\b(void|[\w.<>\[\]]+)\s+(\w+)\s*\([^)]*\)$");
			if (method.Success && pieces[i + 1].Kind == '{')
				declaredMethods.UnionWith(new string[] { method.Groups[2].Value, method.Groups[1].Value + " " + method.Groups[2].Value });
		}
		StringBuilder output = new StringBuilder();
		Stack<Context> blocks = new Stack<Context>();
		string unit = Unit;
		Context top = new Context { Indent = "", Kind = statementsOnly || HasTopLevelStatements(pieces) ? "Sub" : "" };
		blocks.Push(top);
		// The lines written take the members scan's passes in these blocks; statements converted
		// within a line (a lambda's body) in the blocks of that line, which are given back after.
		Stack<Context> outerBlocks = passBlocks;
		string outerOriginal = passOriginal;
		SourceCleanup.LineType outerLineType = passLineType;
		if (!statementsOnly || passBlocks == null)
			passBlocks = blocks;
		for (int i = 0; i < pieces.Count; i++)
		{
			Piece piece = pieces[i];
			Context current = blocks.Peek();
			string indent = current.Indent;
			if (piece.Kind == 'b')
			{
				output.Append(strings_CS.NewLine);
				continue;
			}
			if (piece.Kind == 'c')
			{
				Write(output, indent, piece.Text, "");
				continue;
			}
			if (piece.Kind == '}')
			{
				if (blocks.Count > 1)
				{
					Context closed = blocks.Pop();
					CloseBlock(output, closed, blocks, pieces, ref i);
					// A member's parameters and locals end with it.
					if (Regex.IsMatch(closed.Kind, "^(Sub|Function|Property|Event)$") && !IsInMember(blocks) && !Regex.IsMatch(blocks.Peek().Kind, "^(Property|Event)$"))
						Members.ClearLocalVariables();
					else if (closed.End == "End Set")
						Members.RemoveLocalVariables(1);
				}
				continue;
			}
			if (piece.Kind == '{')
			{
				// A bare block: its statements stay at the same level.
				blocks.Push(new Context { Indent = indent, Kind = "Block", LoopKind = current.LoopKind, End = "" });
				continue;
			}

			string text = piece.Text.Trim();
			bool opensBlock = i + 1 < pieces.Count && pieces[i + 1].Kind == '{';
			comment_tag.ResetComments();
			comment_tag.OriginalLine = text;
			passOriginal = text;
			passLineType = IsInMember(blocks) ? SourceCleanup.LineType.Other : SourceCleanup.GetLineType(text, opensBlock, ClassNameOf(blocks));
			text = ApplyMemberPasses(text, false);

			if (current.Kind == "Enum")
			{
				foreach (string member in strings_CS.split(text, ','))
					if (member.Trim().Length > 0)
						Write(output, indent, Regex.Replace(ConvertExpression(member.Trim()), @"^\w+", n => EscapeName(n.Value)), piece.Comment);
				continue;
			}
			if (current.Kind == "Select" && (text.StartsWith("case ") || text.StartsWith("default")))
			{
				// Case labels; a statement may follow the colon on the same piece.
				string rest = text;
				List<string> labels = new List<string>();
				Match m;
				while ((m = Regex.Match(rest, @"^(case\s+(.+?)|default)\s*:(?!:)\s*")).Success)
				{
					labels.Add(m.Groups[2].Success && m.Groups[2].Value.Length > 0 ? ConvertExpression(m.Groups[2].Value) : "Else");
					rest = rest.Substring(m.Length);
				}
				// Labels that follow at once share the Case line.
				while (rest.Trim().Length == 0 && i + 1 < pieces.Count && pieces[i + 1].Kind == 's' && (m = Regex.Match(pieces[i + 1].Text.Trim(), @"^(case\s+(.+?)|default)\s*:$")).Success)
				{
					labels.Add(m.Groups[2].Success && m.Groups[2].Value.Length > 0 ? ConvertExpression(m.Groups[2].Value) : "Else");
					i++;
				}
				Write(output, indent, "Case " + (labels.Contains("Else") ? "Else" : string.Join(", ", labels.ToArray())), piece.Comment);
				current.Name = "Case";
				if (rest.Trim().Length > 0)
				{
					Piece restPiece = new Piece { Kind = 's', Text = rest, EndsWithSemicolon = piece.EndsWithSemicolon };
					pieces.Insert(i + 1, restPiece);
				}
				continue;
			}
			if (current.Kind.EndsWith("Continue"))
			{
				// The else, catch or finally that keeps an if or try open.
				blocks.Pop();
				current = blocks.Peek();
				indent = current.Indent;
			}
			string stmtIndent = current.Kind == "Select" ? indent + unit : indent;
			string indentIn = stmtIndent + unit;

			string header;
			string tail;
			if (SplitControlHeader(text, out header, out tail) && tail.Length > 0)
			{
				// "if (x) y;" without braces: the statement, or the block that follows it, becomes a block.
				text = header;
				pieces.Insert(i + 1, new Piece { Kind = '{' });
				pieces.Insert(i + 2, new Piece { Kind = 's', Text = tail, EndsWithSemicolon = !opensBlock });
				pieces.Insert(StatementEnd(pieces, i + 2), new Piece { Kind = '}' });
				opensBlock = true;
			}
			else if (!opensBlock && !piece.EndsWithSemicolon && SplitControlHeader(text, out header, out tail) && i + 1 < pieces.Count && pieces[i + 1].Kind == 's')
			{
				// "if (x)" with the statement on the next line.
				pieces.Insert(i + 1, new Piece { Kind = '{' });
				pieces.Insert(StatementEnd(pieces, i + 2), new Piece { Kind = '}' });
				opensBlock = true;
			}

			if (opensBlock)
			{
				bool continuing = i > 0 && pieces[i - 1].Kind == '}' && Regex.IsMatch(text, @"^(else|catch|finally)\b");
				FindAccessors(pieces, i, out nextPropertyHasGet, out nextPropertyHasSet, out nextMemberIsIterator);
				Context block = OpenBlockFor(text, current, continuing, stmtIndent, indentIn, output, piece.Comment);
				nextPropertyHasGet = nextPropertyHasSet = true;
				block.Own = stmtIndent;
				pieces.RemoveAt(i + 1);
				blocks.Push(block);
				if (Regex.IsMatch(block.Kind, "^(Class|Structure|Module)$"))
					AddProperties(pieces, i + 1, block);
				continue;
			}
			string converted = ConvertStatement(text, current, blocks);
			if (converted == null)
				continue;
			foreach (string line in converted.Split('\n'))
				Write(output, stmtIndent, line, piece.Comment);
		}
		while (blocks.Count > 1)
		{
			Context closed = blocks.Pop();
			int none = pieces.Count;
			CloseBlock(output, closed, blocks, pieces, ref none);
		}
		passBlocks = outerBlocks;
		passOriginal = outerOriginal;
		passLineType = outerLineType;
		return output.ToString();
	}

	/// <summary>
	/// True when the code holds statements outside any block (a snippet of method body), so its
	/// declarations are local variables.
	/// </summary>
	private static bool HasTopLevelStatements(List<Piece> pieces)
	{
		int depth = 0;
		foreach (Piece piece in pieces)
		{
			if (piece.Kind == '{') depth++;
			else if (piece.Kind == '}') depth--;
			else if (piece.Kind == 's' && depth == 0 && Regex.IsMatch(piece.Text, @"^(if|for|foreach|while|do|switch|return|try|throw|lock|using\s*\()\b|^[\w.\[\]]+\s*([-+*/%&|^]?=[^=]|\+\+|--)|^[\w.]+\s*\(.*\)$"))
				return true;
		}
		return false;
	}

	/// <summary>
	/// Which accessors the property block opened after index holds, and whether the block yields its values (an iterator).
	/// </summary>
	private static void FindAccessors(List<Piece> pieces, int index, out bool hasGet, out bool hasSet, out bool hasYield)
	{
		hasGet = false; hasSet = false; hasYield = false;
		int depth = 0;
		for (int i = index + 1; i < pieces.Count; i++)
		{
			if (pieces[i].Kind == '{') depth++;
			else if (pieces[i].Kind == '}') { if (--depth == 0) return; }
			else if (pieces[i].Kind == 's' && Regex.IsMatch(pieces[i].Text, @"\byield\s+(return|break)\b"))
				hasYield = true;
			else if (pieces[i].Kind == 's' && depth == 1)
			{
				Match m = Regex.Match(pieces[i].Text, @"^(?:\w+\s+)*(get|set)$");
				if (m.Success && m.Groups[1].Value == "get") hasGet = true;
				if (m.Success && m.Groups[1].Value == "set") hasSet = true;
			}
		}
	}

	/// <summary>
	/// The interfaces the converted code declares (kept for the code converted after it too, as
	/// the files of a project are converted one by one, until the next conversion: ClearDeclared).
	/// </summary>
	private static HashSet<string> declaredInterfaces = new HashSet<string>();

	/// <summary>
	/// The methods the converted code declares: a name of one of them handed on as a value (an
	/// event handler, a delegate's target) takes AddressOf. Each stands with its return type too
	/// ("void Show"), so a call of a Sub is known.
	/// </summary>
	private static HashSet<string> declaredMethods = new HashSet<string>();

	/// <summary>
	/// The type parameters of the member whose header was converted last ("<T>" of Swap<T>).
	/// </summary>
	private static string typeParameters = "";

	/// <summary>
	/// Forgets the interfaces and methods of the code converted before (TextHelper.Reset).
	/// </summary>
	internal static void ClearDeclared()
	{
		declaredInterfaces.Clear();
		declaredMethods.Clear();
	}

	/// <summary>
	/// The events the code declares: a call of one raises it (RaiseEvent), and its test against
	/// null reads VB's hidden field (NameEvent).
	/// </summary>
	private static HashSet<string> declaredEvents = new HashSet<string>();

	private static bool nextPropertyHasGet = true, nextPropertyHasSet = true, nextMemberIsIterator;

	/// <summary>
	/// Writes one VB line with any notes gathered for it above it.
	/// </summary>
	private static void Write(StringBuilder output, string indent, string line, string comment)
	{
		line = ApplyMemberPasses(line, true);
		StringBuilder notes = new StringBuilder();
		comment_tag.GetAllCommentsSoFar(notes);
		comment_tag.ResetComments();
		foreach (string note in notes.ToString().Split(new string[] { strings_CS.NewLine }, StringSplitOptions.RemoveEmptyEntries))
			output.Append(strings_CS.NewLine + indent + note.Trim());
		string vbComment = comment.Length > 0 ? " " + ConvertComment(comment) : "";
		output.Append(strings_CS.NewLine + TextHelper.RestoreTabs(indent + line.TrimEnd() + vbComment));
	}

	/// <summary>
	/// The blocks open where the written lines stand, the C# line they come from and its kind
	/// (Other within a member, else as the members scan classifies it): what the members scan's
	/// passes need to know of a line.
	/// </summary>
	private static Stack<Context> passBlocks;
	private static string passOriginal = "";
	private static SourceCleanup.LineType passLineType;

	/// <summary>
	/// The members scan's passes over one line, each on the line whose words and tokens it is
	/// written for. On the C# line, before it is converted (with the current instance read as Me,
	/// as the passes name it): the renames, escapes and qualifications recorded for the locals and
	/// parameters, the fields and methods, in the class (and base class) and member the line is in,
	/// and what their types make of C#'s operators (string joins, chars, comparisons). On the VB
	/// line after: the events (RaiseEvent, AddHandler, As), an enum joined to a string (by its
	/// name, as C# joins it), and VB's forms of the escapes and joins the passes mark. A name
	/// counts only where the C# line has it too; a line a pass can't take keeps what it had.
	/// </summary>
	private static string ApplyMemberPasses(string line, bool vbLine)
	{
		if (passBlocks == null || line.Trim().Length == 0 || line.TrimStart().StartsWith("'"))
			return line;
		string given = line;
		Context type = TypeOf(passBlocks);
		bool inShared = false;
		foreach (Context c in passBlocks)
			inShared |= c.Shared;
		string className = type == null ? "" : type.Name, baseName = type == null ? "" : type.BaseName;
		// String and char literals are kept out of the passes' way (the event pass looks in them too).
		List<string> literals = new List<string>();
		line = Regex.Replace(line, @"""[^""]*""(?:c\b)?", m => { literals.Add(m.Value); return "\u0002" + (literals.Count - 1) + "\u0003"; });
		try
		{
			if (vbLine)
			{
				// The pass never meets the C# null test ("If E != Nothing Then") it looks ahead
				// from, and gets no lines to look ahead in.
				Members.ConvertEventReferences(ref line, passLineType, className, new List<string>(), 0);
				// An enum or an object joined to a string, or an enum Console writes (by its name, as C# writes it): a variable (named as C# names it), a property or a call of that type (read from a call or an element too), or an enum's value; a bracketed operation of such an object.
				string joinedOperand = @"[\w.]*\w(?:" + bracketsPattern + @"\.\w+)*(?:" + bracketsPattern + ")?", bracketed = "|" + bracketsPattern;
				line = Regex.Replace(line, @"(?<=&=?\s*)(?:" + joinedOperand + bracketed + @")(?![\w.(])|(?<![\w.])(?:" + joinedOperand + bracketed + @")(?=\s*&(?!=))|(?<=\bConsole\.Write(?:Line)?\()" + joinedOperand + @"(?=\))", m =>
				{
					Predicate<string> isObject = t => t.Length > 0 && !Conversion.VBTypeKeywords.ContainsKey(t) && !Regex.IsMatch(t, @"^(var|Nullable\(.*|T([A-Z]\w*)?)$");
					string joined = "";
					foreach (Match operand in Regex.Matches(m.Value, m.Value.StartsWith("(") ? @"(?<=^\(\s*|(?:[-+*/\\]|\bMod)\s*)" + joinedOperand + @"(?=\s*(?:[-+*/\\]|Mod\b|\)$))" : "^.*$"))
						joined = isObject(joined) ? joined : OperandType(operand.Value);
					return isObject(joined) && !(Regex.IsMatch(line.Substring(0, m.Index), @"\bConsole\.Write(?:Line)?\($") && line.Substring(m.Index + m.Length).StartsWith(")")) || Members.IsEnumType(joined) || Members.IsEnumType(Regex.Replace(m.Value, @"\.?\w+$", "")) ? m.Value + ".ToString()" : m.Value;
				});
				// The passes escape a name as C# does (@name) and mark string joins; VB writes [name] and &.
				line = Regex.Replace(line, @"\[@(\w+)\]|@(\w+)", m => "[" + m.Groups[1].Value + m.Groups[2].Value + "]");
				line = line.Replace(" " + TextHelper.TempAmpersandEquals + " ", " &= ").Replace(" " + TextHelper.TempAmpersand + " ", " & ");
			}
			else
			{
				// The comparisons pass writes VB's Is from the hidden string table, which this build
				// lacks, so C#'s == and != are kept from it (the statement converter writes them).
				line = Regex.Replace(line, @"\bthis\.", Constants.Me + ".").Replace("==", "\u0004").Replace("!=", "\u0005");
				if (passLineType == SourceCleanup.LineType.Other || passLineType == SourceCleanup.LineType.MethodHeader)
					Members.ConvertLocalVariableReferences(ref line, passOriginal);
				if (passLineType == SourceCleanup.LineType.Other || passLineType == SourceCleanup.LineType.FileLevelDeclaration)
				{
					Members.QualifyPrivateVariables(ref line, passOriginal, className, inShared);
					Members.QualifyGlobalVariables(ref line, className, baseName, passOriginal, inShared);
					// A C# method named without "(" is a method group (AddressOf), never a call.
					Members.ConvertFunctionReferences(ref line, passOriginal, false, className, inShared);
					Members.ConvertPrivateFunctionReferences(ref line, className, inShared);
					Members.ConvertGlobalFunctionReferences(ref line, className, baseName, passOriginal, inShared);
				}
				line = Regex.Replace(line, @"\b" + Constants.Me + @"\.", "this.").Replace("\u0004", "==").Replace("\u0005", "!=");
			}
		}
		catch
		{
			return given;
		}
		return Regex.Replace(line, @"\u0002(\d+)\u0003", m => literals[int.Parse(m.Groups[1].Value)]);
	}

	/// <summary>
	/// Records a local or parameter of the member being converted with the members scan, which
	/// renames one named like its Function or Property (or, but for case, like another local)
	/// and escapes one named like a VB keyword, with its note; one named like a method of its
	/// class but for case that the class calls is renamed too.
	/// </summary>
	private static void AddLocal(string name, string vbType, bool isParameter, string memberName, bool isFunction)
	{
		bool renamed;
		Members.AddVariable(name, Members.VariableScope.Local, ClassNameOf(passBlocks), vbType, isParameter, 0, false, false, vbType.Contains("(Of "), true, out renamed, memberName, isFunction);
		// One named like a method of its class but for case would hide it from the class's calls.
		Context type = TypeOf(passBlocks);
		Match method = Regex.Match(type == null ? "" : type.Methods, " (" + name + ") ", RegexOptions.IgnoreCase);
		if (method.Success && method.Groups[1].Value != name && type.Calls.Contains(" " + method.Groups[1].Value + " "))
			Members.GetVariable(name).IsRenamed = true;
		// So is one named like a type parameter of its method but for case (t of Swap<T>).
		if (Regex.IsMatch(typeParameters, @"\b" + name + @"\b", RegexOptions.IgnoreCase))
			Members.GetVariable(name).IsRenamed = true;
	}

	/// <summary>
	/// A local of the innermost member (in a property's Get or Set, of the property).
	/// </summary>
	private static void AddLocal(string name, string vbType)
	{
		foreach (Context c in passBlocks)
			if (c.Kind == "Sub" || c.Kind == "Function")
			{
				AddLocal(name, vbType, false, c.Name, c.Kind == "Function");
				return;
			}
	}

	/// <summary>
	/// Gives the members scan the classes, structures and enums a file declares, as it scans the
	/// files for their types (it can't tell a type's header: its keyword is in the hidden string
	/// table), so that no type name is taken for a member.
	/// </summary>
	internal static void AddTypes(List<string> lines)
	{
		foreach (string line in lines)
			foreach (Match declared in Regex.Matches(Regex.Replace(line, @"""[^""]*""|'.*", ""), @"\b(class|struct|enum)\s+(\w+)"))
				Members.AddType(declared.Groups[2].Value, declared.Groups[1].Value);
	}

	/// <summary>
	/// Gives the members scan the properties of a type before its lines are written (the scan
	/// can't tell a type's members: their keywords are in the hidden string table), so that its
	/// rule renames a field named like one but for case where the field is declared; and keeps
	/// the type's methods and the names its bodies call (type.Methods, type.Calls).
	/// </summary>
	private static void AddProperties(List<Piece> pieces, int start, Context type)
	{
		Match p;
		for (int i = start, depth = 0; i < pieces.Count && depth >= 0; i++)
		{
			if (depth == 0 && pieces[i].Kind == 's' && (p = Regex.Match(pieces[i].Text.Trim(), @"^(?:\[.*?\]\s*)*((?:(?:public|private|protected|internal|static|virtual|override|abstract|sealed|new|extern|unsafe)\s+)*)(?!class\b|struct\b|interface\b|enum\b)" + typePattern + @"\s+(\w+)\s*(\{.*\})?$")).Success && (p.Groups[3].Success || i + 1 < pieces.Count && pieces[i + 1].Kind == '{'))
				Members.AddFunction(pieces[i].Text.Trim(), p.Groups[2].Value, "", type.Name, !Regex.IsMatch(p.Groups[1].Value, @"^(public|internal|protected)\b"), true, p.Groups[1].Value.Contains("static") || type.Kind == "Module", 0, "");
			else if (depth == 0 && pieces[i].Kind == 's' && (p = Regex.Match(pieces[i].Text, @"^[^=(]*?\b[\w.<>\[\]]+\s+(\w+)\s*\(")).Success && p.Groups[1].Value != type.Name)
				type.Methods += (Regex.IsMatch(pieces[i].Text, @"\boverride\s") ? "override " : "") + p.Groups[1].Value + " ";
			else if (depth > 0 && pieces[i].Kind == 's')
				foreach (Match call in Regex.Matches(pieces[i].Text, @"(?<![\w.])(\w+)\s*\("))
					type.Calls += call.Groups[1].Value + " ";
			depth += pieces[i].Kind == '{' ? 1 : pieces[i].Kind == '}' ? -1 : 0;
		}
	}

	private static Context TypeOf(Stack<Context> blocks)
	{
		foreach (Context c in blocks)
			if (c.Kind == "Class" || c.Kind == "Structure" || c.Kind == "Module")
				return c;
		return null;
	}

	private static string ClassNameOf(Stack<Context> blocks)
	{
		return TypeOf(blocks) == null ? "" : TypeOf(blocks).Name;
	}

	private static void CloseBlock(StringBuilder output, Context closed, Stack<Context> blocks, List<Piece> pieces, ref int index)
	{
		string indent = closed.Own;
		if (closed.Increment.Length > 0)
			Write(output, closed.Indent, closed.Increment, "");
		if (closed.Kind == "If" || closed.Kind == "Try")
		{
			// An else/catch/finally that follows (after any comments) keeps the statement open.
			int next = index + 1;
			while (next < pieces.Count && (pieces[next].Kind == 'c' || pieces[next].Kind == 'b'))
				next++;
			if (next < pieces.Count && pieces[next].Kind == 's')
			{
				string t = pieces[next].Text.Trim();
				if ((closed.Kind == "If" && Regex.IsMatch(t, @"^else\b")) || (closed.Kind == "Try" && Regex.IsMatch(t, @"^(catch|finally)\b")))
				{
					blocks.Push(new Context { Indent = blocks.Peek().Indent, Kind = closed.Kind + "Continue", LoopKind = blocks.Peek().LoopKind });
					return;
				}
			}
		}
		if (closed.Kind == "Do")
		{
			// do { } while (x);
			int next = index + 1;
			Match m = next < pieces.Count ? Regex.Match(pieces[next].Text.Trim(), @"^while\s*\((.*)\)$") : Match.Empty;
			if (m.Success)
			{
				Write(output, indent, "Loop While " + ConvertExpression(m.Groups[1].Value), pieces[next].Comment);
				index = next;
				return;
			}
		}
		if (closed.End.Length > 0)
			Write(output, indent, closed.End, "");
	}

	/// <summary>
	/// An assignment within a condition ("(line = r.ReadLine()) != null") is written as a
	/// statement before the block, and for a loop again before its end (TextHelper's rewrite).
	/// </summary>
	private static string MoveAssignments(string condition, StringBuilder output, string indent, bool isLoop, Context block)
	{
		StringBuilder moved = new StringBuilder();
		OpenBlock open = new OpenBlock { Kind = isLoop ? BlockType.WhileBlock : BlockType.IfBlock };
		condition = " " + condition;
		TextHelper.MoveEmbeddedAssignments(ref condition, moved, open);
		foreach (string line in moved.ToString().Split(new string[] { strings_CS.NewLine, "\n" }, StringSplitOptions.RemoveEmptyEntries))
			if (line.Trim().Length > 0)
				Write(output, indent, line.Trim(), "");
		block.Increment = Regex.Replace(open.AddedLines.Trim(), @"\s*(\r?\n)\s*", strings_CS.NewLine + block.Indent);
		return condition.Trim();
	}

	/// <summary>
	/// Writes the VB header of a block and returns its context.
	/// </summary>
	private static Context OpenBlockFor(string text, Context parent, bool continuing, string stmtIndent, string indentIn, StringBuilder output, string comment)
	{
		Context block = new Context { Indent = indentIn, LoopKind = parent.LoopKind };
		Match m;
		string ownIndent = stmtIndent;
		if ((m = Regex.Match(text, @"^namespace\s+([\w.]+)$")).Success)
		{
			Write(output, ownIndent, "Namespace " + Regex.Replace(m.Groups[1].Value, @"\w+", n => EscapeName(n.Value)), comment);
			block.Kind = "Namespace"; block.End = "End Namespace";
			return block;
		}
		if ((m = Regex.Match(text, @"^((?:\[.*\]\s*)*)((?:\w+\s+)*?)(class|struct|interface|enum)\s+(\w+)\s*(<[^>]*>)?\s*(?::\s*(.*?))?(\s+where\s+.*)?$")).Success)
		{
			string attributes = ConvertAttributes(m.Groups[1].Value);
			string kind = m.Groups[3].Value;
			List<string> implements = new List<string>();
			List<string> mods = new List<string>(m.Groups[2].Value.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries));
			bool isStatic = mods.Remove("static");
			string vbKind = kind == "class" ? (isStatic ? "Module" : "Class") : kind == "struct" ? "Structure" : kind == "interface" ? "Interface" : "Enum";
			string modifiers = ConvertModifiers(mods, vbKind);
			string name = EscapeName(m.Groups[4].Value) + ConvertGenericParameters(m.Groups[5].Value, m.Groups[7].Value);
			string header = attributes + modifiers + vbKind + " " + name;
			if (kind == "enum" && m.Groups[6].Success && m.Groups[6].Value.Length > 0)
				header += " As " + ConvertType(m.Groups[6].Value.Trim());
			Write(output, ownIndent, header, comment);
			if (kind != "enum" && m.Groups[6].Success && m.Groups[6].Value.Trim().Length > 0)
			{
				List<string> inherits = new List<string>();
				implements = new List<string>();
				foreach (string baseType in SplitTopLevel(m.Groups[6].Value, ','))
				{
					string b = baseType.Trim();
					string simple = b.Substring(b.LastIndexOf('.') + 1);
					bool isInterface = kind == "interface" || kind == "struct" || (inherits.Count > 0 || implements.Count > 0) || (simple.Length > 1 && simple[0] == 'I' && char.IsUpper(simple[1])) || Utilities.IsInterface(b) || Utilities.IsInterface(simple) || declaredInterfaces.Contains(simple);
					(isInterface && kind != "interface" ? implements : inherits).Add(ConvertType(b));
				}
				block.BaseName = inherits.Count > 0 ? inherits[0] : "";
				if (inherits.Count > 0)
					Write(output, indentIn, "Inherits " + string.Join(", ", inherits.ToArray()), "");
				if (implements.Count > 0)
					Write(output, indentIn, "Implements " + string.Join(", ", implements.ToArray()), "");
				output.Append(strings_CS.NewLine);
			}
			block.Kind = vbKind; block.Name = m.Groups[4].Value; block.End = "End " + vbKind;
			block.Implements = implements;
			return block;
		}
		if ((m = Regex.Match(text, @"^(else\s+)?if\s*\((.*)\)$")).Success)
		{
			bool isElseIf = m.Groups[1].Success && continuing;
			string condition = isElseIf ? m.Groups[2].Value : MoveAssignments(m.Groups[2].Value, output, ownIndent, false, block);
			Write(output, ownIndent, (isElseIf ? "ElseIf " : "If ") + ConvertExpression(condition) + " Then", comment);
			block.Kind = "If"; block.End = "End If";
			return block;
		}
		if (text == "else")
		{
			Write(output, ownIndent, "Else", comment);
			block.Kind = "Else"; block.End = "End If";
			return block;
		}
		if (text == "try")
		{
			Write(output, ownIndent, "Try", comment);
			block.Kind = "Try"; block.End = "End Try";
			return block;
		}
		if ((m = Regex.Match(text, @"^catch\s*(?:\(\s*(" + typePattern + @")\s*(\w*)\s*\))?(?:\s*when\s*\((.*)\))?$")).Success)
		{
			string line = "Catch";
			if (m.Groups[1].Success && m.Groups[1].Value.Length > 0)
				line += " " + (m.Groups[2].Value.Length > 0 ? m.Groups[2].Value : "ex") + " As " + ConvertType(m.Groups[1].Value);
			if (m.Groups[3].Success && m.Groups[3].Value.Length > 0)
				line += " When " + ConvertExpression(m.Groups[3].Value);
			Write(output, ownIndent, line, comment);
			block.Kind = "Try"; block.End = "End Try";
			return block;
		}
		if (text == "finally")
		{
			Write(output, ownIndent, "Finally", comment);
			block.Kind = "Finally"; block.End = "End Try";
			return block;
		}
		if ((m = Regex.Match(text, @"^while\s*\((.*)\)$")).Success)
		{
			string condition = MoveAssignments(m.Groups[1].Value, output, ownIndent, true, block);
			Write(output, ownIndent, (frmConversionWizard.t_bUseDoWhile ? "Do While " : "While ") + ConvertExpression(condition), comment);
			block.Kind = "Loop"; block.LoopKind = frmConversionWizard.t_bUseDoWhile ? "Do" : "While"; block.End = frmConversionWizard.t_bUseDoWhile ? "Loop" : "End While";
			return block;
		}
		if (text == "do")
		{
			Write(output, ownIndent, "Do", comment);
			block.Kind = "Do"; block.LoopKind = "Do"; block.End = "Loop";
			return block;
		}
		if ((m = Regex.Match(text, @"^foreach\s*\(\s*(?:(" + typePattern + @")\s+)?(\w+)\s+in\s+(.*)\)$")).Success)
		{
			string type = m.Groups[1].Value;
			AddLocal(m.Groups[2].Value, ConvertType(type));
			string name = ApplyMemberPasses(m.Groups[2].Value, false);
			string variable = name + (type.Length == 0 || type == "var" ? "" : " As " + ConvertType(type));
			Write(output, ownIndent, "For Each " + variable + " In " + ConvertExpression(m.Groups[3].Value), comment);
			block.Kind = "Loop"; block.LoopKind = "For"; block.End = "Next" + (frmConversionWizard.t_bIncludeNextTags ? " " + name : "");
			return block;
		}
		if ((m = Regex.Match(text, @"^for\s*\((.*)\)$")).Success)
		{
			string[] parts = SplitTopLevel(m.Groups[1].Value, ';').ToArray();
			block.Kind = "Loop";
			if (parts.Length == 3 && TryConvertCountedFor(parts, out string forLine))
			{
				Write(output, ownIndent, forLine, comment);
				block.LoopKind = "For"; block.End = "Next" + (frmConversionWizard.t_bIncludeNextTags ? " " + forLine.Split(' ')[1] : "");
				return block;
			}
			// Any other for loop: its start statements, a While loop, the step before its end.
			if (parts.Length == 3)
			{
				// "int i = 0, j = 10" declares every name; "i = 0, j = 10" is a list of statements.
				// Names that an earlier loop of this block or an enclosing one declared are set again.
				Match typed = Regex.Match(parts[0].Trim(), @"^" + typePattern + @"\s+(?=\w+\s*=)");
				bool again = typed.Success;
				foreach (Match n in Regex.Matches(parts[0].Trim().Substring(typed.Length), @"(?:^|,)\s*(\w+)\s*=(?!=)"))
				{
					again &= new List<Context>(passBlocks).Exists(c => c.Declared.Contains(" " + n.Groups[1].Value + " "));
					parent.Declared += n.Groups[1].Value + " ";
				}
				foreach (string init in typed.Success && !again ? new List<string> { parts[0] } : SplitTopLevel(parts[0].Trim().Substring(typed.Length), ','))
					if (init.Trim().Length > 0)
						Write(output, ownIndent, ConvertStatement(init.Trim(), new Context { Kind = "Sub" }, null), "");
				Write(output, ownIndent, (frmConversionWizard.t_bUseDoWhile ? "Do While " : "While ") + (parts[1].Trim().Length > 0 ? ConvertExpression(parts[1]) : "True"), comment);
				List<string> steps = new List<string>();
				foreach (string step in SplitTopLevel(parts[2], ','))
					if (step.Trim().Length > 0)
						steps.Add(ConvertStatement(step.Trim(), new Context { Kind = "Sub" }, null));
				block.Increment = string.Join(strings_CS.NewLine + indentIn, steps.ToArray());
				block.LoopKind = frmConversionWizard.t_bUseDoWhile ? "Do" : "While"; block.End = frmConversionWizard.t_bUseDoWhile ? "Loop" : "End While";
				return block;
			}
		}
		if ((m = Regex.Match(text, @"^switch\s*\((.*)\)$")).Success)
		{
			Write(output, ownIndent, "Select Case " + ConvertExpression(m.Groups[1].Value), comment);
			block.Kind = "Select"; block.End = "End Select";
			return block;
		}
		if ((m = Regex.Match(text, @"^using\s*\((.*)\)$")).Success)
		{
			string resource = m.Groups[1].Value.Trim();
			Match d = Regex.Match(resource, @"^(" + typePattern + @")\s+(\w+)\s*=\s*(.*)$");
			if (d.Success)
			{
				AddLocal(d.Groups[2].Value, ConvertType(d.Groups[1].Value));
				resource = ApplyMemberPasses(d.Groups[2].Value, false) + (d.Groups[1].Value == "var" ? "" : " As " + ConvertType(d.Groups[1].Value)) + " = " + ConvertExpression(d.Groups[3].Value);
			}
			else
				resource = ConvertExpression(resource);
			Write(output, ownIndent, "Using " + resource, comment);
			block.Kind = "Block"; block.End = "End Using";
			return block;
		}
		if ((m = Regex.Match(text, @"^lock\s*\((.*)\)$")).Success)
		{
			Write(output, ownIndent, "SyncLock " + ConvertExpression(m.Groups[1].Value), comment);
			block.Kind = "Block"; block.End = "End SyncLock";
			return block;
		}
		if (Regex.IsMatch(text, @"^(unsafe|checked|unchecked|fixed\s*\(.*\))$"))
		{
			comment_tag.AddErrorComment(comment_tag.Type.Warning, "The C# '" + text.Split(' ', '(')[0] + "' block has no VB equivalent; its statements are converted as they stand.");
			Write(output, ownIndent, "' " + text, comment);
			block.Kind = "Block"; block.Indent = ownIndent; block.End = "";
			return block;
		}
		if (parent.Kind == "Property" || parent.Kind == "Event")
		{
			if ((m = Regex.Match(text, @"^((?:\w+\s+)*)(get|set|add|remove)$")).Success)
			{
				string accessor = m.Groups[2].Value;
				string mods = ConvertModifiers(new List<string>(m.Groups[1].Value.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries)), "Sub");
				string vb = accessor == "get" ? "Get" : accessor == "set" ? "Set(ByVal value As " + parent.PropertyType + ")" : accessor == "add" ? "AddHandler(ByVal value As " + parent.PropertyType + ")" : "RemoveHandler(ByVal value As " + parent.PropertyType + ")";
				Write(output, ownIndent, mods + vb, comment);
				string end = accessor == "get" ? "Get" : accessor == "set" ? "Set" : accessor == "add" ? "AddHandler" : "RemoveHandler";
				block.Kind = accessor == "get" ? "Function" : "Sub"; block.End = "End " + end;
				block.Name = parent.Name; block.Shared = parent.Shared;
				// A setter's value is a local of its own, which ends with it (a field named like it is the field).
				bool renamed;
				if (accessor == "set")
					Members.AddVariable("value", Members.VariableScope.Local, ClassNameOf(passBlocks), parent.PropertyType, true, 1, false, false, false, false, out renamed, "", false);
				return block;
			}
		}
		// Methods, constructors, operators, properties, indexers, events.
		string memberHeader;
		if (ConvertMemberHeader(text, parent, true, out memberHeader, out block.Kind, out block.PropertyType))
		{
			// A method or property with yield return is an iterator in VB.
			if (nextMemberIsIterator)
				memberHeader = new Regex(@"\b(?=(Function|Property)\s)").Replace(memberHeader, "Iterator ", 1);
			block.Name = Regex.Match(memberHeader, @"\b(?:Sub|Function|Property|Operator|Event)\s+\[?(\w+)").Groups[1].Value;
			block.Shared = parent.Kind == "Module" || Regex.IsMatch(memberHeader, @"^[^(]*\bShared\s");
			Write(output, ownIndent, memberHeader, comment);
			block.End = "End " + (block.Kind == "Event" ? "Event" : block.Kind == "Operator" ? "Operator" : block.Kind);
			if (block.Kind == "Operator") block.Kind = "Function";
			return block;
		}
		// An initializer ("new int[] { 1, 2 }" or "= {") or anything else: kept as a note.
		comment_tag.AddErrorComment(comment_tag.Type.ToDo, "The statement before this block was not recognised and is kept as it stood.");
		Write(output, ownIndent, ConvertExpression(text), comment);
		block.Kind = "Block"; block.End = "";
		return block;
	}

	/// <summary>
	/// Members of the interfaces a class implements (those the code declares, and a few of the
	/// framework's), so a public member of the same name gets its "Implements" clause (a method of
	/// a generic one where it takes the type argument: Equals(Money) of IEquatable(Of Money)).
	/// </summary>
	private static Dictionary<string, string> interfaceMembers = new Dictionary<string, string>
	{
		{"IDisposable", " Dispose "}, {"IComparable", " CompareTo "}, {"ICloneable", " Clone "},
		{"IEnumerable", " GetEnumerator "}, {"INotifyPropertyChanged", " PropertyChanged "}, {"IEquatable", " Equals "}
	};

	private static string ImplementsClause(Context parent, string name, List<string> mods, string parameters = "")
	{
		if (!mods.Contains("public"))
			return "";
		foreach (string implemented in parent.Implements)
		{
			string simple = Regex.Replace(implemented, @"\(Of .*\)$", "");
			simple = simple.Substring(simple.LastIndexOf('.') + 1);
			string names;
			if (interfaceMembers.TryGetValue(simple, out names) && names.Contains(" " + name + " ") && (!implemented.EndsWith(")") || parameters.Trim().Length == 0 || implemented.EndsWith("(Of " + ConvertType(Regex.Match(parameters, @"^\s*(.+?)\s+\w+\s*(,|$)").Groups[1].Value) + ")")))
				return " Implements " + implemented + "." + name;
		}
		return "";
	}

	/// <summary>
	/// The variables, fields and parameters of integral type seen so far.
	/// </summary>
	private static HashSet<string> integerNames = new HashSet<string>();

	/// <summary>
	/// The variables, fields, parameters, properties and methods of type string declared in the code.
	/// </summary>
	private static HashSet<string> stringNames = new HashSet<string>();

	private static bool IsIntegerOperand(string operand)
	{
		operand = operand.Trim();
		// A bracketed sum, difference or product of integers.
		if (Regex.IsMatch(operand, @"^\([^()]+\)$"))
			return Array.TrueForAll(Regex.Split(operand.Trim('(', ')'), @"[-+*%]|\bMod\b"), IsIntegerOperand);
		string type = OperandType(operand);
		return Regex.IsMatch(operand, @"^\d+[lLuU]*$") || integerNames.Contains(operand) || (operand.StartsWith("this.") && integerNames.Contains(operand.Substring(5))) ||
			Regex.IsMatch(type, @"^(Integer|Long|Short|Byte|UInteger|ULong|UShort|SByte)$") || type.Length == 0 && Regex.IsMatch(operand, @"\.(Count|Length)(\(\))?$");
	}

	/// <summary>
	/// The VB type of a variable, property or method the code declares, or of an element of its
	/// list or array or a pair's value, as written on a C# or VB line (a call with its arguments;
	/// a member read from a call or an element is taken by its name), or "".
	/// </summary>
	private static string OperandType(string operand)
	{
		string name = Regex.Replace(Regex.Replace(operand, @"\s*\((?:[^()]|\([^()]*\))*\)(?=\.)|\s*\(.*", ""), @"^this\.", Constants.Me + "."), method = name.Substring(name.LastIndexOf('.') + 1);
		Match cast = Regex.Match(operand, @"^CType\(.*,\s*([\w.]+)\)$");
		if (cast.Success)
			return cast.Groups[1].Value;
		string type = operand.EndsWith(")") ? "" : Members.GetVariableConvertedType(Regex.Replace(name, Members.Renamed_Suffix + "$", ""));
		if (type.Length == 0)
			type = Members.GetFunctionConvertedType(Regex.Replace(name, @"^(?=\w+$)", Constants.Me + "."));
		foreach (string declared in declaredMethods)
			if (type.Length == 0 && operand.EndsWith(")") && Regex.IsMatch(declared, @"^(?!void |new )\S+ " + method + "$"))
				type = ConvertType(declared.Substring(0, declared.Length - method.Length - 1));
		// An element of a list or an array, the value of a dictionary's pair.
		Match element = Regex.Match(type.Length == 0 && operand.EndsWith(")") ? Members.GetVariableConvertedType(method) : "", @"^(?:List\(Of (.+)\)|(.+)\(\))$");
		if (!element.Success && name.EndsWith(".Value"))
			element = Regex.Match(Members.GetVariableConvertedType(name.Substring(0, name.Length - 6)), @"^KeyValuePair\(Of [^,]+, (.+)\)()$");
		return element.Success ? element.Groups[1].Value + element.Groups[2].Value : type;
	}

	private static string AccessKeyword()
	{
		return nextPropertyHasGet && !nextPropertyHasSet ? "ReadOnly " : !nextPropertyHasGet && nextPropertyHasSet ? "WriteOnly " : "";
	}

	private static bool TryConvertCountedFor(string[] parts, out string line)
	{
		line = "";
		Match init = Regex.Match(parts[0].Trim(), @"^(?:(" + typePattern + @")\s+)?(\w+)\s*=\s*(.+)$");
		if (!init.Success || SplitTopLevel(parts[0], ',').Count > 1)
			return false;
		string variable = init.Groups[2].Value;
		if (init.Groups[1].Value.Length > 0)
			AddLocal(variable, ConvertType(init.Groups[1].Value));
		Match cond = Regex.Match(parts[1].Trim(), @"^" + variable + @"\s*(<=|<|>=|>)\s*(.+)$");
		// VB has no Char loop variable: a loop over a char is a While loop.
		if (!cond.Success || Members.GetVariableConvertedType(variable) == "Char")
			return false;
		string step = Regex.Replace(parts[2], @"\s+", "");
		string stepValue;
		if (step == variable + "++" || step == "++" + variable) stepValue = "1";
		else if (step == variable + "--" || step == "--" + variable) stepValue = "-1";
		else
		{
			Match s = Regex.Match(step, @"^" + variable + @"(\+|-)=(\w+)$");
			if (!s.Success)
				return false;
			stepValue = (s.Groups[1].Value == "-" ? "-" : "") + s.Groups[2].Value;
		}
		bool down = stepValue.StartsWith("-");
		string op = cond.Groups[1].Value;
		if (down != (op[0] == '>'))
			return false;
		string limit = ConvertExpression(cond.Groups[2].Value);
		if (op == "<") limit = TextHelper.SubtractOne(limit);
		else if (op == ">") limit = TextHelper.AddOne(limit);
		string type = init.Groups[1].Value;
		if (Regex.IsMatch(type, @"^(int|long|short|byte|uint|ulong|ushort|sbyte)$"))
			integerNames.Add(variable);
		line = "For " + ApplyMemberPasses(variable, false) + (type.Length > 0 && type != "var" ? " As " + ConvertType(type) : "") + " = " + ConvertExpression(init.Groups[3].Value) + " To " + limit + (stepValue == "1" ? "" : " Step " + stepValue);
		return true;
	}

	/// <summary>
	/// Converts a method, constructor, operator, property, indexer, event or delegate header.
	/// </summary>
	private static bool ConvertMemberHeader(string text, Context parent, bool hasBody, out string header, out string kind, out string propertyType)
	{
		header = ""; kind = ""; propertyType = ""; typeParameters = "";
		Match m = Regex.Match(text, @"^((?:\[.*?\]\s*)*)((?:(?:public|private|protected|internal|static|virtual|override|abstract|sealed|new|extern|unsafe|partial|async|implicit|explicit|readonly)\s+)*)(.*)$");
		// Return-value attributes ("[return: X]") go before the return type ("As <X> T").
		string returnAttributes = "";
		string attributes = ConvertAttributes(Regex.Replace(m.Groups[1].Value, @"\[\s*return\s*:\s*(.*?)\](?=\s*\[|\s*$)", r => { returnAttributes += "<" + ConvertExpression(r.Groups[1].Value) + "> "; return ""; }));
		List<string> mods = new List<string>(m.Groups[2].Value.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries));
		string rest = m.Groups[3].Value.Trim();
		bool inInterface = parent.Kind == "Interface";
		if (parent.Kind == "Module") mods.Remove("static");
		Match c;
		// Event with accessors, or a field-like event.
		if ((c = Regex.Match(rest, @"^event\s+(" + typePattern + @")\s+(\w+)$")).Success)
		{
			kind = "Event"; propertyType = ConvertType(c.Groups[1].Value);
			header = attributes + ConvertModifiers(mods, "Sub") + (hasBody ? "Custom Event " : "Event ") + c.Groups[2].Value + " As " + propertyType + ImplementsClause(parent, c.Groups[2].Value, mods);
			return true;
		}
		// Delegate.
		if ((c = Regex.Match(rest, @"^delegate\s+(" + typePattern + @")\s+(\w+)\s*(<[^>]*>)?\s*\((.*)\)$")).Success)
		{
			bool isSub = c.Groups[1].Value == "void";
			header = attributes + ConvertModifiers(mods, "Sub") + "Delegate " + (isSub ? "Sub " : "Function ") + c.Groups[2].Value + ConvertGenericParameters(c.Groups[3].Value) + "(" + ConvertParameters(c.Groups[4].Value) + ")" + (isSub ? "" : " As " + ConvertType(c.Groups[1].Value));
			kind = "Delegate";
			return true;
		}
		// Constructor.
		if (parent.Name.Length > 0 && (c = Regex.Match(rest, @"^" + parent.Name + @"\s*\(([^()]*)\)(?:\s*:\s*(base|this)\s*\((.*)\))?$")).Success)
		{
			kind = "Sub";
			bool isStatic = mods.Contains("static");
			header = attributes + ConvertModifiers(mods, "Sub") + "Sub New(" + ConvertParameters(c.Groups[1].Value, hasBody ? "New" : null, false) + ")";
			if (c.Groups[2].Success)
				header += strings_CS.NewLine + parent.Indent + Unit + (c.Groups[2].Value == "base" ? "MyBase" : "Me") + ".New(" + ConvertExpression(c.Groups[3].Value) + ")";
			return true;
		}
		// Destructor.
		if (parent.Name.Length > 0 && Regex.IsMatch(rest, @"^~" + parent.Name + @"\s*\(\s*\)$"))
		{
			kind = "Sub";
			header = "Protected Overrides Sub Finalize()";
			return true;
		}
		// Operator.
		if ((c = Regex.Match(rest, @"^(?:(" + typePattern + @")\s+)?operator\s+(\S+?)\s*\((.*)\)$")).Success)
		{
			kind = "Operator";
			string op = c.Groups[2].Value;
			string returnType = c.Groups[1].Value;
			if (op == "implicit" || op == "explicit" || returnType.Length == 0)
			{
				returnType = op;
				op = "CType";
			}
			else
				op = ConvertOperatorName(op);
			header = attributes + ConvertModifiers(mods, "Operator") + "Operator " + op + "(" + ConvertParameters(c.Groups[3].Value, hasBody ? op : null, false) + ") As " + ConvertType(returnType);
			return true;
		}
		// Method.
		if ((c = Regex.Match(rest, @"^(" + typePattern + @")\s+([\w.]+)\s*(<[^>]*>)?\s*\(([^()]*(?:\([^()]*\)[^()]*)*)\)(\s+where\s+.*)?$")).Success)
		{
			bool isSub = c.Groups[1].Value == "void";
			kind = isSub ? "Sub" : "Function";
			string name = c.Groups[2].Value;
			typeParameters = c.Groups[3].Value;
			string implements = "";
			if (name.Contains("."))
			{
				// Explicit interface implementation; named apart from a method of its class of that name (IEnumerable_GetEnumerator).
				implements = " Implements " + name;
				name = name.Substring(name.LastIndexOf('.') + 1);
				if (Regex.IsMatch(parent.Methods, " " + name + " ", RegexOptions.IgnoreCase))
					name = Regex.Match(implements, @"(\w+)\.\w+$").Groups[1].Value + "_" + name;
				mods.Add("private");
			}
			else
				implements = ImplementsClause(parent, name, mods, c.Groups[4].Value);
			if (!hasBody && mods.Contains("abstract") == false && !inInterface && !mods.Contains("extern") && !mods.Contains("partial"))
				comment_tag.AddErrorComment(comment_tag.Type.Note, "A method without a body was converted to a declaration.");
			// An overload of a method its class overrides: Overloads, as VB needs.
			string modifiers = inInterface ? "" : ConvertModifiers(mods, kind) + (parent.Methods.Contains(" override " + name + " ") && !mods.Contains("override") && !mods.Contains("new") ? "Overloads " : "");
			// An extern method (DllImport) gets the empty body VB requires.
			string externBody = mods.Contains("extern") && !hasBody ? strings_CS.NewLine + "End " + kind : "";
			// An extension method ("this T x" first) carries VB's Extension attribute.
			if (Regex.IsMatch(c.Groups[4].Value, @"^\s*this\s"))
				attributes = "<System.Runtime.CompilerServices.Extension()> " + attributes;
			header = attributes + modifiers + kind + " " + EscapeName(name) + ConvertGenericParameters(c.Groups[3].Value, c.Groups[5].Value) + "(" + ConvertParameters(c.Groups[4].Value, hasBody ? name : null, !isSub) + ")" + (isSub ? "" : " As " + returnAttributes + ConvertType(c.Groups[1].Value)) + implements + externBody;
			return true;
		}
		// Indexer.
		if ((c = Regex.Match(rest, @"^(" + typePattern + @")\s+this\s*\[(.*)\]$")).Success)
		{
			kind = "Property"; propertyType = ConvertType(c.Groups[1].Value);
			header = attributes + "Default " + (inInterface ? "" : ConvertModifiers(mods, "Property")) + AccessKeyword() + "Property Item(" + ConvertParameters(c.Groups[2].Value, hasBody ? "Item" : null, true) + ") As " + propertyType;
			return true;
		}
		// Property.
		if ((c = Regex.Match(rest, @"^(" + typePattern + @")\s+([\w.]+)$")).Success && (hasBody || parent.Kind == "Interface"))
		{
			kind = "Property"; propertyType = ConvertType(c.Groups[1].Value);
			string name = c.Groups[2].Value;
			string implements = "";
			if (name.Contains("."))
			{
				implements = " Implements " + name;
				name = name.Substring(name.LastIndexOf('.') + 1);
			}
			else
				implements = ImplementsClause(parent, name, mods);
			header = attributes + (inInterface ? "" : ConvertModifiers(mods, "Property")) + AccessKeyword() + "Property " + EscapeName(name) + "() As " + propertyType + implements;
			return true;
		}
		return false;
	}

	/// <summary>
	/// Converts one C# statement (no block) into one or more VB lines (joined with '\n'). Returns
	/// null for a statement that has no VB counterpart (a break ending a case).
	/// </summary>
	private static string ConvertStatement(string text, Context current, Stack<Context> blocks)
	{
		Match m;
		text = text.Trim();
		if (text.Length == 0)
			return null;
		if (text.StartsWith("#"))
			return ConvertDirective(text);
		if (text.StartsWith("[assembly:"))
			return ConvertAttributes(text).Trim();
		if ((m = Regex.Match(text, @"^using\s+(?:(\w+)\s*=\s*)?([\w.]+)$")).Success)
			return "Imports " + (m.Groups[1].Success && m.Groups[1].Value.Length > 0 ? m.Groups[1].Value + " = " : "") + Regex.Replace(m.Groups[2].Value, @"\w+", n => EscapeName(n.Value));
		if (text == "break")
		{
			if (current.Kind == "Select" || (blocks != null && InnermostBreakable(blocks) == "Select"))
				return null;
			return "Exit " + LoopKindOf(blocks);
		}
		if (text == "continue")
			return "Continue " + LoopKindOf(blocks);
		// An increment within a statement of a member: a prefix one is done on the line before
		// the statement, a postfix one on the line after it.
		string plain = Regex.Replace(text, @"""[^""]*""|'[^']*'", lit => new string(' ', lit.Length));
		Match inc = Regex.Match(plain, @"(?<![\w.\])])(@?[A-Za-z_][\w.]*(?:\[[^\[\]]*\])?)(\+\+|--)|(\+\+|--)(@?[A-Za-z_][\w.]*(?:\[[^\[\]]*\])?)(?![\w.\[(])");
		if (inc.Success && Regex.Matches(plain, @"\+\+|--").Count == 1 && !Regex.IsMatch(plain, @"^(\+\+|--)?(?:[\w.]|\[[^\[\]]*\])+(\+\+|--)?$|=>") && !Regex.IsMatch(current.Kind, "^(Class|Structure|Module|Interface|Namespace|Enum)?$"))
		{
			bool postfix = inc.Groups[1].Success && inc.Groups[1].Length > 0;
			string target = text.Substring(inc.Groups[postfix ? 1 : 4].Index, inc.Groups[postfix ? 1 : 4].Length);
			string rest = postfix && Regex.IsMatch(text, @"^(return|throw|yield)\b") || Regex.Matches(plain, @"(?<![\w.])" + Regex.Escape(Regex.Match(target, @"^@?[\w.]+").Value) + @"\b").Count > 1 ? null : ConvertStatement(text.Substring(0, inc.Index) + target + text.Substring(inc.Index + inc.Length), current, blocks);
			string step = ConvertStatement(target + ((postfix ? inc.Groups[2].Value : inc.Groups[3].Value) == "++" ? " += 1" : " -= 1"), current, blocks);
			if (rest != null)
				return postfix ? rest + "\n" + step : step + "\n" + rest;
		}
		if ((m = Regex.Match(text, @"^return\s*(.*)$")).Success)
		{
			bool inSub = blocks != null && InnermostMember(blocks) == "Sub";
			return m.Groups[1].Value.Length == 0 ? (inSub || blocks == null ? "Return" : "Return") : "Return " + ConvertExpression(m.Groups[1].Value, true);
		}
		if ((m = Regex.Match(text, @"^throw\s*(.*)$")).Success)
			return "Throw" + (m.Groups[1].Value.Length > 0 ? " " + ConvertExpression(m.Groups[1].Value) : "");
		if ((m = Regex.Match(text, @"^goto\s+(case\s+.*|default|\w+)$")).Success)
		{
			if (m.Groups[1].Value.StartsWith("case") || m.Groups[1].Value == "default")
			{
				comment_tag.AddErrorComment(comment_tag.Type.ToDo, "VB has no 'goto case'.");
				return "' " + text;
			}
			return "GoTo " + m.Groups[1].Value;
		}
		if ((m = Regex.Match(text, @"^(\w+)\s*:$")).Success)
			return m.Groups[1].Value + ":";
		if ((m = Regex.Match(text, @"^yield\s+(return\s+(.*)|break)$")).Success)
			return m.Groups[2].Success && m.Groups[2].Value.Length > 0 ? "Yield " + ConvertExpression(m.Groups[2].Value) : "Return";

		bool inMember = blocks == null || IsInMember(blocks) || current.Kind == "Sub" || current.Kind == "Function";
		bool inType = !inMember && (current.Kind == "Class" || current.Kind == "Structure" || current.Kind == "Module" || current.Kind == "Interface");

		// Events, delegates and members without a body (interface members, abstract members).
		string header; string kind; string propertyType;
		if (!inMember && (Regex.IsMatch(text, @"\bevent\b|\bdelegate\b") || text.EndsWith(")")) && ConvertMemberHeader(text, current, false, out header, out kind, out propertyType))
			return header;
		// An auto-property: "public int X { get; set; }".
		Match auto = Regex.Match(text, @"^(.*?)\s*\{(((?:\w+ )*)get;)?(((?:\w+ )*)set;)?(?<=;)\}$");
		if (auto.Success)
		{
			nextPropertyHasGet = auto.Groups[2].Length > 0;
			nextPropertyHasSet = auto.Groups[4].Length > 0;
			bool converted = ConvertMemberHeader(auto.Groups[1].Value, current, true, out header, out kind, out propertyType);
			nextPropertyHasGet = nextPropertyHasSet = true;
			if (converted && auto.Groups[3].Length + auto.Groups[5].Length == 0)
				return header.Replace("() As ", " As ");
			// An accessor with an access of its own ("private set"): a property over a field of its own.
			string field = "_" + Regex.Match(auto.Groups[1].Value, @"\w+$").Value;
			if (converted)
				return (header.Contains("Shared ") ? "Private Shared " : "Private ") + field + " As " + propertyType + "\n" + header + "\n" + Unit + ConvertModifiers(new List<string>(auto.Groups[3].Value.Split(' ')), "Sub") + "Get\n" + Unit + Unit + "Return " + field + "\n" + Unit + "End Get\n" +
					Unit + ConvertModifiers(new List<string>(auto.Groups[5].Value.Split(' ')), "Sub") + "Set(ByVal value As " + propertyType + ")\n" + Unit + Unit + field + " = value\n" + Unit + "End Set\nEnd Property";
		}

		// Declarations: [modifiers] type name [= value][, name [= value]].
		m = Regex.Match(text, @"^((?:\[.*?\]\s*)*)((?:(?:public|private|protected|internal|static|readonly|const|new|volatile|fixed)\s+)*)(" + typePattern + @")\s+(@?\w+\s*(?:=.*|,.*)?)$");
		if (m.Success && !IsExpressionStart(m.Groups[3].Value) && (m.Groups[2].Value.Length > 0 || inType || !Regex.IsMatch(m.Groups[4].Value, @"^\w+\s*=\s*=")))
			return ConvertDeclaration(ConvertAttributes(m.Groups[1].Value), current.Kind == "Module" ? Regex.Replace(m.Groups[2].Value, @"\bstatic\s+", "") : m.Groups[2].Value, m.Groups[3].Value, m.Groups[4].Value, inMember);

		// Event wiring.
		if ((m = Regex.Match(text, @"^([\w.\[\]()]+)\s*(\+|-)=\s*new\s+[\w.]+\s*\(\s*([\w.]+)\s*\)$")).Success)
			return (m.Groups[2].Value == "+" ? "AddHandler " : "RemoveHandler ") + ConvertExpression(m.Groups[1].Value) + ", " + Regex.Replace(ConvertExpression(m.Groups[3].Value), "^(?!AddressOf )", "AddressOf ");
		if ((m = Regex.Match(text, @"^([\w.]+)\s*(\+|-)=\s*((?:\(.*\)|\w+)\s*=>.*|delegate\b.*)$")).Success)
			return (m.Groups[2].Value == "+" ? "AddHandler " : "RemoveHandler ") + ConvertExpression(m.Groups[1].Value) + ", " + Regex.Replace(ConvertExpression(m.Groups[3].Value), @"^Function(?=\([^()]*\) [^\n]*$)", "Sub");

		if ((m = Regex.Match(text, @"^([\w.\[\]()]+)\s*(\+|-)=\s*(?:this\.)?(\w+)$")).Success && declaredMethods.Contains(m.Groups[3].Value))
			return (m.Groups[2].Value == "+" ? "AddHandler " : "RemoveHandler ") + ConvertExpression(m.Groups[1].Value) + ", AddressOf " + m.Groups[3].Value;

		// Increments and assignments.
		if ((m = Regex.Match(text, @"^(\+\+|--)(.+)$")).Success || (m = Regex.Match(text, @"^(.+?)(\+\+|--)$")).Success)
		{
			string target = m.Groups[1].Value == "++" || m.Groups[1].Value == "--" ? m.Groups[2].Value : m.Groups[1].Value;
			string op = m.Groups[1].Value == "++" || m.Groups[2].Value == "++" ? "+" : "-";
			return ConvertStatement(target + " " + op + "= 1", current, blocks);
		}
		if ((m = Regex.Match(text, @"^((?:[^""]|""[^""]*"")+?)\s*(\+|-|\*|/|%|&|\||\^|<<|>>|\?\?)?=(?![=>])\s*(.*)$")).Success && !m.Groups[1].Value.Contains("(") || (m.Success && Regex.IsMatch(m.Groups[1].Value, @"^[\w.]+(\[.*\]|\(.*\))?$")))
		{
			if (m.Success && m.Groups[1].Value.Trim().Length > 0 && !m.Groups[1].Value.EndsWith("!") && !m.Groups[1].Value.EndsWith("<") && !m.Groups[1].Value.EndsWith(">") && !m.Groups[1].Value.EndsWith("="))
			{
				string target = ConvertExpression(m.Groups[1].Value);
				// "X = x" (a field set from a parameter differing in case only) is the field in VB.
				if (Regex.IsMatch(target, @"^\w+$") && target != m.Groups[3].Value.Trim() && string.Equals(target, m.Groups[3].Value.Trim(), StringComparison.OrdinalIgnoreCase))
					target = "Me." + target;
				string value = ConvertExpression(m.Groups[3].Value);
				// A chained assignment ("a = b = 3", "rows[i][0] = rows[i][i] = 1"): VB reads the second '=' as a comparison, so b is set first, then a from it.
				Match chained = Regex.Match(m.Groups[3].Value, @"^(@?[\w.]+(?:\[[^\[\]]*\][\w.]*)*)\s*=(?![=>])");
				// Char arithmetic is on the codes: c += 1 (c++) gives c = ChrW(AscW(c) + 1).
				if ((m.Groups[2].Value == "+" || m.Groups[2].Value == "-") && Members.GetVariableConvertedType(target) == "Char")
					return target + " = ChrW(AscW(" + target + ") " + m.Groups[2].Value + " " + Regex.Replace(value, @"^ChrW\((.*)\)$", "$1") + ")";
				switch (m.Groups[2].Value)
				{
					case "": return chained.Success ? ConvertStatement(m.Groups[3].Value, current, blocks) + "\n" + target + " = " + ConvertExpression(chained.Groups[1].Value) : target + " = " + value;
					case "%": return target + " = " + target + " Mod " + value;
					case "&": return target + " = " + target + " And " + value;
					case "|": return target + " = " + target + " Or " + value;
					case "^": return target + " = " + target + " Xor " + value;
					case "??": return target + " = If(" + target + ", " + value + ")";
					case "/": return target + (IsIntegerOperand(m.Groups[1].Value) && IsIntegerOperand(m.Groups[3].Value) ? " \\= " : " /= ") + value;
					default: return target + " " + m.Groups[2].Value + "= " + value;
				}
			}
		}
		if ((m = Regex.Match(text, @"^(?:this\.)?(\w+)\s*\((.*)\)$")).Success && declaredEvents.Contains(m.Groups[1].Value))
			return "RaiseEvent " + m.Groups[1].Value + "(" + ConvertExpression(m.Groups[2].Value) + ")";
		string expression = ConvertExpression(text);
		// A statement can't start with '(' in VB: "((Circle)obj).Draw()" loses its outer brackets,
		// and "(a * b).Print()" or "(a ?? b).Print()" is called.
		int closing = expression.StartsWith("(") ? FindClose(expression, 0) : -1;
		if (closing > 0 && SplitTopLevel(expression.Substring(1, closing - 1), ' ').Count == 1)
			expression = expression.Substring(1, closing - 1) + expression.Substring(closing + 1);
		if (Regex.IsMatch(text, @"^new\s") || Regex.IsMatch(expression, @"^(\(|If\()"))
			return "Call " + expression;
		return expression;
	}

	private static bool IsExpressionStart(string word)
	{
		return word == "return" || word == "new" || word == "throw" || word == "await" || word == "yield" || word == "goto" || word == "else" || word == "case" || word == "using" || word == "delete";
	}

	private static string ConvertDeclaration(string attributes, string modifierText, string type, string rest, bool inMember)
	{
		List<string> mods = new List<string>(modifierText.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries));
		bool isConst = mods.Contains("const");
		string modifiers = ConvertModifiers(mods, "Dim");
		if (modifiers.Length == 0)
			modifiers = inMember ? "Dim " : "Private ";
		else if (isConst && !modifiers.Contains("Const"))
			modifiers += "Const ";
		if (inMember && modifiers.StartsWith("Shared "))
		{
			modifiers = "Static ";
		}
		List<string> names = new List<string>();
		foreach (string part in SplitTopLevel(rest, ','))
		{
			Match v = Regex.Match(part.Trim(), @"^@?(\w+)\s*(?:=\s*(.*))?$", RegexOptions.Singleline);
			if (!v.Success)
				return modifiers + ConvertExpression(rest);
			string name = EscapeName(v.Groups[1].Value);
			string vbType = ConvertType(type);
			bool renamed;
			if (inMember)
				AddLocal(v.Groups[1].Value, vbType);
			else if (TypeOf(passBlocks) != null) // a field, with the members scan (which renames it where a property of its type is named like it but for case)
				Members.AddVariable(v.Groups[1].Value, Regex.IsMatch(modifierText, @"\b(public|protected|internal)\b") || TypeOf(passBlocks).Kind == "Structure" ? Members.VariableScope.Global : Members.VariableScope.Private, ClassNameOf(passBlocks), vbType, false, 0, isConst, mods.Contains("static"), vbType.Contains("(Of "), true, out renamed, "", false);
			if (Regex.IsMatch(type, @"^(int|long|short|byte|uint|ulong|ushort|sbyte)$"))
				integerNames.Add(name);
			name = ApplyMemberPasses(name, false);
			if (!v.Groups[2].Success)
			{
				names.Add(name + (type == "var" ? "" : " As " + vbType));
				continue;
			}
			string value = v.Groups[2].Value.Trim();
			Match arrayNew = Regex.Match(value, @"^new\s+(" + typePattern.Replace(@"(?:\[[,\s]*\])*\??", "") + @")\s*\[\s*([^\]]+)\s*\]((?:\s*\[[\s,]*\])*)$");
			if (arrayNew.Success)
			{
				// new T[n] gives an array of upper bound n - 1.
				names.Add(name + "(" + UpperBounds(arrayNew.Groups[2].Value) + ")" + arrayNew.Groups[3].Value.Replace(" ", "").Replace('[', '(').Replace(']', ')') + " As " + ConvertType(arrayNew.Groups[1].Value));
				continue;
			}
			Match objectNew = Regex.Match(value, @"^new\s+(" + typePattern + @")\s*\(((?:[^()]|\((?:[^()]|\([^()]*\))*\))*)\)$");
			if (objectNew.Success && (type == "var" || ConvertType(objectNew.Groups[1].Value) == vbType) && !isConst && inMember && frmConversionWizard.t_bUseAsNewWhereApplicable)
			{
				names.Add(name + " As " + ConvertExpression(value));
				continue;
			}
			names.Add(name + (type == "var" ? "" : " As " + vbType) + " = " + ConvertExpression(value, type.StartsWith("Func<")));
		}
		return attributes + modifiers + string.Join(", ", names.ToArray());
	}

	private static string ConvertDirective(string text)
	{
		Match m = Regex.Match(text, @"^#\s*(\w+)\s*(.*)$");
		switch (m.Groups[1].Value)
		{
			case "region": return "#Region \"" + m.Groups[2].Value.Trim() + "\"";
			case "endregion": return "#End Region";
			case "if": return "#If " + ConvertExpression(m.Groups[2].Value) + " Then";
			case "elif": return "#ElseIf " + ConvertExpression(m.Groups[2].Value) + " Then";
			case "else": return "#Else";
			case "endif": return "#End If";
			case "define": return "#Const " + m.Groups[2].Value.Trim() + " = True";
			case "undef": return "#Const " + m.Groups[2].Value.Trim() + " = False";
			default:
				comment_tag.AddErrorComment(comment_tag.Type.Note, "VB has no '#" + m.Groups[1].Value + "' directive.");
				return "' " + text;
		}
	}

	private static string LoopKindOf(Stack<Context> blocks)
	{
		if (blocks != null)
			foreach (Context c in blocks)
				if (c.LoopKind.Length > 0)
					return c.LoopKind;
		return "Do";
	}

	private static string InnermostBreakable(Stack<Context> blocks)
	{
		foreach (Context c in blocks)
		{
			if (c.Kind == "Select") return "Select";
			if (c.Kind == "Loop" || c.Kind == "Do") return "Loop";
		}
		return "";
	}

	private static string InnermostMember(Stack<Context> blocks)
	{
		foreach (Context c in blocks)
			if (c.Kind == "Sub" || c.Kind == "Function")
				return c.Kind;
		return "";
	}

	private static bool IsInMember(Stack<Context> blocks)
	{
		return InnermostMember(blocks).Length > 0;
	}

	/// <summary>
	/// Splits "if (x) y" into its header and the statement that follows it.
	/// </summary>
	private static bool SplitControlHeader(string text, out string header, out string tail)
	{
		header = text; tail = "";
		Match m = Regex.Match(text, @"^(else\s+if|if|while|for|foreach|using|lock)\s*\(");
		if (m.Success)
		{
			int close = FindClose(text, m.Length - 1);
			if (close < 0)
				return false;
			header = text.Substring(0, close + 1);
			tail = text.Substring(close + 1).Trim();
			return true;
		}
		m = Regex.Match(text, @"^(else|do)\b\s*");
		if (m.Success)
		{
			header = m.Groups[1].Value;
			tail = text.Substring(m.Length).Trim();
			return true;
		}
		return false;
	}

	/// <summary>
	/// The index after the statement that starts at pieces[index]: one that opens a block ends
	/// with it, a control header without braces with the statement after it, and an if or a try
	/// with its else, catch or finally (the last of headers that follow each other: "for (...) if (...)").
	/// </summary>
	private static int StatementEnd(List<Piece> pieces, int index)
	{
		string header, tail, last = pieces[index].Text.Trim();
		while (!pieces[index].EndsWithSemicolon && SplitControlHeader(last, out header, out tail) && tail.Length > 0)
			last = tail;
		int end = index + 1;
		if (end < pieces.Count && pieces[end].Kind == '{')
			for (int depth = 0; end < pieces.Count; end++)
			{
				if (pieces[end].Kind == '{') depth++;
				else if (pieces[end].Kind == '}' && --depth == 0) { end++; break; }
			}
		else if (end < pieces.Count && pieces[end].Kind == 's' && !pieces[index].EndsWithSemicolon && SplitControlHeader(last, out header, out tail) && tail.Length == 0)
			end = StatementEnd(pieces, end);
		if (end < pieces.Count && pieces[end].Kind == 's' && (Regex.IsMatch(last, @"^(else\s+)?if\b") && Regex.IsMatch(pieces[end].Text.Trim(), @"^else\b") ||
			Regex.IsMatch(last, @"^(try|catch)\b") && Regex.IsMatch(pieces[end].Text.Trim(), @"^(catch|finally)\b")))
			end = StatementEnd(pieces, end);
		return end;
	}

	private static int FindClose(string text, int open)
	{
		int depth = 0;
		for (int i = open; i < text.Length; i++)
		{
			char c = text[i];
			if (c == '"' || (c == '\'' && IsCharLiteral(text, i))) { i = LiteralEnd(text, i) - 1; }
			else if (c == '(' || c == '[' || c == '{') depth++;
			else if (c == ')' || c == ']' || c == '}')
			{
				depth--;
				if (depth == 0) return i;
			}
		}
		return -1;
	}

	/// <summary>
	/// Splits text at a separator that is outside brackets, generic argument lists and literals.
	/// </summary>
	private static List<string> SplitTopLevel(string text, char separator)
	{
		List<string> parts = new List<string>();
		int depth = 0, start = 0;
		for (int i = 0; i < text.Length; i++)
		{
			char c = text[i];
			if (c == '"' || (c == '\'' && IsCharLiteral(text, i))) { i = LiteralEnd(text, i) - 1; }
			else if (c == '(' || c == '[' || c == '{') depth++;
			else if (c == ')' || c == ']' || c == '}') depth--;
			else if (c == '<' && IsGenericOpen(text, i)) depth++;
			else if (c == '>' && depth > 0 && IsGenericClose(text, i)) depth--;
			else if (c == separator && depth == 0)
			{
				parts.Add(text.Substring(start, i - start));
				start = i + 1;
			}
		}
		parts.Add(text.Substring(start));
		return parts;
	}

	private static bool IsGenericOpen(string text, int index)
	{
		return index > 0 && char.IsLetterOrDigit(text[index - 1]) && Regex.IsMatch(text.Substring(index), @"^<[\w\s,.<>\[\]?]*>");
	}

	private static bool IsGenericClose(string text, int index)
	{
		return text.LastIndexOf('<', index) > -1 && !(index + 1 < text.Length && text[index + 1] == '=');
	}

	/// <summary>
	/// Splits C# text into statements, braces, comments and blank lines.
	/// </summary>
	private static List<Piece> Split(string code)
	{
		List<Piece> pieces = new List<Piece>();
		StringBuilder current = new StringBuilder();
		int depth = 0;
		int i = 0;
		int newLines = 0;
		Action flush = () =>
		{
			if (current.ToString().Trim().Length > 0)
				pieces.Add(new Piece { Kind = 's', Text = current.ToString().Trim() });
			current.Length = 0;
		};
		while (i < code.Length)
		{
			char c = code[i];
			if (c == '\r') { i++; continue; }
			if (c == '\n')
			{
				if (current.ToString().Trim().Length == 0)
				{
					newLines++;
					if (newLines >= 2 && pieces.Count > 0 && pieces[pieces.Count - 1].Kind != 'b')
						pieces.Add(new Piece { Kind = 'b' });
				}
				else if (current.ToString().TrimStart().StartsWith("#"))
				{
					flush();
					newLines = 1;
				}
				else
					current.Append(' ');
				if (current.ToString().Trim().Length == 0)
					current.Length = 0;
				if (current.Length > 0)
					newLines = 0;
				i++;
				continue;
			}
			if (c == '\n' || current.Length == 0 && char.IsWhiteSpace(c)) { i++; continue; }
			if (current.Length > 0 || !char.IsWhiteSpace(c))
				if (c != ' ' || current.Length > 0)
					newLines = 0;
			bool vbComment = c == '\'' && !IsCharLiteral(code, i);
			if ((c == '/' && i + 1 < code.Length && code[i + 1] == '/') || vbComment)
			{
				// A C# comment, or one the cleanup pass has already given its VB marker.
				int end = code.IndexOf('\n', i);
				if (end < 0) end = code.Length;
				string comment = code.Substring(i, end - i).TrimEnd('\r');
				if (current.ToString().Trim().Length > 0 && depth == 0)
				{
					// A comment after code on the same line stays with that statement.
					string textSoFar = current.ToString().Trim();
					current.Length = 0;
					current.Append(textSoFar);
					pieces.Add(new Piece { Kind = 's', Text = textSoFar, Comment = comment });
					current.Length = 0;
				}
				else if (pieces.Count > 0 && current.Length == 0 && pieces[pieces.Count - 1].Kind != 'c' && pieces[pieces.Count - 1].Kind != 'b' && !StartsLine(code, i))
					pieces[pieces.Count - 1].Comment = comment;
				else
					pieces.Add(new Piece { Kind = 'c', Text = ConvertComment(comment) });
				i = end;
				continue;
			}
			if (c == '/' && i + 1 < code.Length && code[i + 1] == '*')
			{
				int end = code.IndexOf("*/", i + 2);
				if (end < 0) end = code.Length - 2;
				foreach (string line in code.Substring(i + 2, end - i - 2).Split('\n'))
				{
					string l = line.Trim().TrimStart('*').Trim();
					if (l.Length > 0)
						pieces.Add(new Piece { Kind = 'c', Text = "' " + l });
				}
				i = end + 2;
				continue;
			}
			if (c == '"' || c == '\'' || (c == '@' && i + 1 < code.Length && code[i + 1] == '"'))
			{
				int start = i;
				i = LiteralEnd(code, i);
				current.Append(code.Substring(start, i - start));
				continue;
			}
			int lambdaClose;
			if (c == '{' && Regex.IsMatch(current.ToString(), @"(=>|\bdelegate\s*(\([^()]*\))?)\s*$") && (lambdaClose = FindClose(code, i)) > 0)
			{
				// A lambda's or anonymous method's body stays in its statement, its line breaks
				// marked; the cleanup pass may have dropped the ';' that ends the statement.
				current.Append(code.Substring(i, lambdaClose - i + 1).Replace("\r", "").Replace('\n', '\u0001'));
				i = lambdaClose + 1;
				if (depth == 0 && !Regex.IsMatch(code.Substring(i), @"^\s*[;,.)]"))
				{
					pieces.Add(new Piece { Kind = 's', Text = current.ToString().Trim(), EndsWithSemicolon = true });
					current.Length = 0;
				}
				continue;
			}
			if (c == '(' || c == '[') depth++;
			else if (c == ')' || c == ']') depth--;
			if (depth == 0 && c == ']' && current.ToString().TrimStart().StartsWith("[assembly:"))
			{
				current.Append(c);
				flush();
				i++;
				continue;
			}
			if (depth == 0 && c == ';')
			{
				string text = current.ToString().Trim();
				current.Length = 0;
				pieces.Add(new Piece { Kind = 's', Text = text, EndsWithSemicolon = true });
				i++;
				continue;
			}
			if (depth == 0 && c == '{')
			{
				// An initializer brace ("= {", "new int[] {", "new Foo {", "new {") stays in the statement.
				string before = current.ToString().TrimEnd();
				if (before.EndsWith("=") || (before.EndsWith("]") && !Regex.IsMatch(before, @"\bthis\s*\[")) || (Regex.IsMatch(before, @"\bnew(?:\s+(?:[\w.]+(?:\s*<[\w.<>,\s]*>)?)?\s*(\(.*\))?)?$") && !Regex.IsMatch(before, @"^(using|if|while|for|foreach|lock|switch|catch|fixed)\s*\(")) || before.EndsWith("(") || before.EndsWith(","))
				{
					int close = FindClose(code, i);
					if (close > 0)
					{
						current.Append(Regex.Replace(code.Substring(i, close - i + 1), @"\s+", " "));
						i = close + 1;
						continue;
					}
				}
				// "get;" "set;" auto-properties.
				int closeBrace = FindClose(code, i);
				if (closeBrace > 0 && Regex.IsMatch(code.Substring(i, closeBrace - i + 1), @"^\{\s*((public|private|protected|internal)\s+)*(get\s*;)?\s*((public|private|protected|internal)\s+)*(set\s*;)?\s*\}$") && Regex.IsMatch(code.Substring(i, closeBrace - i + 1), @"\b(get|set)\b"))
				{
					string body = code.Substring(i, closeBrace - i + 1);
					current.Append(" " + Regex.Replace(Regex.Replace(body, @"\s+", " "), @" ?([{};]) ?", "$1"));
					pieces.Add(new Piece { Kind = 's', Text = current.ToString().Trim(), EndsWithSemicolon = true });
					current.Length = 0;
					i = closeBrace + 1;
					continue;
				}
				flush();
				pieces.Add(new Piece { Kind = '{' });
				i++;
				continue;
			}
			if (depth == 0 && c == '}')
			{
				flush();
				pieces.Add(new Piece { Kind = '}' });
				i++;
				continue;
			}
			if (depth == 0 && c == ':' && Regex.IsMatch(current.ToString().Trim(), @"^(case\s+[^?]+|default)$") && !(i + 1 < code.Length && code[i + 1] == ':'))
			{
				current.Append(':');
				flush();
				i++;
				continue;
			}
			current.Append(c);
			i++;
		}
		flush();
		return pieces;
	}

	/// <summary>
	/// The index after the literal starting at start. String literals are in the form the cleanup
	/// pass leaves them (VB: a doubled quote stands for a quote, no escapes; an '@' prefix is
	/// passed over); char literals keep their C# escapes ('\'', '\\').
	/// </summary>
	private static int LiteralEnd(string code, int start)
	{
		int i = start;
		if (code[i] == '@') i++;
		char quote = code[i];
		i++;
		while (i < code.Length)
		{
			if (quote == '\'' && code[i] == '\\') { i += 2; continue; }
			if (code[i] == quote)
			{
				if (quote == '"' && i + 1 < code.Length && code[i + 1] == '"') { i += 2; continue; }
				break;
			}
			i++;
		}
		return Math.Min(i + 1, code.Length);
	}

	private static bool IsCharLiteral(string code, int index)
	{
		return Regex.IsMatch(code.Substring(index, Math.Min(4, code.Length - index)), @"^'(\\.|[^\\'\r\n])'");
	}

	private static bool StartsLine(string code, int index)
	{
		for (int i = index - 1; i >= 0; i--)
		{
			if (code[i] == '\n') return true;
			if (!char.IsWhiteSpace(code[i])) return false;
		}
		return true;
	}

	private static string ConvertComment(string comment)
	{
		if (comment.StartsWith("'"))
			return comment;
		if (comment.StartsWith("///"))
			return "'''" + comment.Substring(3);
		if (comment.StartsWith("//"))
			return "'" + comment.Substring(2);
		return comment;
	}

	private static string ConvertModifiers(List<string> mods, string memberKind)
	{
		StringBuilder result = new StringBuilder();
		bool isType = memberKind == "Class" || memberKind == "Structure" || memberKind == "Interface" || memberKind == "Enum" || memberKind == "Module";
		if (mods.Contains("protected") && mods.Contains("internal"))
		{
			result.Append("Protected Friend ");
			mods.Remove("protected"); mods.Remove("internal");
		}
		foreach (string mod in mods)
		{
			string vb;
			if (mod == "abstract" && isType) vb = "MustInherit";
			else if (mod == "sealed" && isType) vb = "NotInheritable";
			else if (mod == "static" && memberKind == "Class") vb = "";
			else if (mod == "const") vb = "Const";
			else if (!modifierNames.TryGetValue(mod, out vb)) vb = "";
			if (vb.Length > 0)
				result.Append(vb + " ");
		}
		return result.ToString();
	}

	private static string ConvertAttributes(string text)
	{
		text = text.Trim();
		if (text.Length == 0)
			return "";
		StringBuilder result = new StringBuilder();
		foreach (Match m in Regex.Matches(text, @"\[(.*?)\](?=\s*\[|\s*$)"))
			result.Append("<" + ConvertExpression(m.Groups[1].Value.Replace("assembly:", "Assembly: ")) + "> ");
		return result.ToString();
	}

	private static string ConvertGenericParameters(string text, string constraints = "")
	{
		text = text.Trim();
		if (text.Length < 2)
			return "";
		List<string> parameters = new List<string>();
		foreach (string parameter in text.Substring(1, text.Length - 2).Split(','))
		{
			// "where T : A, new()" gives "T As {A, New}".
			Match where = Regex.Match(constraints, @"\bwhere\s+" + parameter.Trim() + @"\s*:\s*(.*?)(?=\s+where\s|$)");
			List<string> types = new List<string>();
			if (where.Success)
				foreach (string type in SplitTopLevel(where.Groups[1].Value, ','))
					types.Add(type.Trim() == "new()" ? "New" : type.Trim() == "class" ? "Class" : type.Trim() == "struct" ? "Structure" : ConvertType(type));
			parameters.Add(parameter.Trim() + (types.Count == 1 ? " As " + types[0] : types.Count > 1 ? " As {" + string.Join(", ", types.ToArray()) + "}" : ""));
		}
		return "(Of " + string.Join(", ", parameters.ToArray()) + ")";
	}

	private static string ConvertOperatorName(string op)
	{
		switch (op)
		{
			case "==": return "=";
			case "!=": return "<>";
			case "!": return "Not";
			case "%": return "Mod";
			case "&": return "And";
			case "|": return "Or";
			case "^": return "Xor";
			case "true": return "IsTrue";
			case "false": return "IsFalse";
			default: return op;
		}
	}

	/// <summary>
	/// A parameter list; those of a member with a body (memberName) are its locals.
	/// </summary>
	private static string ConvertParameters(string text, string memberName = null, bool isFunction = false)
	{
		if (text.Trim().Length == 0)
			return "";
		List<string> result = new List<string>();
		foreach (string part in SplitTopLevel(text, ','))
		{
			Match m = Regex.Match(part.Trim(), @"^((?:\[.*?\]\s*)*)(this\s+)?(ref\s+|out\s+|params\s+|in\s+)?(" + typePattern + @")\s+(\w+)(?:\s*=\s*(.*))?$");
			if (!m.Success)
			{
				// A lambda parameter without a type.
				result.Add(part.Trim());
				continue;
			}
			string passing = m.Groups[3].Value.Trim();
			string prefix = passing == "ref" ? "ByRef " : passing == "out" ? "<System.Runtime.InteropServices.Out()> ByRef " : passing == "params" ? "ByVal ParamArray " : "ByVal ";
			string optional = m.Groups[6].Success && m.Groups[6].Value.Length > 0 ? "Optional " : "";
			if (Regex.IsMatch(m.Groups[4].Value, @"^(int|long|short|byte|uint|ulong|ushort|sbyte)$"))
				integerNames.Add(m.Groups[5].Value);
			if (memberName != null)
				AddLocal(m.Groups[5].Value, ConvertType(m.Groups[4].Value), true, memberName, isFunction);
			result.Add(ConvertAttributes(m.Groups[1].Value) + optional + prefix + (memberName != null ? ApplyMemberPasses(EscapeName(m.Groups[5].Value), false) : EscapeName(m.Groups[5].Value)) + " As " + ConvertType(m.Groups[4].Value) + (optional.Length > 0 ? " = " + ConvertExpression(m.Groups[6].Value) : ""));
		}
		return string.Join(", ", result.ToArray());
	}

	private static string EscapeName(string name)
	{
		return Conversion.IsVBKeyword(name) ? "[" + name + "]" : name;
	}

	/// <summary>
	/// Converts a C# type name: keywords, generic arguments, arrays, nullable types; a name that is a VB keyword is escaped.
	/// </summary>
	internal static string ConvertType(string type)
	{
		type = type.Trim();
		if (type.EndsWith("?"))
			return "Nullable(Of " + ConvertType(type.Substring(0, type.Length - 1)) + ")";
		if (type.EndsWith("]"))
		{
			int open = type.LastIndexOf('[');
			return ConvertType(type.Substring(0, open)) + "(" + type.Substring(open + 1, type.Length - open - 2).Replace(" ", "") + ")";
		}
		int lt = type.IndexOf('<');
		if (lt > 0 && type.EndsWith(">"))
		{
			List<string> args = new List<string>();
			foreach (string arg in SplitTopLevel(type.Substring(lt + 1, type.Length - lt - 2), ','))
				args.Add(ConvertType(arg));
			return type.Substring(0, lt) + "(Of " + string.Join(", ", args.ToArray()) + ")";
		}
		string vb;
		return typeNames.TryGetValue(type, out vb) ? vb : Conversion.VBTypeKeywords.ContainsKey(type) ? type : EscapeName(type);
	}

	/// <summary>
	/// Converts a C# expression: operators, literals, casts, generic arguments, indexers, lambdas
	/// (valueWanted: its value is returned or a Func's).
	/// </summary>
	internal static string ConvertExpression(string text, bool valueWanted = false)
	{
		text = text.Trim();
		if (text.Length == 0)
			return text;
		// Literals are taken out first, so no later step changes them.
		List<string> literals = new List<string>();
		StringBuilder masked = new StringBuilder();
		for (int i = 0; i < text.Length; i++)
		{
			char c = text[i];
			if (c == '"' || (c == '@' && i + 1 < text.Length && text[i + 1] == '"') || (c == '\'' && IsCharLiteral(text, i)))
			{
				int end = LiteralEnd(text, i);
				string literal = text.Substring(i, end - i).TrimStart('@');
				if (c == '\'' )
					literal = ConvertCharLiteral(literal);
				else if (end < text.Length && text[end] == 'c')
				{
					// A char literal the cleanup pass has already converted ("a"c).
					literal += "c";
					end++;
				}
				literals.Add(literal);
				masked.Append("\u0002" + (literals.Count - 1) + "\u0003");
				i = end - 1;
				continue;
			}
			masked.Append(c);
		}
		string s = masked.ToString();
		// A char literal's code, where C# takes the char as a number: AscW.
		MatchEvaluator charCode = m => literals[int.Parse(m.Value.Trim('\u0002', '\u0003'))].EndsWith("c") ? "AscW(" + m.Value + ")" : m.Value;

		// Lambdas; a statement body becomes VB lines of its own, ended by End Sub (End Function
		// when it returns a value).
		List<string> bodies = new List<string>();
		Match lambda;
		// A lambda whose value is an increment (() => ++n) makes it a statement and returns the value after it, or,
		// where the value is wanted (returned, a Func's), the value before a postfix one (() => n++).
		s = Regex.Replace(s, @"=>\s*(\+\+|--)?\s*(@?[\w.]+(?:\[[^\[\]]*\])*)(\+\+|--)?(?=\s*(?:[),]|$))", m => m.Groups[1].Success || m.Groups[3].Success && valueWanted ? "=> { " + m.Value.Substring(2) + "; return " + m.Groups[2].Value + (m.Groups[3].Value == "++" ? " - 1" : m.Groups[3].Value == "--" ? " + 1" : "") + "; }" : m.Value);
		while ((lambda = Regex.Match(s, @"(=>|\bdelegate\s*(\([^()]*\))?)\s*\{")).Success && FindClose(s, lambda.Index + lambda.Length - 1) > 0)
		{
			int open = lambda.Index + lambda.Length - 1, close = FindClose(s, open);
			string body = Regex.Replace(s.Substring(open + 1, close - open - 1), @"\u0002(\d+)\u0003", m => literals[int.Parse(m.Groups[1].Value)]).Replace('\u0001', '\n');
			string lines = "";
			foreach (string line in BeautifyAndStylizeSourceCode(body, false, true, false, false).Replace("\r", "").Split('\n'))
				if (line.Trim().Length > 0)
					lines += "\n" + Unit + line;
			bodies.Add(lines + "\nEnd " + (Regex.IsMatch(body, @"\breturn\s*[^\s;]") ? "Function" : "Sub"));
			s = s.Substring(0, open) + "\u0004" + (bodies.Count - 1) + "\u0005" + s.Substring(close + 1);
		}
		s = Regex.Replace(s, @"\bdelegate\s*(?:\(([^()]*)\))?\s*(?=\u0004)", m => "Function(" + ConvertParameters(m.Groups[1].Value) + ") ");
		while (s != (s = Regex.Replace(s, @"(?:\(([\w\s,]*)\)|\b(\w+))\s*=>\s*((?:[^(),]|\((?:[^()]|\([^()]*\))*\))*)", m => ConvertExpressionLambda(m.Groups[1].Value + m.Groups[2].Value, m.Groups[3].Value))))
		{
		}
		// LINQ's Count, First, Last, Min or Max given a lambda: in VB a collection's own property of
		// that name (a List's Count, a LinkedList's First) hides it, so it is called on AsEnumerable().
		s = Regex.Replace(s, @"(?<=[\w)\]\u0003])\.(Count|First|Last|Min|Max)(?=\s*\(\s*(?:Function|Sub)\()", ".AsEnumerable()$0");
		// A method named without "(" is handed on as a value (a method group): AddressOf.
		s = Regex.Replace(s, @"(?<![\w.@])((?:@?\w+\.)*)(\w+)(?![\w.(\[<]|\s*\()", m => IsMethodGroup(m.Groups[1].Value.TrimEnd('.').Replace("@", ""), m.Groups[2].Value) ? "AddressOf " + m.Value : m.Value);
		// typeof, default, sizeof, is, as.
		s = Regex.Replace(s, @"\btypeof\s*\(([^()]*)\)", m => "GetType(" + ConvertType(m.Groups[1].Value) + ")");
		s = Regex.Replace(s, @"\bdefault\s*\(([^()]*)\)", m => "CType(Nothing, " + ConvertType(m.Groups[1].Value) + ")");
		s = Regex.Replace(s, @"((?:[\w.]|\([^()]*\)|\[[^\[\]]*\])+)\s+is\s+(" + typePattern + @")(?=\s*($|\)|&&|\|\||[?:]))", m => "TypeOf " + m.Groups[1].Value + " Is " + ConvertType(m.Groups[2].Value));
		s = Regex.Replace(s, @"((?:[\w.]|\([^()]*\)|\[[^\[\]]*\])+)\s+as\s+(" + typePattern + @")", m => "TryCast(" + m.Groups[1].Value + ", " + ConvertType(m.Groups[2].Value) + ")");
		// Casts to keyword types (of a negated operand too, and again for those within the operands) and simple casts "(Type)name", of an element or a member after a call or an element too.
		while (s != (s = Regex.Replace(s, @"\(((?:int|long|short|byte|bool|string|object|double|float|decimal|char|uint|ulong|ushort|sbyte)(?:\[[,\s]*\])*)\)\s*(-?@?[\w.]+(?:" + bracketsPattern + @"|\[[^\[\]]*\]|\.\w+)*|\u0002\d+\u0003|\((?:[^()]|\((?:[^()]|\([^()]*\))*\))*\))", m => ConvertCast(m.Groups[1].Value, m.Groups[2].Value, charCode))))
		{
		}
		// A cast to an enum of a literal or a call.
		s = Regex.Replace(s, @"\(([A-Z][\w.]*)\)\s*(\d+|[A-Z][\w.]*" + bracketsPattern + @")", m => Members.IsEnumType(m.Groups[1].Value) ? "CType(" + m.Groups[2].Value + ", " + ConvertType(m.Groups[1].Value) + ")" : m.Value);
		s = Regex.Replace(s, @"\(([A-Z][\w.]*(?:<[\w\s,<>]*>)?(?:\[[,\s]*\])*)\)\s*([a-z_][\w.]*(?:" + bracketsPattern + @"|\[[^\[\]]*\]|\.\w+)*|" + bracketsPattern + @")", m => "CType(" + m.Groups[2].Value + ", " + ConvertType(m.Groups[1].Value) + ")");
		// Object creation with initializers and arrays.
		s = Regex.Replace(s, @"\bnew\s+(" + typePattern.Replace(@"(?:\[[,\s]*\])*\??", "") + @")\s*\[([^\]]*)\]((?:\s*\[[\s,]*\])*)(\s*\{)?", m => "New " + ConvertType(m.Groups[1].Value) + "(" + UpperBounds(m.Groups[2].Value) + ")" + m.Groups[3].Value.Replace(" ", "").Replace('[', '(').Replace(']', ')') + (m.Groups[4].Success ? " {" : " {}"));
		s = Regex.Replace(s, @"\bnew\s*\[\s*\]\s*\{", "{");
		s = Regex.Replace(s, @"\bnew\s*\{([^{}]*)\}", m => "New With {" + Regex.Replace(m.Groups[1].Value, @"(^|,)\s*(\w+)\s*=(?!=)", "$1 .$2 =").Trim() + "}");
		// A collection initializer's elements may be in braces of their own (a dictionary's pairs), or be objects or
		// collections with initializers, converted first; a comma after the last element goes.
		while (s != (s = Regex.Replace(s, @"\bnew\s+(" + typePattern + @")\s*(\(([^()]*)\))?\s*\{((?:[^{}]|(?<=[{,]\s*|\b(?:With|From)\s*)\{(?>[^{}]|\{(?<d>)|\}(?<-d>))*(?(d)(?!))\})*)\}", m =>
		{
			string items = Regex.Replace(m.Groups[4].Value, @",(\s*)$", "$1");
			return "New " + ConvertType(m.Groups[1].Value) + (m.Groups[2].Success ? "(" + m.Groups[3].Value + ")" : "") + (Regex.IsMatch(items, @"^\s*\w+\s*=[^=]") ? " With {" + Regex.Replace(items, @"(^|,)\s*(\w+)\s*=(?!=)", "$1 .$2 =") : " From {" + items) + "}";
		})))
		{
		}
		s = Regex.Replace(s, @"\bnew\s+(" + typePattern + @")\s*\(\s*(?:this\.)?(\w+)\s*\)", m => declaredMethods.Contains(m.Groups[2].Value) || declaredMethods.Contains("new " + m.Groups[1].Value) || Regex.IsMatch(m.Groups[1].Value, @"(EventHandler|Callback|ThreadStart)$") ? "New " + ConvertType(m.Groups[1].Value) + "(AddressOf " + m.Groups[2].Value + ")" : m.Value);
		s = Regex.Replace(s, @"\bnew\s+(" + typePattern + @")", m => "New " + ConvertType(m.Groups[1].Value));
		// Generic arguments in calls and type names.
		s = Regex.Replace(s, @"(\w)<([\w\s,.]+(?:<[\w\s,.]+>)?)>(?=\s*[\(.\)]|\s*$|\s*\{)", m => m.Groups[1].Value + "(Of " + ConvertTypeList(m.Groups[2].Value) + ")");
		// Indexers: name[...] to name(...), nested ones too; not a type name escaped after New, Of or Is.
		while (s != (s = Regex.Replace(s, @"(?<=[\w)\]\u0003])(?<!\b(?:New|Of|Is)\s*)\s*\[([^\[\]]*)\]", m => "(" + m.Groups[1].Value + ")")))
		{
		}
		// A '+' beside a string literal joins strings: VB's '&'.
		s = Regex.Replace(s, @"(?<=\u0002(\d+)\u0003)\s*\+(?![+=])\s*|\s*(?<!\+)\+(?!=)\s*(?=\u0002(\d+)\u0003)", m => literals[int.Parse(m.Groups[1].Success ? m.Groups[1].Value : m.Groups[2].Value)].EndsWith("c") ? m.Value : " " + TextHelper.TempAmpersand + " ");
		// A char literal beside '-' is its code, as C# subtracts chars as numbers: AscW.
		s = Regex.Replace(s, @"(?<=-\s*)\u0002\d+\u0003|\u0002\d+\u0003(?=\s*-)", charCode);
		// So does a '+' beside a string variable, member or call (ToString()), and each '+' after a joined string.
		s = Regex.Replace(s, @"(?<=(?:(?<![\w.])(?:\w+\.)*(\w+)(?:\(\))?)?)\s*(?<!\+)\+(?![+=])\s*(?=(?:(?:\w+\.)*(\w+)(?:\(\))?(?![\w.(\[]))?)", m => Array.Exists(new string[] { m.Groups[1].Value, m.Groups[2].Value }, n => stringNames.Contains(n) || n == "ToString") ? " " + TextHelper.TempAmpersand + " " : m.Value);
		// So does a '+' beside a bracketed conditional with a string literal for a result.
		s = Regex.Replace(s, @"(?<![\w\])])(" + bracketsPattern + @")\s*\+(?![+=])\s*|\s*(?<!\+)\+(?!=)\s*(?=(" + bracketsPattern + "))", m =>
		{
			Match c = Regex.Match(m.Groups[1].Value + m.Groups[2].Value, @"^\((?:[^()?]|" + bracketsPattern + @")*\?\s*\u0002(\d+)\u0003\s*:|:\s*\u0002(\d+)\u0003\s*\)$");
			return c.Success && !literals[int.Parse(c.Groups[1].Value + c.Groups[2].Value)].EndsWith("c") ? m.Groups[1].Value + " " + TextHelper.TempAmpersand + " " : m.Value;
		});
		while (s != (s = Regex.Replace(s, @"(" + TextHelper.TempAmpersand + @"\s*(?:!(?!=)\s*)?(?:[\w.@]|\u0002\d+\u0003|\((?:[^()]|\([^()]*\))*\))+)\s*\+(?![+=])\s*", "$1 " + TextHelper.TempAmpersand + " ")))
		{
		}
		// A negation joined to a string keeps its operand: VB's Not binds weaker than &.
		s = Regex.Replace(s, @"(?<=" + TextHelper.TempAmpersand + @"\s*)!(?!=)\s*((?:[\w.@]|\u0002\d+\u0003|\((?:[^()]|\([^()]*\))*\))+)|!(?!=)\s*((?:[\w.@]|\u0002\d+\u0003|\((?:[^()]|\([^()]*\))*\))+)(?=\s*" + TextHelper.TempAmpersand + ")", "(!$1$2)");
		// Operators.
		s = ConvertConditional(s);
		s = Regex.Replace(s, @"\?\?", " ?? ");
		// a ?? b to If(a, b), again for those within the operands.
		while (s != (s = Regex.Replace(s, @"((?:[\w.]|\u0002\d+\u0003|\((?:[^()]|\([^()]*\))*\))+)\s*\?\?\s*((?:[^,()]|\((?:[^()]|\([^()]*\))*\))+)", m => "If(" + m.Groups[1].Value.Trim() + ", " + m.Groups[2].Value.Trim() + ")")))
		{
		}
		s = Regex.Replace(s, @"(?<![\w.])(?:this\.)?(\w+)(?=\s*[!=]=\s*null\b)", m => declaredEvents.Contains(m.Groups[1].Value) ? m.Groups[1].Value + "Event" : m.Value);
		s = Regex.Replace(s, @"\s*!=\s*null\b", " IsNot Nothing");
		s = Regex.Replace(s, @"\s*==\s*null\b", " Is Nothing");
		s = Regex.Replace(s, @"\bnull\s*!=\s*", "Nothing IsNot ");
		s = Regex.Replace(s, @"\bnull\s*==\s*", "Nothing Is ");
		s = Regex.Replace(s, @"==", " = ");
		s = Regex.Replace(s, @"!=", " <> ");
		s = Regex.Replace(s, @"&&", " AndAlso ");
		s = Regex.Replace(s, @"\|\|", " OrElse ");
		s = Regex.Replace(s, @"(?<![<>=!])!(?!=)", " Not ");
		s = Regex.Replace(s, @"(?<![&])&(?![&=])", " And ");
		s = Regex.Replace(s, @"(?<![|])\|(?![|=])", " Or ");
		s = Regex.Replace(s, @"\^", " Xor ");
		s = Regex.Replace(s, @"%", " Mod ");
		// Division of two integers stays an integer division.
		s = Regex.Replace(s, @"(?<![\w.)])([\w.]+(?:\((?:[^()]|\([^()]*\))*\))?|\([^()]+\))\s*/(?![/=*])\s*([\w.]+(?:\((?:[^()]|\([^()]*\))*\))?)(?![\w.(])", m => IsIntegerOperand(m.Groups[1].Value) && IsIntegerOperand(m.Groups[2].Value) ? m.Groups[1].Value + " \\ " + m.Groups[2].Value : m.Value);
		s = Regex.Replace(s, @"~", " Not ");
		s = s.Replace(TextHelper.TempAmpersandEquals, "&=").Replace(TextHelper.TempAmpersand, "&");
		if (Regex.IsMatch(masked.ToString(), @"\(\s*[\w.]+\s*=[^=>]"))
			comment_tag.AddErrorComment(comment_tag.Type.ToDo, "VB has no assignment within an expression.");
		// Embedded increments: a note, since VB has no increment operator.
		if (Regex.IsMatch(s, @"\+\+|--(?=\w)|(?<=\w)--"))
			comment_tag.AddErrorComment(comment_tag.Type.ToDo, "VB has no increment or decrement operator within an expression.");
		// Keywords.
		s = Regex.Replace(s, @"\bnull\b", "Nothing");
		s = Regex.Replace(s, @"\bthis\b", "Me");
		s = Regex.Replace(s, @"\bbase\b", "MyBase");
		s = Regex.Replace(s, @"\btrue\b", "True");
		s = Regex.Replace(s, @"\bfalse\b", "False");
		s = Regex.Replace(s, @"\bawait\b", "Await");
		s = Regex.Replace(s, @"(?<=\bfrom\s+\w+\s+in\s.*)\b" + Constants.OrderBy + @"\b", Constants.VbOrderBy);
		s = Regex.Replace(s, @"\b(int|long|short|byte|bool|string|object|double|float|decimal|char|uint|ulong|ushort|sbyte)\.(?=\w)", m => ConvertType(m.Groups[1].Value) + ".");
		s = Regex.Replace(s, @"(?<![\w.])Enum\.(?=\w)", "[Enum].");
		s = Regex.Replace(s, @"\bout\s+|\bref\s+", "");
		// Numeric suffixes.
		s = Regex.Replace(s, @"\b(\d+(?:\.\d+)?)[fF]\b", "$1F");
		s = Regex.Replace(s, @"\b(\d+(?:\.\d+)?)[mM]\b", "$1D");
		s = Regex.Replace(s, @"\b(\d+)[uU][lL]\b", "$1UL");
		s = Regex.Replace(s, @"\b(\d+)[uU]\b", "$1UI");
		s = Regex.Replace(s, @"\b(\d+)[lL]\b", "$1L");
		s = Regex.Replace(s, @"\b0x([0-9a-fA-F]+)", "&H$1");
		s = Regex.Replace(s, @"\s{2,}", " ").Replace("( ", "(").Replace(" )", ")");
		s = Regex.Replace(s, @"\u0002(\d+)\u0003", m => literals[int.Parse(m.Groups[1].Value)]);
		s = Regex.Replace(s, @"Function(\([^()]*\)) ?\u0004(\d+)\u0005", m => bodies[int.Parse(m.Groups[2].Value)].Substring(bodies[int.Parse(m.Groups[2].Value)].LastIndexOf(' ') + 1) + m.Groups[1].Value + bodies[int.Parse(m.Groups[2].Value)]);
		return s.Trim();
	}

	private static Dictionary<string, Type> frameworkTypes;

	/// <summary>
	/// Whether a name on a C# line is a method: one its class declares, named alone or after
	/// this (not an enum's member); or one of a framework type (its members read by reflection),
	/// named after the type or after a variable of that type (Math.Sqrt, int.Parse, seen.Add
	/// with a List(Of Double) seen).
	/// </summary>
	private static bool IsMethodGroup(string qualifier, string name)
	{
		Context current = passBlocks == null ? null : TypeOf(passBlocks);
		if (qualifier.Length == 0 || qualifier == "this")
			return current != null && passBlocks.Peek().Kind != "Enum" && current.Methods.Contains(" " + name + " ") && !TypeParser.IsTypeName(name) && Members.GetVariableConvertedType(name).Length == 0;
		string type = Members.GetVariableConvertedType(qualifier.Replace("this.", Constants.Me + "."));
		Match generic = Regex.Match(type.Length > 0 ? type : ConvertType(qualifier), @"^(?:[\w.]*\.)?(\w+)(?:\(Of (.*)\))?$");
		if (!generic.Success || TypeParser.IsTypeName(generic.Groups[1].Value))
			return false;
		if (frameworkTypes == null)
		{
			frameworkTypes = new Dictionary<string, Type>();
			foreach (System.Reflection.Assembly assembly in new System.Reflection.Assembly[] { typeof(object).Assembly, typeof(Uri).Assembly, typeof(System.Linq.Enumerable).Assembly })
				foreach (Type t in assembly.GetExportedTypes())
					if (!frameworkTypes.ContainsKey(t.Name))
						frameworkTypes[t.Name] = t;
		}
		string systemName = Microsoft.VisualBasic.Information.SystemTypeName(generic.Groups[1].Value);
		Type found;
		System.Reflection.MemberInfo[] members = frameworkTypes.TryGetValue(systemName != null ? systemName.Substring(7) : generic.Groups[1].Value + (generic.Groups[2].Success ? "`" + SplitTopLevel(generic.Groups[2].Value, ',').Count : ""), out found) ? found.GetMember(name) : new System.Reflection.MemberInfo[0];
		return members.Length > 0 && Array.TrueForAll(members, member => member is System.Reflection.MethodInfo);
	}

	/// <summary>
	/// An expression lambda: one that gives no value (an assignment, an increment, a call of a
	/// Sub of the code or of a System type) is a Sub, its increment a statement.
	/// </summary>
	private static string ConvertExpressionLambda(string parameters, string body)
	{
		Match call = Regex.Match(body.Trim(), @"^(?:([\w.]+)\.)?(\w+)\s*\((?:[^()]|\((?:[^()]|\([^()]*\))*\))*\)$");
		Type type = call.Success && call.Groups[1].Length > 0 ? Type.GetType("System." + call.Groups[1].Value) ?? Type.GetType(call.Groups[1].Value) : null;
		System.Reflection.MemberInfo[] methods = type == null ? new System.Reflection.MemberInfo[0] : type.GetMember(call.Groups[2].Value);
		bool isSub = Regex.IsMatch(body, @"^\s*(\+\+|--)?[\w.]+(\[[^\[\]]*\])?\s*(\+\+|--|([-+*/%&|^]|<<|>>|\?\?)?=(?![=>]))") || call.Success && declaredMethods.Contains("void " + call.Groups[2].Value) ||
			methods.Length > 0 && Array.TrueForAll(methods, method => method is System.Reflection.MethodInfo && ((System.Reflection.MethodInfo)method).ReturnType == typeof(void));
		body = Regex.Replace(body, @"^(\s*)(?:(\+\+|--)([\w.]+(?:\[[^\[\]]*\])?)|([\w.]+(?:\[[^\[\]]*\])?)(\+\+|--))(\s*)$", m => m.Groups[1].Value + m.Groups[3].Value + m.Groups[4].Value + (m.Groups[2].Value + m.Groups[5].Value == "++" ? " += 1" : " -= 1") + m.Groups[6].Value);
		return (isSub ? "Sub(" : "Function(") + parameters + ") " + body;
	}

	/// <summary>
	/// A C# char literal ('a', '\'', '\n') as a VB one ("a"c, "'"c, ControlChars.Lf).
	/// </summary>
	private static string ConvertCharLiteral(string literal)
	{
		string body = literal.Substring(1, literal.Length - 2);
		if (body.Length == 2 && body[0] == '\\')
		{
			switch (body[1])
			{
				case 'n': return "ControlChars.Lf";
				case 'r': return "ControlChars.Cr";
				case 't': return "ControlChars.Tab";
				case '0': return "ChrW(0)";
				default: body = body[1].ToString(); break;
			}
		}
		return "\"" + (body == "\"" ? "\"\"" : body) + "\"c";
	}

	/// <summary>
	/// C# array sizes ("2, n") as VB upper bounds ("1, n - 1").
	/// </summary>
	private static string UpperBounds(string sizes)
	{
		List<string> bounds = new List<string>();
		foreach (string size in SplitTopLevel(sizes, ','))
			bounds.Add(size.Trim().Length == 0 ? "" : TextHelper.SubtractOne(ConvertExpression(size)));
		return string.Join(bounds.Count > 1 && bounds.TrueForAll(b => b.Length == 0) ? "," : ", ", bounds.ToArray());
	}

	private static string ConvertTypeList(string text)
	{
		List<string> args = new List<string>();
		foreach (string arg in SplitTopLevel(text, ','))
			args.Add(ConvertType(arg));
		return string.Join(", ", args.ToArray());
	}

	private static string ConvertCast(string type, string operand, MatchEvaluator charCode)
	{
		// A char's code (of a char literal or variable, or a string's char): AscW, cast on where the type is another; a char literal added within a cast to char is its code too.
		if (type != "object" && (Regex.Replace(operand, @"^\u0002\d+\u0003$", charCode) != operand || OperandType(operand.TrimStart('@')) == "Char" || Regex.IsMatch(operand, @"\.Chars\[[^\[\]]*\]$")))
			operand = "AscW(" + operand + ")";
		if (type == "char")
			operand = Regex.Replace(operand, @"(?<=\+\s*)\u0002\d+\u0003|\u0002\d+\u0003(?=\s*\+)", charCode);
		// C# drops the fraction where VB's CInt, CLng, ... round: an operand that may hold one is cut with Fix first.
		if (Regex.IsMatch(type, @"^(u?int|u?long|u?short|s?byte)$") && !operand.StartsWith("AscW(") && !IsIntegerOperand(operand) && Regex.IsMatch(Members.GetVariableConvertedType(operand), @"^(Double|Single|Decimal)?$"))
			operand = "Fix(" + operand + ")";
		switch (type)
		{
			case "int": return operand.StartsWith("AscW(") ? operand : "CInt(" + operand + ")";
			case "long": return "CLng(" + operand + ")";
			case "short": return "CShort(" + operand + ")";
			case "byte": return "CByte(" + operand + ")";
			case "bool": return "CBool(" + operand + ")";
			case "string": return "CStr(" + operand + ")";
			case "object": return "CObj(" + operand + ")";
			case "double": return "CDbl(" + operand + ")";
			case "float": return "CSng(" + operand + ")";
			case "decimal": return "CDec(" + operand + ")";
			case "char": return "ChrW(" + operand + ")";
			default: return "CType(" + operand + ", " + ConvertType(type) + ")";
		}
	}

	/// <summary>
	/// a ? b : c to If(a, b, c), for the outermost conditional of each part.
	/// </summary>
	private static string ConvertConditional(string s)
	{
		int question = -1, depth = 0;
		for (int i = 0; i < s.Length; i++)
		{
			char c = s[i];
			if (c == '(' || c == '[' || c == '{') depth++;
			else if (c == ')' || c == ']' || c == '}') depth--;
			else if (c == '?' && depth == 0 && !(i + 1 < s.Length && (s[i + 1] == '?' || s[i + 1] == '.')) && !(i > 0 && s[i - 1] == '?'))
			{
				question = i;
				break;
			}
		}
		if (question < 0)
		{
			// Conditionals inside brackets.
			return Regex.Replace(s, @"\(((?:[^()]|\((?:[^()]|\([^()]*\))*\))*\?(?:[^()]|\((?:[^()]|\([^()]*\))*\))*:(?:[^()]|\((?:[^()]|\([^()]*\))*\))*)\)", m => "(" + ConvertConditional(m.Groups[1].Value) + ")");
		}
		depth = 0;
		int nested = 0;
		for (int i = question + 1; i < s.Length; i++)
		{
			char c = s[i];
			if (c == '(' || c == '[' || c == '{') depth++;
			else if (c == ')' || c == ']' || c == '}') depth--;
			else if (c == '?' && depth == 0) nested++;
			else if (c == ':' && depth == 0)
			{
				if (nested > 0) { nested--; continue; }
				string condition = s.Substring(0, question).Trim();
				string prefix = "";
				Match assign = Regex.Match(condition, @"^((?:[^()]|\((?:[^()]|\([^()]*\))*\))*(?:[^=!<>]=(?!=)|\breturn\s|,|\b(?:Function|Sub)\([^()]*\)))\s*(.*)$");
				if (assign.Success)
				{
					prefix = assign.Groups[1].Value + " ";
					condition = assign.Groups[2].Value;
				}
				// The last operand ends at a comma (the next argument of a call).
				string last = SplitTopLevel(s.Substring(i + 1), ',')[0];
				return prefix + (frmConversionWizard.t_bConvertConditionalToIIf && !Conversion.SupportsVB2008Features ? "IIf(" : "If(") + condition + ", " + ConvertConditional(s.Substring(question + 1, i - question - 1).Trim()) + ", " + ConvertConditional(last.Trim()) + ")" + ConvertConditional(s.Substring(i + 1 + last.Length));
			}
		}
		return s;
	}

	/// <summary>
	/// Removes runs of more than one blank line and leading blank lines.
	/// </summary>
	internal static string EliminateExtraBlankLines(string code, out int lineCount, bool trimStart, bool keepSingle)
	{
		StringBuilder result = new StringBuilder();
		lineCount = 0;
		bool lastBlank = trimStart;
		foreach (string rawLine in code.Replace("\r\n", "\n").Split('\n'))
		{
			string line = rawLine.TrimEnd();
			bool blank = line.Length == 0;
			if (blank && lastBlank)
				continue;
			result.Append(strings_CS.NewLine + line);
			lineCount++;
			lastBlank = blank;
		}
		return result.ToString();
	}

	/// <summary>
	/// The last step of a file's conversion: extra blank lines go, and importsInsertIndex is the
	/// index of the last character of the opening Option/Imports lines (-1 without any), after
	/// which the standard Imports are inserted.
	/// </summary>
	internal static string FinalizeCode(string code, out int importsInsertIndex, bool trimStart, bool keepSingle)
	{
		int lineCount;
		string result = EliminateExtraBlankLines(code, out lineCount, true, keepSingle).TrimStart('\r', '\n');
		importsInsertIndex = -1;
		int position = 0;
		foreach (string line in result.Split('\n'))
		{
			string trimmed = line.Trim();
			if (trimmed.StartsWith("Imports ") || trimmed.StartsWith("Option "))
				importsInsertIndex = position + line.TrimEnd('\r').Length - 1;
			else if (trimmed.Length > 0 && !trimmed.StartsWith("'"))
				break;
			position += line.Length + 1;
		}
		return result;
	}

	/// <summary>
	/// The post-conversion replacements of the options, in order: active entries only, by text
	/// or regular expression, case and whole words as each entry says.
	/// </summary>
	internal static string ApplyCustomReplacements(string code)
	{
		foreach (frmConversionWizard.StringTranslationParams replacement in frmConversionWizard.t_colPostConversionStringReplacements)
		{
			if (!replacement.m_bActive || replacement.m_sTextToFind.Length == 0)
				continue;
			string pattern = replacement.m_bRegex ? replacement.m_sTextToFind : Regex.Escape(replacement.m_sTextToFind);
			if (replacement.m_bMatchWholeWordsOnly && !replacement.m_bRegex)
				pattern = @"\b" + pattern + @"\b";
			RegexOptions options = replacement.m_bMatchCase ? RegexOptions.None : RegexOptions.IgnoreCase;
			string text = replacement.m_bRegex ? replacement.m_sReplacementText : replacement.m_sReplacementText.Replace("$", "$$");
			code = Regex.Replace(code, pattern, text, options);
		}
		return code;
	}

	/// <summary>
	/// Puts the imports named by the options (frmConversionWizard.AppendImports, one namespace a line or
	/// separated by commas) at the top of the text.
	/// </summary>
	internal static string AppendImportsTo(string text)
	{
		StringBuilder imports = new StringBuilder();
		foreach (string name in frmConversionWizard.AppendImports.Split(new char[] { ',', ';', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries))
			if (name.Trim().Length > 0 && text.IndexOf("Imports " + name.Trim() + strings_CS.NewLine) < 0)
				imports.Append("Imports " + name.Trim() + strings_CS.NewLine);
		return imports.Length > 0 ? imports + strings_CS.NewLine + text : text;
	}

	/// <summary>
	/// The last clean-up of a converted VB file: the markers the members scan leaves for string
	/// concatenation become VB's operators, lines marked to be dropped go, and runs of blank
	/// lines shrink to one.
	/// </summary>
	internal static string CleanVbCode(string content)
	{
		content = content.Replace(" " + TextHelper.TempAmpersandEquals + " ", " &= ").Replace(TextHelper.TempAmpersandEquals, "&=");
		content = content.Replace(" " + TextHelper.TempAmpersand + " ", " & ").Replace(TextHelper.TempAmpersand, "&");
		content = Regex.Replace(content, @"^[ \t]*" + TextHelper.IgnoreLineMarker + @"[ \t]*\r?\n", "", RegexOptions.Multiline);
		int lineCount;
		return EliminateExtraBlankLines(content, out lineCount, true, true).TrimStart('\r', '\n');
	}

	/// <summary>
	/// An ASP.NET page: the markup stays; the server script blocks are converted as code, the
	/// code blocks ("&lt;% %&gt;") as statements (a statement may open in one block and close in a
	/// later one), and the expressions of "&lt;%= %&gt;" and "&lt;%# %&gt;".
	/// </summary>
	private static string ConvertAspNetPage(string content)
	{
		content = Regex.Replace(content, @"(<script[^>]*runat\s*=\s*""?server""?[^>]*>)(.*?)(</script>)", m => m.Groups[1].Value + BeautifyAndStylizeSourceCode(m.Groups[2].Value, true, false, false, false) + strings_CS.NewLine + m.Groups[3].Value, RegexOptions.Singleline | RegexOptions.IgnoreCase);
		content = Regex.Replace(content, @"<%([=#:])(.*?)%>", m => "<%" + m.Groups[1].Value + " " + ConvertExpression(m.Groups[2].Value) + " %>", RegexOptions.Singleline);
		MatchCollection blocks = Regex.Matches(content, @"<%(?![@=#:$-])(.*?)%>", RegexOptions.Singleline);
		if (blocks.Count == 0)
			return content;
		// The code blocks are converted together, with a placeholder statement for the markup
		// between two of them.
		StringBuilder code = new StringBuilder();
		List<string> markup = new List<string>();
		for (int i = 0; i < blocks.Count; i++)
		{
			if (i > 0)
			{
				int start = blocks[i - 1].Index + blocks[i - 1].Length;
				markup.Add(content.Substring(start, blocks[i].Index - start));
				code.Append(" InstantVBAspMarkup" + (markup.Count - 1) + "; ");
			}
			code.Append(blocks[i].Groups[1].Value);
		}
		string vb = BeautifyAndStylizeSourceCode(code.ToString(), false, true, false, false);
		vb = Regex.Replace(vb, @"^[ \t]*InstantVBAspMarkup(\d+)[ \t]*(?=\r?$)", m => "%>" + markup[int.Parse(m.Groups[1].Value)] + "<%", RegexOptions.Multiline);
		int first = blocks[0].Index;
		Match last = blocks[blocks.Count - 1];
		return content.Substring(0, first) + "<%" + vb.TrimEnd() + strings_CS.NewLine + "%>" + content.Substring(last.Index + last.Length);
	}
}
