/*
 * Static store of the conversion options; the private constructor means it is never instantiated.
 * Initialize reads each option from the "Options" section, using the field's current value as the
 * fallback, and then rebuilds the replacement list from a second section. In that section each
 * value is named by its position and holds eight fields joined by FieldSeparator. Saving needs
 * this order: WriteRegistrySettings, then AddPostConversionStringReplacement for each row, then
 * WritePostConversionRegularExpressions. If the last step runs before the rows are added again,
 * the section is emptied and the saved replacements are lost.
 */
using System;
using System.Collections.Generic;

/// <summary>
/// The conversion options: read from the registry (Initialize), changed by the options dialog
/// and written back by it. The converter and the main form read them from here.
/// </summary>
internal class frmConversionWizard
{
	private const string AppName = "Instant VB";
	private const string Section = "Options";
	private const string ReplacementSection = "Post-Conversion Replacements";
	/// <summary>
	/// Initialize keeps a stored replacement only when its value splits on this character into
	/// exactly eight parts, so a find or replacement text that contains it would be dropped on the
	/// next load.
	/// </summary>
	private const char FieldSeparator = '\u001f';

	/// <summary>
	/// One post-conversion replacement. The field order here is the stored order f[0] to f[7], used
	/// both in Initialize and in WritePostConversionRegularExpressions.
	/// </summary>
	internal class StringTranslationParams
	{
		internal string m_sTextToFind;
		internal string m_sReplacementText;
		internal bool m_bActive;
		internal bool m_bMatchCase;
		internal bool m_bMatchWholeWordsOnly;
		internal bool m_bMatchInComments;
		internal bool m_bMatchInStringLiterals;
		internal bool m_bRegex;

		internal StringTranslationParams(string sTextToFind, string sReplacementText, bool bActive, bool bMatchCase, bool bMatchWholeWordsOnly, bool bMatchInComments, bool bMatchInStringLiterals, bool bRegex)
		{
			m_sTextToFind = sTextToFind;
			m_sReplacementText = sReplacementText;
			m_bActive = bActive;
			m_bMatchCase = bMatchCase;
			m_bMatchWholeWordsOnly = bMatchWholeWordsOnly;
			m_bMatchInComments = bMatchInComments;
			m_bMatchInStringLiterals = bMatchInStringLiterals;
			m_bRegex = bRegex;
		}
	}

	/// <summary>
	/// Each default below also serves as the fallback in Initialize, which passes the field's
	/// current value when it reads that option.
	/// </summary>
	internal static bool t_b2003Target = false;
	internal static bool t_b2005Target = true;
	internal static bool t_b2008Target = false;
	internal static bool t_bArraySpecifierAfterType = false;
	internal static bool t_bConvertASPPages = true;
	internal static bool t_bConvertConditionalToIIf = false;
	internal static bool t_bIncludeNextTags = false;
	internal static bool t_bIndentUsingTabs = false;
	internal static bool t_bRemoveCommonNamespace = false;
	internal static bool t_bSuppressCommentsNotesAndWarnings = false;
	internal static bool t_bUseAsNewWhereApplicable = true;
	internal static bool t_bUseDoWhile = false;
	internal static bool t_bUseIntrinsicVBMethods = false;
	internal static bool t_bUseShortArrayCreation = false;
	internal static int t_iTabIndent = 4;
	internal static string t_sCodeInCommentTags = "";
	internal static string t_sDefaultCSharpProjectDirectory = "";
	internal static string t_sDefaultVBProjectDirectory = "";
	/// <summary>
	/// Shared by Initialize, WriteRegistrySettings, AddPostConversionStringReplacement and
	/// WritePostConversionRegularExpressions; it is cleared and refilled rather than replaced.
	/// </summary>
	internal static List<StringTranslationParams> t_colPostConversionStringReplacements = new List<StringTranslationParams>();

	/// <summary>
	/// Neither Initialize nor WriteRegistrySettings reads or writes these five fields.
	/// </summary>
	internal static string FileHeaderText = "";
	internal static string LastSourceFolder = "";
	internal static string LastTargetFolder = "";
	internal static string AppendImports = "";
	internal static bool RemovedUnneededUsingDirectives = false;

	/// <summary>
	/// The project's root namespace is kept in converted names unless the common namespace is
	/// removed.
	/// </summary>
	internal static bool UseRootNamespace
	{
		get
		{
			return !t_bRemoveCommonNamespace;
		}
	}

	/// <summary>
	/// Diagnostics mode (toolbar double-click): trace files of each pass. Not saved.
	/// </summary>
	internal static bool CreateLogFiles = false;

	private frmConversionWizard()
	{
	}

	private static bool ReadBool(string sName, bool bDefault)
	{
		// The stored text must equal true.ToString() ("True") exactly, so any other value, such as
		// "true" or "1", reads as false.
		return RegistryStore.GetSetting(AppName, Section, sName, bDefault.ToString()) == true.ToString();
	}

	private static string ReadString(string sName, string sDefault)
	{
		return RegistryStore.GetSetting(AppName, Section, sName, sDefault);
	}

	private static void Write(string sName, object oValue)
	{
		// Values are stored with ToString, so a bool is saved as "True" or "False", which ReadBool
		// reads back, and Tab Indent is saved as its digits.
		RegistryStore.SetSetting(AppName, Section, sName, oValue.ToString());
	}

