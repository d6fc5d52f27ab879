using System.Collections.Generic;

/// <summary>
/// Keyword text that Engine looks for in the C++ source and writes into the C#.
/// </summary>
internal static class Keywords
{
	internal const string Abstract = "abstract";
	internal const string Add = "add";
	internal const string Assert = "assert";
	internal const string Break = "break";
	internal const string Case = "case";
	internal const string Catch = "catch";
	internal const string Class = "class";
	internal const string Const = "const";
	internal const string Default = "default";
	internal const string Delegate = "delegate";
	internal const string DisposeTarget = "this";
	internal const string Each = "each";
	internal const string Enum = "enum";
	internal const string Event = "event";
	internal const string Explicit = "explicit";
	internal const string Extern = "extern";
	internal const string For = "for";
	internal const string Implicit = "implicit";
	internal const string Interface = "interface";
	internal const string Internal = "internal";
	internal const string New = "new";
	internal const string NewModifier = "new";
	internal const string Operator = "operator";
	internal const string Override = "override";
	internal const string ParameterModifier = "ref";
	internal const string Private = "private";
	internal const string Property = "property";
	internal const string Public = "public";
	internal const string Ref = "ref";
	internal const string Remove = "remove";
	internal const string Sealed = "sealed";
	internal const string Static = "static";
	internal const string Struct = "struct";
	internal const string Switch = "switch";
	internal const string This = "this";
	internal const string Typeid = "typeid";
	internal const string Typeof = "typeof";
	internal const string Union = "union";
	internal const string Value = "value";
	internal const string Virtual = "virtual";
	internal const string Void = "void";
	internal const string While = "while";
}

/// <summary>
/// C# keywords that may stand as names in C++ code and are then escaped with '@' (the type
/// keywords are left out: converted code writes them as types).
/// </summary>
internal static class CSharpKeywords
{
	internal static readonly Dictionary<string, string> Keywords = new Dictionary<string, string>();

	static CSharpKeywords()
	{
		foreach (string keyword in "as base checked event fixed foreach implicit in is lock object out override params readonly ref sealed stackalloc typeof unchecked internal".Split(' '))
			Keywords.Add(keyword, keyword);
	}
}
