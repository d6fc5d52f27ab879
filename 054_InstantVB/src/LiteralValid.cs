/// <summary>
/// The C# words the expression walks of strings_CS look for.
/// </summary>
internal class LiteralValid
{
	internal const string strTrue = "true";
	internal const string strFalse = "false";
	/// <summary>
	/// The instance and base references, which may start an expression like a keyword.
	/// </summary>
	internal const string CSentry = "this";
	internal const string MCSentry = "base";
	/// <summary>
	/// Object creation, stepped over at the start of an expression.
	/// </summary>
	internal const string CSEntryDeclaration = "new";
	internal const string InKeyword = "in";
	/// <summary>
	/// The word before an object initializer's braces in the converted code ("New X With {").
	/// </summary>
	internal const string CurlyContext = "with";
}
