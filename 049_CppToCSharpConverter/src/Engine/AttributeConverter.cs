/*
 * The converter class passes both of its calls straight to PassHelpers with the same arguments, so
 * their results come only from there. AttributeHelper backs the delegate that
 * CPPdefs.GetExtensionAttribute returns.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class AttributeConverter
{
	internal static void GetAndRemoveFirstAttribute(ref string line, out string attribute)
	{
		PassHelpers.GetAndRemoveFirstAttribute(ref line, out attribute);
	}
	internal static void RetrieveAndConvertFunctionPointerReturnType(ref string line, ref string returnType, List<string> lines, int lineIndex, ref int lastLineIndex, StringBuilder output, string leadingComments)
	{
		PassHelpers.RetrieveAndConvertFunctionPointerReturnType(ref line, ref returnType, lines, lineIndex, ref lastLineIndex, output, leadingComments);
	}
}

/// <summary>
/// Tells whether an attribute marks an extension method (CPPdefs.GetExtensionAttribute).
/// </summary>
internal delegate bool IsExtensionAttribute(string attribute);

internal static class AttributeHelper
{
	internal static bool IsExtensionAttribute(string attribute)
	{
		// The brackets and spaces come off first, so " [System.Runtime.CompilerServices.Extension]
		// " becomes "System.Runtime.CompilerServices.Extension", which matches by its ".Extension"
		// ending. The dot keeps "MyExtension" from matching.
		string name = attribute.Trim().TrimStart('[').TrimEnd(']').Trim();
		return name == "Extension" || name == "ExtensionAttribute" || name.EndsWith(".Extension") || name.EndsWith(".ExtensionAttribute");
	}
}
