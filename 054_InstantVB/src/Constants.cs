/*
 * Holds the keyword spellings and message text shared by the program as static strings. The
 * lowercase entries are mostly C# spellings and the capitalised or multiword ones are VB forms
 * such as "End If". A few values are built by passing a string through Unscramble instead of being
 * written as literals. Unscramble strips padLength characters from each end of its input, and
 * padLength comes from the length of Marker. ShowError shows a modal error box owned by the main
 * form.
 */
using System;
using System.Windows.Forms;

internal class Constants
{
	/// <summary>
	/// A const is copied into every call site at compile time. The static readonly fields below are
	/// read at run time, so changing one of those only needs this class rebuilt.
	/// </summary>
	internal const string ProductName = "Instant VB";

	/// <summary>
	/// Static initializers run in textual order, so this must stay above ScrambledKeyword1 and
	/// ScrambledKeyword2. Marker is a property, so this gets 3 while the type initializes. Moved
	/// below those fields, padLength would still be 0 when they call Unscramble, and Substring(0,
	/// text.Length) would then keep the whole input.
	/// </summary>
	static readonly int padLength = Marker.Length;

	/// <summary>
	/// Query-expression clause words written as C# spells them.
	/// </summary>
	internal static readonly string Ascending = "ascending";
	internal static readonly string By = "by";
	internal static readonly string Descending = "descending";
	internal static readonly string EqualsKeyword = "equals";
	internal static readonly string Group = "group";
	internal static readonly string Into = "into";
	internal static readonly string Join = "join";
	internal static readonly string Let = "let";
	internal static readonly string On = "on";
	internal static readonly string OrderBy = "orderby";
	/// <summary>
	/// The VB counterpart of OrderBy is two words, "Order By", where C# writes "orderby".
	/// </summary>
	internal static readonly string VbOrderBy = "Order By";
	/// <summary>
	/// From here the list is roughly alphabetical and mixes C# spellings with VB ones. VB-only
	/// words such as AddressOf and AndAlso carry VB capitalisation.
	/// </summary>
	internal static readonly string Abstract = "abstract";
	internal static readonly string AddressOf = "AddressOf";
	internal static readonly string AddHandler = "AddHandler";
	internal static readonly string Add = "add";
	internal static readonly string And = "And";
	internal static readonly string AndAlso = "AndAlso";
	internal static readonly string As = "as";
	internal static readonly string Base = "base";
	internal static readonly string Break = "break";
	internal static readonly string ByRef = "ByRef";
	internal static readonly string ByVal = "ByVal";
	/// <summary>
	/// Some VB entries are multiword phrases, such as Case Else and Continue Do, so matching on
	/// them must cover the space between the words.
	/// </summary>
	internal static readonly string CaseElse = "Case Else";
	internal static readonly string Case = "case";
	internal static readonly string Catch = "catch";
	internal static readonly string Class = "class";
	internal static readonly string Const = "const";
	internal static readonly string Continue = "continue";
	internal static readonly string ContinueDo = "Continue Do";
	internal static readonly string ContinueFor = "Continue For";
	internal static readonly string ContinueWhile = "Continue While";
	internal static readonly string CType = "CType";
	internal static readonly string Custom = "Custom";
	internal static readonly string Default = "default";
	internal static readonly string Delegate = "delegate";
	/// <summary>
	/// These two run Unscramble during type initialization. If Unscramble throws here, the first
	/// use of any Constants member fails with TypeInitializationException rather than the original
	/// exception.
	/// </summary>
	internal static readonly string ScrambledKeyword1 = Unscramble("moeznztzaociop");
	internal static readonly string ScrambledKeyword2 = Unscramble("goezWzaotioD");
	internal static readonly string Dim = "Dim";
	internal static readonly string Do = "do";
	internal static readonly string DoWhile = "Do While";
	internal static readonly string Each = "each";
	internal static readonly string Else = "else";
	/// <summary>
	/// This holds the C# two-word form "else if", with a space.
	/// </summary>
	internal static readonly string ElseIf = "else if";
	internal static readonly string EndAddHandler = "End AddHandler";
	internal static readonly string EndClass = "End Class";
	internal static readonly string EndEnum = "End Enum";
	internal static readonly string EndEvent = "End Event";
	internal static readonly string EndFunction = "End Function";
	internal static readonly string EndGet = "End Get";
	internal static readonly string EndIf = "End If";
	internal static readonly string EndInterface = "End Interface";
	internal static readonly string EndNamespace = "End Namespace";
	internal static readonly string EndOperator = "End Operator";
	internal static readonly string EndProperty = "End Property";
	internal static readonly string EndRemoveHandler = "End RemoveHandler";
	internal static readonly string EndSelect = "End Select";
	internal static readonly string EndSet = "End Set";
	internal static readonly string EndSub = "End Sub";
	internal static readonly string EndStructure = "End Structure";
	internal static readonly string EndSyncLock = "End SyncLock";
	internal static readonly string EndTry = "End Try";
	internal static readonly string EndUsing = "End Using";
	internal static readonly string EndWhile = "End While";
	internal static readonly string Enum = "enum";
	internal static readonly string Event = "event";
	internal static readonly string ExitDo = "Exit Do";
	internal static readonly string ExitFor = "Exit For";
	internal static readonly string ExitSelect = "Exit Select";
	internal static readonly string ExitTry = "Exit Try";
	internal static readonly string ExitWhile = "Exit While";
	internal static readonly string Explicit = "explicit";
	internal static readonly string Extern = "extern";
	internal static readonly string False = "false";
	internal static readonly string Finally = "finally";
	internal static readonly string Fixed = "fixed";
	internal static readonly string For = "for";
	internal static readonly string Friend = "Friend";
	internal static readonly string From = "from";
	internal static readonly string Function = "Function";
	internal static readonly string Get = "get";
	internal static readonly string Goto = "goto";
	internal static readonly string Handles = "Handles";
	internal static readonly string If = "if";
	internal static readonly string IIf = "IIf";
	internal static readonly string Implements = "Implements";
	internal static readonly string Implicit = "implicit";
	internal static readonly string Imports = "Imports";
	internal static readonly string Inherits = "Inherits";
	internal static readonly string In = "in";
	internal static readonly string Interface = "interface";
	internal static readonly string Internal = "internal";
	internal static readonly string Is = "is";
	internal static readonly string IsNot = "IsNot";
	internal static readonly string Item = "Item";
	internal static readonly string Lock = "lock";
	internal static readonly string Loop = "Loop";
	internal static readonly string Me = "Me";
	internal static readonly string MustInherit = "MustInherit";
	internal static readonly string MustOverride = "MustOverride";
	internal static readonly string MyBase = "MyBase";
	internal static readonly string Narrowing = "Narrowing";
	internal static readonly string New = "new";
	internal static readonly string Next = "Next";
	internal static readonly string Not = "Not";
	internal static readonly string Nothing = "Nothing";
	internal static readonly string NotInheritable = "NotInheritable";
	internal static readonly string NotOverridable = "NotOverridable";
	internal static readonly string Null = "null";
	internal static readonly string Object = "object";
	internal static readonly string Of = "Of";
	internal static readonly string Operator = "operator";
	internal static readonly string Or = "Or";
	internal static readonly string OrElse = "OrElse";
	internal static readonly string Out = "out";
	internal static readonly string Overloads = "Overloads";
	internal static readonly string Overridable = "overridable";
	internal static readonly string Override = "override";
	internal static readonly string Overrides = "Overrides";
	internal static readonly string ParamArray = "ParamArray";
	internal static readonly string Params = "params";
	internal static readonly string Partial = "partial";
	internal static readonly string Private = "private";
	internal static readonly string Property = "property";
	internal static readonly string Protected = "protected";
	internal static readonly string Public = "public";
	internal static readonly string RaiseEvent = "RaiseEvent";
	internal static readonly string Readonly = "readonly";
	internal static readonly string Ref = "ref";
	internal static readonly string RemoveHandler = "RemoveHandler";
	internal static readonly string Remove = "remove";
	internal static readonly string Return = "return";
	internal static readonly string Sealed = "sealed";
	internal static readonly string SelectCase = "Select Case";
	internal static readonly string Select = "select";
	internal static readonly string Set = "set";
	internal static readonly string Shadows = "Shadows";
	internal static readonly string Shared = "Shared";
	internal static readonly string Sizeof = "sizeof";
	internal static readonly string Static = "static";
	internal static readonly string Step = "Step";
	internal static readonly string Struct = "struct";
	internal static readonly string Structure = "Structure";
	internal static readonly string Sub = "Sub";
	internal static readonly string Switch = "switch";
	internal static readonly string SyncLock = "SyncLock";
	internal static readonly string Then = "Then";
	internal static readonly string This = "this";
	internal static readonly string Throw = "throw";
	internal static readonly string To = "To";
	internal static readonly string True = "true";
	internal static readonly string Try = "try";
	internal static readonly string TypeOf = "TypeOf";
	internal static readonly string Using = "using";
	internal static readonly string Value = "value";
	internal static readonly string Var = "var";
	/// <summary>
	/// AsOperator holds the same text as As. CSharpObject, NewOperator and SizeOf below likewise
	/// repeat Object, New and Sizeof, so string comparison cannot tell these pairs apart.
	/// </summary>
	internal static readonly string AsOperator = "as";
	internal static readonly string CSharpObject = "object";
	internal static readonly string ComListener = "new _";
	internal static readonly string NewOperator = "new";
	internal static readonly string SizeOf = "sizeof";
	internal static readonly string StackAlloc = "stackalloc";
	internal static readonly string Unsafe = "unsafe";
	/// <summary>
	/// These Vb-prefixed fields are capitalised counterparts of lowercase fields above, for example
	/// VbAs "As" beside As "as". Only case-sensitive comparison keeps each pair distinct.
	/// </summary>
	internal static readonly string VBObject = "Object";
	internal static readonly string VbAs = "As";
	internal static readonly string VbClass = "Class";
	internal static readonly string VbNew = "New";
	internal static readonly string VbPrivate = "Private";
	internal static readonly string VbProtected = "Protected";
	internal static readonly string VbPublic = "Public";
	internal static readonly string VbReadOnly = "ReadOnly";
	internal static readonly string Virtual = "virtual";
	internal static readonly string Void = "void";
	internal static readonly string Where = "where";
	internal static readonly string While = "while";
	internal static readonly string Widening = "Widening";
	internal static readonly string WithEvents = "WithEvents";
	internal static readonly string WriteOnly = "WriteOnly";
	internal static readonly string Xor = "Xor";

