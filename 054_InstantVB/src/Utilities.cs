using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;

/// <summary>
/// Checks on names and declaration headers for the members scan.
/// </summary>
internal class Utilities
{
	/// <summary>
	/// Option Strict is off unless the options target strict code; the converter writes code for
	/// Option Strict Off (explicit conversions only where the C# had casts).
	/// </summary>
	internal static bool OptionStrictOff = true;

	/// <summary>
	/// The names of a stack or list joined with dots, outermost first.
	/// </summary>
	internal static string ConvertToString(IEnumerable<string> names)
	{
		List<string> list = new List<string>(names);
		if (names is Stack<string>)
			list.Reverse();
		return string.Join(".", list.ToArray());
	}

	internal static bool IsValidIdentifier(string name)
	{
		return Regex.IsMatch(name.Trim(), @"^@?[A-Za-z_][A-Za-z0-9_]*$");
	}

	/// <summary>
	/// The name declared by a method, delegate or property header: the identifier before the
	/// parameter list or, without one, the last word.
	/// </summary>
	internal static string GetMemberName(string line)
	{
		string header = StripGenericArguments(line);
		int paren = header.IndexOf('(');
		if (paren > -1)
			header = header.Substring(0, paren);
		header = header.Split('{', '=', ';')[0].Trim();
		Match m = Regex.Match(header, @"([\w.]+)\s*$");
		return m.Success ? m.Groups[1].Value : "";
	}

	/// <summary>
	/// The return type of a C# method header: the word before the name ("" for constructors and
	/// void methods).
	/// </summary>
	internal static string GetReturnType(string header)
	{
		string name;
		string type;
		bool isGeneric;
		ParseMemberHeader(header, out name, out type, out isGeneric);
		return type == "void" ? "" : type;
	}

	/// <summary>
	/// Splits a member header into its name and its type. An indexer gives the name Constants.Me
	/// (the C# "this").
	/// </summary>
	internal static void ParseMemberHeader(string line, out string memberName, out string memberType, out bool isGeneric)
	{
		string header = line.Trim();
		int paren = FindParameterList(header);
		int bracket = header.IndexOf("this[", StringComparison.Ordinal);
		if (bracket < 0) bracket = header.IndexOf("this [", StringComparison.Ordinal);
		string beforeList = bracket > -1 ? header.Substring(0, bracket) + "this" : paren > -1 ? header.Substring(0, paren) : header.Split('{', '=', ';')[0];
		beforeList = Regex.Replace(beforeList.Trim(), @"^(\[.*?\]\s*)+", "");
		isGeneric = Regex.IsMatch(beforeList, @"<[^<>]*>\s*$");
		if (isGeneric)
			beforeList = Regex.Replace(beforeList, @"<[^<>]*>\s*$", "");
		Match m = Regex.Match(beforeList, @"(\S+?)\s+([\w.]+)\s*$");
		if (!m.Success)
		{
			memberName = GetMemberName(beforeList);
			memberType = "";
			return;
		}
		memberName = m.Groups[2].Value == "this" ? Constants.Me : m.Groups[2].Value;
		memberType = m.Groups[1].Value;
		if (Regex.IsMatch(memberType, @"^(public|private|protected|internal|static|virtual|override|abstract|sealed|new|extern|event|readonly|const)$"))
			memberType = "";
	}

	private static int FindParameterList(string header)
	{
		int depth = 0;
		for (int i = 0; i < header.Length; i++)
		{
			if (header[i] == '<') depth++;
			else if (header[i] == '>') depth--;
			else if (header[i] == '(' && depth <= 0) return i;
			else if (header[i] == '{' || header[i] == '=') return -1;
		}
		return -1;
	}

	private static string StripGenericArguments(string text)
	{
		string previous;
		do
		{
			previous = text;
			text = Regex.Replace(text, @"<[^<>()]*>", "");
		} while (text != previous);
		return text;
	}

	/// <summary>
	/// A type name as matched against the converted declarations: its VB name without generic
	/// arguments, array brackets or namespace.
	/// </summary>
	internal static string GetTypeNameForMatching(string typeName)
	{
		string name = StylizeCode.ConvertType(StripGenericArguments(typeName.Trim()).Replace("[]", "").TrimEnd('?'));
		int paren = name.IndexOf('(');
		if (paren > -1)
			name = name.Substring(0, paren);
		return name.Substring(name.LastIndexOf('.') + 1);
	}

	/// <summary>
	/// "x.Event += new Handler(method);" and "x.Event += method;" lines.
	/// </summary>
	internal static bool IsEventWiring(string line)
	{
		return Regex.IsMatch(line.Trim(), @"^[\w.\[\]()]+\s*(\+|-)=\s*(new\s+[\w.<>]+\s*\(\s*[\w.]+\s*\)|[\w.]+|\(.*\)\s*=>.*|\w+\s*=>.*|delegate.*)\s*;?$");
	}

	/// <summary>
	/// True when the name stands in the list kept for the current namespace (or for the global one).
	/// </summary>
	internal static bool IsInScopedList(string name, Dictionary<string, List<string>> scopedLists)
	{
		List<string> names;
		if (scopedLists.TryGetValue(Context.currentNamespace, out names) && names.Contains(name))
			return true;
		return scopedLists.TryGetValue("", out names) && names.Contains(name);
	}

	/// <summary>
	/// An interface declared in the code or read from the framework or the references.
	/// </summary>
	internal static bool IsInterface(string typeName)
	{
		return Members.IsInterface(typeName) || Conversion.FrameworkData.IsKnownInterface(typeName) || Conversion.ReferenceData.IsKnownInterface(typeName);
	}

	internal static bool IsObjectType(string typeName)
	{
		string name = typeName.Trim();
		return name == "object" || name == "Object" || name == "System.Object";
	}
}
