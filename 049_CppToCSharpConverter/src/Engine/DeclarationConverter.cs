/*
 * Thin forwarding layer into DeclarationPass: each of its two methods passes its arguments
 * straight on to a DeclarationPass conversion. Ref and out values are handed through, so the
 * callee's edits to the line and indexes reach the caller.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class DeclarationConverter
{
	/// <summary>
	/// Loosely typed arguments are narrowed with as, so a value of another type reaches
	/// ConvertMethodHeader as null instead of raising a cast error; hasParamArray, returnsArray and
	/// isExplicitImplementation come back as the callee sets them.
	/// </summary>
	internal static void CallingConversionProcedure(ref string line, List<string> lines, ref int lineIndex, ref int insertIndex, object extraCode, string methodName, bool isIndexer, out bool hasParamArray, List<string> defaultValues, string className, object baseClassNames, bool isPrototype, bool omitThisQualifier, string genericParameters, string genericConstraints, out bool returnsArray, out bool isExplicitImplementation, bool isOperator, object functionPointers, string accessModifier, bool isPreScan, LineCodeType declarationKind, object context)
	{
		// The scan's pre-scan of a member header: the method and its parameters are recorded as
		// MainPass converts them.
		DeclarationPass.ConvertMethodHeader(ref line, lines, ref lineIndex, ref insertIndex, extraCode as StringBuilder, methodName, isIndexer, out hasParamArray, defaultValues, className, baseClassNames as List<string>, isPrototype, omitThisQualifier, genericParameters, genericConstraints, out returnsArray, out isExplicitImplementation, isOperator,
			functionPointers as Dictionary<string, FunctionPointerSignature>, accessModifier, isPreScan, declarationKind, context as BlockStructure);
	}
	/// <summary>
	/// Unlike insertIndex, lineIndex is passed by value, so the callee cannot move the caller's
	/// line position.
	/// </summary>
	internal static void ConvertDefinition(ref string line, List<string> lines, int lineIndex, ref int insertIndex, string className, string scopeName, out string identifier, string accessModifier, bool isPreScan, bool deferInitializer, out string trailingText)
	{
		// The scan's pre-scan of a field or file-level declaration: identifier is the declared name.
		DeclarationPass.ConvertFieldDeclaration(ref line, lines, lineIndex, ref insertIndex, className, scopeName, out identifier, accessModifier, isPreScan, deferInitializer, out trailingText);
	}
}
