/// <summary>
/// Keyword text that Statements and its helpers search for and write.
/// </summary>
internal static class SymbolSearcherStringConstants
{
	internal const string UsingString = "using";
	internal const string InternalString = "internal";
	/// <summary>
	/// Same text as ExternString, so either name gives "extern".
	/// </summary>
	internal const string InterProcess = "extern";
	internal const string PublicString = "public";
	/// <summary>
	/// Same text as DefaultClassAccessString, just as PublicString matches
	/// DefaultStructAccessString.
	/// </summary>
	internal const string PrivateString = "private";
	internal const string StaticString = "static";
	internal const string AccessorKeywordString = "get";
	internal const string OperatorString = "operator";
	/// <summary>
	/// Access a member gets when none is written: private for classes, public for structs,
	/// following C++.
	/// </summary>
	internal const string DefaultClassAccessString = "private";
	internal const string DefaultStructAccessString = "public";
	internal const string UnionString = "union";
	internal const string EnumString = "enum";
	internal const string ClassString = "class";
	internal const string StructString = "struct";
	internal const string InterfaceString = "interface";
	internal const string ExternString = "extern";
	internal const string ThisString = "this";
	internal const string BaseString = "base";
	internal const string NewString = "new";
	internal const string RefString = "ref";
	internal const string IfString = "if";
	/// <summary>
	/// The two words are joined by exactly one space.
	/// </summary>
	internal const string ElseIfString = "else if";
	internal const string WhileString = "while";
}