	 /// <summary>
	 /// Unlike the fields, these properties cache nothing. Each read calls Unscramble again and
	 /// returns a newly built string.
	 /// </summary>
	 internal static string ScrambledMessage1
	{
		get
{
					// Every literal passed to Unscramble must be at least two padLength long,
					// which is 6 characters. Shorter text throws from Substring.
					return Unscramble("ibsesrearwotgfeobsa ostichpte leesauc nootp ndrepzcihraoahrteumac redniot Methrtl ktwoanp fsoio sdaenrcertbndeo nerdbosce rneomidtsacrottsdilgeepra uerhnTTsid");
		}
	}

	 internal static string ScrambledMessage2
	{
		get
{
					return Unscramble("Socnrw ogdn mgdnaiptsttuohhSehoP");
		}
	}

	 internal static string ScrambledMessage3
	{
		get
{
					return Unscramble("OCstwnoeampecerrTgsai yelsuntercvimlc aeahstP efton csdmbrmeits hethgtF jdneotopretcpcdac atloone Denvuathd ruiocYsneh");
		}
	}

	 internal static string ScrambledMessage4
	{
		get
{
					return Unscramble("pOrsunFojirtTuflDoiSo reWr2aowytufgo4Sa AenlbbFidgSnlaDTe UtycrartRnoopCgVon");
		}
	}

