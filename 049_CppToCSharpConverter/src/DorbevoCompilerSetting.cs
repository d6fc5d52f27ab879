/*
 * Reads and writes one boolean option through DorbevoSettings, storing it as lowercase text and
 * treating a missing value as false. CPPdefs collects the converter's language constants (C++
 * source, C# target, ".cs" extension) and delegate accessors that forward to CommentTag,
 * AttributeHelper and Keyword. Its name tests give a few local rules first and then defer to
 * GenericDefs.
 */
using System;

internal static class DorbevoCompilerSetting
{
	private const string UseOptionalParametersStr = "Use Optional Parameters";
	internal static bool UseOptionalParameters
	{
		get
		{
			// Convert.ToBoolean accepts "true" or "false" in any letter case and throws
			// FormatException on any other stored text.
			return System.Convert.ToBoolean(DorbevoSettings.GetOptionValue(UseOptionalParametersStr, "false"));
		}
		set
		{
			// bool.ToString gives "True" or "False", so lowering it keeps the stored text in the
			// same form as the "false" default.
			DorbevoSettings.SetOptionValue(UseOptionalParametersStr, value.ToString().ToLower());
		}
	}
}

/// <summary>
/// Summary description for CPPdefs
/// </summary>
internal static class CPPdefs
{
	internal const string CodeCommentTagPrefix = "//";
	internal const string CppCommentStarts = "//";
	internal const string GenericCommentTagPrefix = "//";

	internal static readonly string LineCommentStarts = "//";

	internal static TargetLineStartsWithAccessModifier GetCommentTagName => (p) => CommentTag.GetCommentTagName(p);

	internal static ConvertGenericListMethod GetConvertGeneric => null; // Not implemented

	internal static IsExtensionAttribute GetExtensionAttribute => (p) => AttributeHelper.IsExtensionAttribute(p);

	internal static CodeType TargetLanguage => CodeType.CSharpCode;
	internal static CodeType SourceLanguage => CodeType.CPlusCode;

	internal static IsLanguageKeywordFunction GetIsLanguageKeyword => (p) => Keyword.IsLanguageKeyword(p);

	internal static string ProgrammingLanguageDesc => "C#";

	internal static string ProgrammingLanguageFileExt => ".cs";

	internal static string SourceLanguageDesc => "C++";

	internal static bool IsEventHandler(string Name)
	{
		// A name such as "ClickEventHandler" matches here without consulting GenericDefs; a null
		// Name throws.
		if (Name.EndsWith("EventHandler"))
		{
			return true;
		}

		if (GenericDefs.IsEventHandler(Name))
		{
			return true;
		}

		return false;
	}

	internal static bool IsKeyAccessProperty(string Name)
	{
		if (GenericDefs.IsKeyAccessProperty(Name))
		{
			return true;
		}

		return false;
	}

	internal static bool IsKeyAccessMethod(string Name)
	{
		// C++ scope names become dotted, so "Foo::Bar" is looked up as "Foo.Bar". The checks then
		// run in order, and the first match returns true.
		Name = Name.Replace("::", ".");

		if (CSHelperClassesConvert.Contains(Name))
		{
			return true;
		}

		if (CSHelperClassesConvert.ContainsMethod(Name))
		{
			return true;
		}

		if (GenericDefs.IsKeyAccessMethod(Name))
		{
			return true;
		}

		return false;
	}
}
