/// <summary>
/// The output language and its text (also read as LanguageDifferences): this program writes C#.
/// </summary>
internal static class _g1521
{
	internal static readonly CodeType _g1529 = CodeType.CSharpCode;
	internal static readonly string _g1532 = "C#";
	// Line comment start of the output language.
	internal static readonly string _g1525 = "//";
	// The input language, named in notes.
	internal static readonly string _g1534 = "C++";

	// A value type of the output language.
	internal static bool _g363(string typeName)
	{
		return _g1350._g1374(typeName);
	}

	// Default value of a type in the output language.
	internal static string _g1535(string typeName)
	{
		equivalenttype type = _g1350._g1380(typeName);
		switch (type) {
			case equivalenttype.Boolean: return "false";
			case equivalenttype.Char: return "'\\0'";
			case equivalenttype.String: case equivalenttype.Object: case equivalenttype.Unknown: return "null";
		}
		return "0";
	}
}

internal static class LanguageDifferences
{
	internal static readonly CodeType Language = _g1521._g1529;
	internal static readonly string OutputLanguageName = _g1521._g1532;
}

internal static class LanguageKeywords
{
	internal const string NewKeyword = "new";
	internal const string NullKeyword = "null";
}

internal static class SourceLanguage
{
	internal const string Name = "C++";
}