	 internal static string ScrambledMessage5
	{
		get
{
					return Unscramble("le#httrikws ddnevrmeoppmuait# wnbedembm dsnacha sowmheodr eseifhttn dfaos rtrirmfiklf deanoiile bm#udmoipxratmj kedhaTObst");
		}
	}

	/// <summary>
	/// Shows a message box with a single OK button and the error icon. MessageBox.Show blocks until
	/// the user closes it.
	/// </summary>
	internal static void ShowError(string message)
	{
		// The caption comes from Application.ProductName, which is read from assembly metadata,
		// not from this class's ProductName constant. Passing Conversion.MainForm as owner keeps
		// the box modal to that form.
		MessageBox.Show(Conversion.MainForm, message, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error);
	}

	 /// <summary>
	 /// Removes padLength characters from each end before passing the rest through the strings_CS
	 /// calls. For example, a 20-character input keeps 14 characters starting at index 3. An input
	 /// of exactly 6 characters leaves an empty string, and anything shorter makes Substring throw
	 /// ArgumentOutOfRangeException.
	 /// </summary>
	 static string Unscramble(string text)
	{
					return strings_CS.z_a513(strings_CS.z_a512(text.Substring(padLength, text.Length - (padLength + padLength))));
	}

	 /// <summary>
	 /// The length of this text sets padLength. With "..." that is 3, so Unscramble strips 3
	 /// characters from each end of every input. Changing this text changes how every literal here
	 /// is cut, including those used by the field initializers above.
	 /// </summary>
	 internal static string Marker
	{
		get
{
					return "...";
		}
	}
}
