/*
 * Declares the enums that classify the converter's inputs and results: click kinds, source kinds,
 * message severity, bracket grouping, parameter passing styles, line categories, block kinds,
 * stabilizing states, code origin, lookup levels, inheritance access, identifier scope, member
 * search kind and primitive type equivalents. None of them sets explicit values, so each member's
 * number is its position, starting at zero.
 */
using System;

public enum PublicClickTypes
{
	DisplayConvert,
	DisplayCancel
}

public enum SourceTypes
{
	FileSource,
	FolderSource
}

internal enum MessageTypes
{
	Note,
	Warning,
	ToDo
}

/// <summary>
/// None is the last member, so its number is 4, not 0.
/// </summary>
internal enum ArgumentGrouping
{
	Round,
	Square,
	Curly,
	Angle,
	None
}

/// <summary>
/// The 2003 and CLI variants keep reference and value parameters apart, so each syntax family can
/// be handled on its own.
/// </summary>
internal enum ParameterType
{
	None,
	ClassicType,
	FunctionPointerType,
	Ref2003Type,
	RefCLIType,
	Value2003Type,
	ValueCLIType
}

/// <summary>
/// Other is the first member and therefore the default value; NotApplicable is a separate member
/// near the end.
/// </summary>
internal enum LineCodeType
{
	Other,
	APIDeclaration,
	DelegateDeclaration,
	EventDeclaration,
	FunctionPointer,
	Property2003,
	ConvertibleIndexer2005,
	NonConvertibleIndexer2005,
	NamespaceAlias,
	NamespaceStatement,
	AbstractMethodHeader,
	MethodHeader,
	MethodHeaderDeclaration,
	StandaloneInitializer,
	Property2005,
	ShorthandProperty,
	ClassHeader,
	StructureHeader,
	InterfaceHeader,
	EnumHeader,
	FileLevelDeclaration,
	AccessRedeclaration,
	UnionHeader,
	ExternHeader,
	FracturedBraceInitializer,
	OperatorHeader,
	Constructor,
	NotApplicable,
	// Named only by number where DeclarationPass reads it.
	_g192
}

/// <summary>
/// UnknownBlock is first, so a Block whose type was never set reads as UnknownBlock.
/// </summary>
internal enum BlockType
{
	UnknownBlock,
	ExternBlock,
	ExceptBlock,
	LambdaBlock,
	NamespaceBlock,
	ClassBlock,
	EnumBlock,
	InterfaceBlock,
	MethodBlock,
	GetBlock,
	SetBlock,
	EventAddHandlerBlock,
	EventRemoveHandlerBlock,
	ObjectiveCSynchronizedBlock,
	IfBlock,
	ElseIfBlock,
	ElseBlock,
	SwitchBlock,
	DoWhileBlock,
	WhileBlock,
	ForBlock,
	ForEachBlock,
	TryBlock,
	CatchBlock,
	FinallyBlock
}

/// <summary>
/// HeaderState is first and therefore the default.
/// </summary>
internal enum StabilizeState
{
	HeaderState,
	WaitingForClosingBrace,
	WaitingForStatement
}

internal enum CodeOrigin
{
	UserCode,
	CustomAssemblyCode,
	SystemAssemblyCode
}

internal enum TypeNameClassMemberLevel
{
	Types,
	Members,
	BaseClassMembers,
	PointerTypeIdentification
}

internal enum BaseClassAccessSpecifier
{
	NotApplicable,
	PrivateInheritance,
	PublicInheritance,
	ProtectedInheritance
}

internal enum ResultIdentifierType
{
	Local,
	ClassLevel,
	Global
}

internal enum SearchType
{
	None,
	Fields,
	Methods,
	Properties
}

/// <summary>
/// None, at zero, is the default, while Unknown is a separate final member.
/// </summary>
internal enum equivalenttype
{
	None,
	Int,
	Long,
	Short,
	Byte,
	SByte,
	Double,
	Float,
	Decimal,
	Char,
	String,
	Boolean,
	Date,
	Object,
	UnsignedInt,
	UnsignedLong,
	UnsignedShort,
	IntPtr,
	UIntPtr,
	Unknown
}
