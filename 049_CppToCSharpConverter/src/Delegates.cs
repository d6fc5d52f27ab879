/*
 * Declares delegate signatures for UI events and for pluggable conversion steps, plus the enum of
 * built-in samples that the sample event passes. Most of the conversion delegates take the current
 * line by ref, so an implementation can rewrite it in place. Others take the full line list and an
 * index so they can look at neighbouring lines. The remaining ones answer yes/no questions about
 * identifiers, words or type names.
 */
using System.Collections.Generic;
using System.Text;


internal delegate void SnippetConverterEvent();

internal delegate void MenuAndToolbarEvent();

internal delegate void SampleClickEvent(Sample sampleNumber);
/// <summary>
/// Each member identifies one built-in sample; EOF is the last member, after all the named samples.
/// </summary>
internal enum Sample
{
	AbstractMethods,
	CPlus11,
	ClassicArrays,
	ClassicIndexers,
	ClassicOperators,
	ClassicProperties,
	ConstructorsAndDestructors,
	DefaultParameterValues,
	DefinesSample,
	ExplicitInterfaceMethods,
	Inheritance,
	TypeDefSamples,
	VariableParams,
	Arrays2003,
	Interfaces2003,
	Operators2003,
	PropertiesAndIndexers2003,
	CLIArrays,
	CLIEventsAndDelegates,
	CLIExplicitEvents,
	CLIGenericClasses,
	CLIGenericMethods,
	CLIInterfaces,
	CLIOperators,
	CLIPropertiesAndIndexers,
	EOF
}

internal delegate void ConvertClickDelegate(PublicClickTypes clickType);

/// <summary>
/// An implementation can replace both the line and the return type, move lastLineIndex forward past
/// the lines it consumed, and append its result to the shared output builder.
/// </summary>
internal delegate void ConvertFunctionPointerReturnTypeMethod(ref string line, ref string returnType, List<string> lines, int lineIndex, ref int lastLineIndex, StringBuilder output, string leadingComments);

internal delegate void ConvertGenericListMethod(ref string line);

/// <summary>
/// The caller supplies blockLines, and the implementation adds the extracted lines to that list.
/// </summary>
internal delegate void ExtractBlockMethod(ref string line, List<string> lines, int startIndex, List<string> blockLines);

/// <summary>
/// Follows the Try pattern: the bool result says whether a return type was found, and the out value
/// carries it.
/// </summary>
internal delegate bool ExtractFunctionPointerReturnTypeMethod(string line, out string returnType);

internal delegate bool IsDefinedConstantOrEnumValue(string identifier);

internal delegate bool IsLanguageKeywordFunction(string word);

/// <summary>
/// Returns an index into lines, found by scanning from startIndex.
/// </summary>
internal delegate int LastLineOfIfElseSequenceDelegate(List<string> lines, int startIndex);

internal delegate void SearchMethodDelegate(string searchText, bool matchCase, bool matchWholeWord);

/// <summary>
/// Besides rewriting the line, it reports through out parameters whether the line is complete and
/// how many openings and closings it counted. The pending tokens stack is shared with the caller
/// between calls.
/// </summary>
internal delegate void StabilizeLineMethod(ref string line, string nextLine, Stack<string> pendingTokens, bool applicationIs2003, out bool isComplete, out int openingCount, out int closingCount);

internal delegate bool TargetLineStartsWithAccessModifier(string line);

internal delegate bool TypeIsAnIntegerType(string typeName);

internal delegate void ModifyLineMethod(ref string line);

internal delegate string ConvertTextMethod(string text);
