using System.Collections.Generic;
using System.IO;
using System.Text.RegularExpressions;

/// <summary>
/// Line tests of Statements' scan.
/// </summary>
internal static class BlockHelpers
{
	internal static bool IsClosingBrace(string line)
	{
		return line.Trim().StartsWith("}");
	}

	internal static bool IsStartOfExternBlock(string line, List<string> lines, int index)
	{
		return Regex.IsMatch(line.Trim(), "^extern\\s+\"C(\\+\\+)?\"\\s*(\\{\\s*)?$");
	}

	/// <summary>
	/// The block from index on holds an accessor keyword line (a property with get/set code);
	/// accessorLineIndex is where.
	/// </summary>
	internal static bool PropertyIsCodeContainingGetAndSetStatements(List<string> lines, string accessorKeyword, int index, bool a, bool b, out int accessorLineIndex, string c, bool d)
	{
		return BlockHelper.FindInFollowingLines(lines, new string[] { accessorKeyword }, index, true, true, out accessorLineIndex);
	}

	internal static void TranslateFillSpecialMethods(ref string line, out string extra)
	{
		extra = "";
	}

	// Locals declared deeper than braceLevel go out of scope.
	internal static void RemoveLocalVariables(int braceLevel, List<VariableDetail> locals)
	{
		locals.RemoveAll(v => v._g1706 > braceLevel);
	}
}

internal static class LineClassifier
{
	internal static bool IsIgnorableLine(string line)
	{
		string text = line.Trim();
		return text.Length == 0 || text == "ignore" || text.StartsWith("//") || text.StartsWith("#");
	}

	internal static void ExtractFunctionPointerInvocationArgs(ref string line, ref LineCodeType statementType, List<string> lines, int index)
	{
	}
}

internal static class Helpers
{
	internal static void GetAndRemoveFirstAttribute(ref string line, out string attribute)
	{
		PassHelpers.GetAndRemoveFirstAttribute(ref line, out attribute);
	}

	// A literal, or a name that is a defined constant or enum value.
	internal static bool IsConstantExpression(string expression, IsDefinedConstantOrEnumValue isDefined)
	{
		string text = expression.Trim();
		return StringHelpers.IsNumericLiteral(text) || StringHelpers.IsStringLiteral(text) || Regex.IsMatch(text, @"^'.*'$") || Regex.IsMatch(text, @"^[A-Za-z_][\w\.:]*$") && isDefined(text);
	}
}

internal static class CSHelperClassesConvert
{
	// A helper class the converter writes into converted code.
	internal static bool Contains(string name)
	{
		return name == HelperClasses.StringFunctionsClassName || name == HelperClasses.RandomNumberClassName;
	}

	internal static bool ContainsMethod(string qualifiedName)
	{
		int dot = qualifiedName.IndexOf('.');
		return dot > 0 && Contains(qualifiedName.Substring(0, dot));
	}
}

internal static class CPreProcessor
{
	// Defined names in the line take their values.
	internal static void ProcessDefines(ref string line, Dictionary<string, string> defines)
	{
		foreach (KeyValuePair<string, string> define in defines)
			if (define.Value.Length > 0)
				Strings.ReplaceAll(ref line, define.Key, define.Value, true, false, true);
	}

	// "};" closing an enum or interface loses its ';'.
	internal static void DeleteCPPStatementTerm(ref string line, List<string> lines, int index, string keyword, Dictionary<string, string> defines)
	{
		if (line.Trim() == "};")
			line = Strings.GetIndent(line) + "}";
	}
}

internal static class StructureId
{
	private static readonly Stack<string> ids = new Stack<string>();

	internal static void Reset()
	{
		ids.Clear();
	}

	internal static void PushStructureId(string kind, string name)
	{
		ids.Push(kind + " " + name);
	}
}

internal static class GenericDefs
{
	internal static bool IsEventHandler(string typeName)
	{
		return typeName.EndsWith("EventHandler") || typeName.StartsWith("EventHandler<");
	}

	internal static bool IsKeyAccessProperty(string name)
	{
		return name == "Item" || name == "Keys" || name == "Values";
	}

