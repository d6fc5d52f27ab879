/// <summary>
/// The output language and its text (also read as LanguageDifferences): this program writes C#.
/// </summary>
internal static class OutputLanguage
{
	internal static readonly CodeType Language = CodeType.CSharpCode;
	internal static readonly string Name = "C#";
	// Line comment start of the output language.
	internal static readonly string LineCommentStart = "//";
	// The input language, named in notes.
	internal static readonly string InputLanguageName = "C++";

	// A value type of the output language.
	internal static bool IsValueType(string typeName)
	{
		return BasicTypeInfo.IsBasicValueType(typeName);
	}

	// Default value of a type in the output language.
	internal static string GetDefaultValue(string typeName)
	{
		equivalenttype type = BasicTypeInfo.GetBasicType(typeName);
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
	internal static readonly CodeType Language = OutputLanguage.Language;
	internal static readonly string OutputLanguageName = OutputLanguage.Name;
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