	/// <summary>
	/// Loads the saved options; those never saved keep their defaults.
	/// </summary>
	internal static void Initialize()
	{
		t_b2003Target = ReadBool("VB 2003 Target", t_b2003Target);
		t_b2005Target = ReadBool("VB 2005 Target", t_b2005Target);
		t_b2008Target = ReadBool("VB 2008 Target", t_b2008Target);
		t_bArraySpecifierAfterType = ReadBool("Array Specifier After Type", t_bArraySpecifierAfterType);
		t_bConvertASPPages = ReadBool("Convert ASP Pages", t_bConvertASPPages);
		t_bConvertConditionalToIIf = ReadBool("Convert Conditional To IIf", t_bConvertConditionalToIIf);
		t_bIncludeNextTags = ReadBool("Include Next Tags", t_bIncludeNextTags);
		t_bIndentUsingTabs = ReadBool("Indent Using Tabs", t_bIndentUsingTabs);
		t_bRemoveCommonNamespace = ReadBool("Remove Common Namespace", t_bRemoveCommonNamespace);
		t_bSuppressCommentsNotesAndWarnings = ReadBool("Suppress Notes And Warnings", t_bSuppressCommentsNotesAndWarnings);
		t_bUseAsNewWhereApplicable = ReadBool("Use As New", t_bUseAsNewWhereApplicable);
		t_bUseDoWhile = ReadBool("Use Do While", t_bUseDoWhile);
		t_bUseIntrinsicVBMethods = ReadBool("Use Intrinsic VB Methods", t_bUseIntrinsicVBMethods);
		t_bUseShortArrayCreation = ReadBool("Use Short Array Creation", t_bUseShortArrayCreation);
		t_iTabIndent = StringHelper.LongFromString(ReadString("Tab Indent", t_iTabIndent.ToString()));
		t_sCodeInCommentTags = ReadString("Code In Comment Tags", t_sCodeInCommentTags);
		t_sDefaultCSharpProjectDirectory = ReadString("Default C# Project Directory", t_sDefaultCSharpProjectDirectory);
		t_sDefaultVBProjectDirectory = ReadString("Default VB Project Directory", t_sDefaultVBProjectDirectory);

		// Cleared first so that calling Initialize more than once does not add the stored rows
		// twice.
		t_colPostConversionStringReplacements.Clear();
		string[] names = new string[0];
		RegistryStore.GetSettingNames(AppName, ReplacementSection, ref names);
		// Sorted by numeric value, because a text sort of "0", "1", "2", "10" gives 0, 1, 10, 2.
		// Sorting by number brings back the saved order 0, 1, 2, 10.
		Array.Sort(names, (a, b) => StringHelper.LongFromString(a).CompareTo(StringHelper.LongFromString(b)));
		foreach (string sName in names)
		{
			string[] f = RegistryStore.GetSetting(AppName, ReplacementSection, sName, "").Split(FieldSeparator);
			// Values with any other field count are skipped. A flag field counts as true only when
			// it is "1".
			if (f.Length == 8)
			{
				t_colPostConversionStringReplacements.Add(new StringTranslationParams(f[0], f[1], f[2] == "1", f[3] == "1", f[4] == "1", f[5] == "1", f[6] == "1", f[7] == "1"));
			}
		}
	}

	/// <summary>
	/// Saves the options. The replacement list is emptied here: the options dialog adds its rows
	/// again and then saves them with WritePostConversionRegularExpressions.
	/// </summary>
	internal static void WriteRegistrySettings()
	{
		Write("VB 2003 Target", t_b2003Target);
		Write("VB 2005 Target", t_b2005Target);
		Write("VB 2008 Target", t_b2008Target);
		Write("Array Specifier After Type", t_bArraySpecifierAfterType);
		Write("Convert ASP Pages", t_bConvertASPPages);
		Write("Convert Conditional To IIf", t_bConvertConditionalToIIf);
		Write("Include Next Tags", t_bIncludeNextTags);
		Write("Indent Using Tabs", t_bIndentUsingTabs);
		Write("Remove Common Namespace", t_bRemoveCommonNamespace);
		Write("Suppress Notes And Warnings", t_bSuppressCommentsNotesAndWarnings);
		Write("Use As New", t_bUseAsNewWhereApplicable);
		Write("Use Do While", t_bUseDoWhile);
		Write("Use Intrinsic VB Methods", t_bUseIntrinsicVBMethods);
		Write("Use Short Array Creation", t_bUseShortArrayCreation);
		Write("Tab Indent", t_iTabIndent);
		Write("Code In Comment Tags", t_sCodeInCommentTags);
		Write("Default C# Project Directory", t_sDefaultCSharpProjectDirectory);
		Write("Default VB Project Directory", t_sDefaultVBProjectDirectory);
		// Only the scalar options are written above; the list is emptied here and saved again
		// later by WritePostConversionRegularExpressions.
		t_colPostConversionStringReplacements.Clear();
	}

	internal static void AddPostConversionStringReplacement(StringTranslationParams oParams)
	{
		t_colPostConversionStringReplacements.Add(oParams);
	}

	internal static void WritePostConversionRegularExpressions()
	{
		// The old section is removed first, so a shorter list leaves no stale names. For example,
		// with 5 rows saved before and 3 now, names "3" and "4" would otherwise stay and be loaded
		// again.
		RegistryStore.DeleteSection(AppName, ReplacementSection);
		for (int i = 0; i < t_colPostConversionStringReplacements.Count; i++)
		{
			StringTranslationParams p = t_colPostConversionStringReplacements[i];
			string[] f = { p.m_sTextToFind, p.m_sReplacementText, p.m_bActive ? "1" : "0", p.m_bMatchCase ? "1" : "0", p.m_bMatchWholeWordsOnly ? "1" : "0", p.m_bMatchInComments ? "1" : "0", p.m_bMatchInStringLiterals ? "1" : "0", p.m_bRegex ? "1" : "0" };
			// The value name is the row's position, which the numeric sort in Initialize uses to
			// restore this order.
			RegistryStore.SetSetting(AppName, ReplacementSection, i.ToString(), string.Join(FieldSeparator.ToString(), f));
		}
	}
}
