/// <summary>
/// Declares plain enums for the source kind, the identity of each grid column, the source language
/// and the access level; none of them holds any behavior.
/// </summary>
internal enum SourceType
{
	Folder,
	Snippet
}

internal enum ColumnName
{
	ActiveColumn,
	RegexColumn,
	FindTextColumn,
	ReplacementTextColumn,
	TimingColumn,
	MatchCaseColumn,
	MatchWholeWordColumn,
	MatchInCommentsColumn,
	MatchInStringLiteralsColumn
}

internal enum CodeType
{
	VBCode,
	CPlusCode,
	JavaCode,
	CSharpCode
}

internal enum AccessLevel
{
	Demo,
	Standard
}