	internal static bool IsKeyAccessMethod(string name)
	{
		return name == "get_Item" || name == "set_Item" || name == "ContainsKey" || name == "TryGetValue";
	}
}

internal static class Generics
{
	// Types renamed by the scans get their new names.
	internal static void RenameTypes(ref string line, Dictionary<string, string> renamedTypes)
	{
		if (renamedTypes == null)
			return;
		foreach (KeyValuePair<string, string> renamed in renamedTypes)
			Strings.ReplaceAll(ref line, renamed.Key, renamed.Value, true, false, true);
	}

	// No #if branch is tracked as inactive here: every definition is converted.
	internal static bool IsInactiveDefinition(string line, Dictionary<string, int> definedSymbols, List<string> heldLines, bool nested)
	{
		return false;
	}

	/// <summary>
	/// An enum or interface header: managed words go, qualified names use '.'.
	/// </summary>
	internal static void ConvertTypeHeader(ref string line, List<string> lines, int index, string keyword, Dictionary<string, string> renamedTypes)
	{
		line = Regex.Replace(line, @"\b(__gc|__value|__nogc|ref|value)\s+(?=" + keyword + @"\b)", "");
		line = line.Replace("interface class", "interface").Replace("interface struct", "interface").Replace("__interface", "interface");
		RenameTypes(ref line, renamedTypes);
		Strings.ReplaceAll(ref line, "::", ".", false, false, true);
	}
}

internal static class StringFunctions
{
	/// <summary>
	/// C string functions on char arrays: strlen, strcpy, strcat, strcmp; the others need the
	/// StringFunctions helper class, so required is set.
	/// </summary>
	internal static void Convert(ref string line, ref bool required)
	{
		string before = line;
		line = Regex.Replace(line, @"\b(?:std::)?(?:strlen|wcslen)\s*\(\s*([^()]+?)\s*\)", "$1.Length");
		line = Regex.Replace(line, @"^(\s*)(?:strcpy|wcscpy)\s*\(\s*([^,()]+?)\s*,\s*(.+?)\s*\)\s*;", "$1$2 = $3;");
		line = Regex.Replace(line, @"^(\s*)(?:strcat|wcscat)\s*\(\s*([^,()]+?)\s*,\s*(.+?)\s*\)\s*;", "$1$2 += $3;");
		line = Regex.Replace(line, @"\b(?:strcmp|wcscmp)\s*\(", "string.CompareOrdinal(");
		foreach (string function in new string[] { "strchr", "strrchr", "strstr", "strtok" }) {
			string name = "Str" + function.Substring(3, 1).ToUpper() + function.Substring(4);
			if (Strings.IndexOfWord(line, function, 0, false, true) > -1) {
				Strings.ReplaceAll(ref line, function, HelperClasses.StringFunctionsClassName + "." + name, true, false, true);
				required = true;
			}
		}
	}
}

internal static class NumericLiterals
{
	// A numeric literal's suffix ("10UL") becomes the C# one.
	internal static void ReplaceSuffix(ref string line, string oldSuffix, string newSuffix)
	{
		line = Regex.Replace(line, @"\b(0[xX][0-9A-Fa-f]+|\d+)" + oldSuffix + @"\b", "$1" + newSuffix, RegexOptions.IgnoreCase);
	}
}

internal static class Literals
{
	// Wide and UTF literal prefixes go: L"x", u8"x", L'x'.
	internal static void Convert(ref string line)
	{
		Converters.ConvertStringLiterals(ref line);
	}
}

internal static class DebugLog
{
	internal static void AppendAllText(string path, string text)
	{
		File.AppendAllText(path, text + System.Environment.NewLine);
	}
}

internal static class CommentConverter
{
	// A "/* ... */" comment within the line becomes the line's // comment.
	internal static void Convert(ref string line, ref string comment)
	{
		Match match = Regex.Match(line, @"/\*(.*?)\*/");
		if (!match.Success || Strings.CodeOnly(line).Length <= match.Index)
			return;
		comment = (comment.Length > 0 ? comment + " " : "") + match.Groups[1].Value.Trim();
		line = (line.Substring(0, match.Index) + line.Substring(match.Index + match.Length)).TrimEnd();
	}
}
