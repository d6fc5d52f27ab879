using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;

/// <summary>
/// Normalizes C# declaration headers and records the fields a declaration holds.
/// </summary>
internal class DeclarationConverter
{
	/// <summary>
	/// One space between words, none before '(' or '[' of a header, none inside brackets' ends.
	/// </summary>
	internal static void NormalizeHeader(ref string line)
	{
		string indent = strings_CS.GetIndentation(line);
		string header = Regex.Replace(line.Trim(), @"\s+", " ");
		header = Regex.Replace(header, @"(\w)\s+\(", "$1(");
		header = header.Replace("( ", "(").Replace(" )", ")").Replace(" ,", ",").Replace("[ ]", "[]");
		line = indent + header;
	}

	/// <summary>
	/// Records the fields of a field declaration ("private int a = 1, b;") with the members scan
	/// and gives the line its VB form.
	/// </summary>
	internal static void ConvertFieldDeclaration(ref string line, string className, bool checkForConflicts, bool isWebPage, bool inStructure, List<string> addedNames, List<string> lines, int index)
	{
		string declaration = line.Trim().TrimEnd(';');
		string modifiers, type, arrayBrackets, typeArguments;
		List<string> names, initializers;
		bool hasInitializers, isGeneric;
		// ParseDeclaration takes off the modifiers by the hidden string table, which this build
		// lacks: they are taken off first, as the statement converter takes them, so that none is
		// recorded as a type or a name (private readonly int v gives the field v).
		string given = Regex.Match(declaration, @"^(?:(?:public|private|protected|internal|static|readonly|const|new)\s+)*").Value;
		if (!TextHelper.ParseDeclaration(declaration.Substring(given.Length), true, out modifiers, out type, out arrayBrackets, out names, out hasInitializers, out initializers, out isGeneric, out typeArguments))
			return;
		modifiers = given + modifiers;
		bool isPrivate = !Regex.IsMatch(modifiers, @"\b(public|protected|internal)\b") && !inStructure;
		bool isConstant = Regex.IsMatch(modifiers, @"\bconst\b");
		bool isStatic = isConstant || Regex.IsMatch(modifiers, @"\bstatic\b");
		string vbType = StylizeCode.ConvertType(type + arrayBrackets);
		foreach (string name in names)
		{
			bool renamed;
			Members.AddVariable(name, isPrivate ? Members.VariableScope.Private : Members.VariableScope.Global, className, vbType, false, 0, isConstant, isStatic, isGeneric, checkForConflicts, out renamed, "", false);
			addedNames.Add(name);
		}
		line = strings_CS.GetIndentation(line) + Context.ConvertLine(declaration, false, false, false, isWebPage);
	}
}
