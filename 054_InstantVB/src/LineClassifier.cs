using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;

/// <summary>
/// Reads C# declaration lines for the members scan (the line kinds are SourceCleanup's).
/// </summary>
internal class LineClassifier
{
	/// <summary>
	/// Joins a header split over several lines ("int Add(int a," / "int b)") into one line.
	/// </summary>
	internal static void NormalizeLine(ref string line, List<string> lines, int index)
	{
		int open = CountOutsideLiterals(line, '(') - CountOutsideLiterals(line, ')');
		for (int next = index + 1; open > 0 && next < lines.Count; next++)
		{
			line = line.TrimEnd() + " " + lines[next].Trim();
			open = CountOutsideLiterals(line, '(') - CountOutsideLiterals(line, ')');
		}
		line = Regex.Replace(line, @"\s+", " ").TrimEnd();
	}

	private static int CountOutsideLiterals(string line, char c)
	{
		int count = 0;
		bool inString = false;
		for (int i = 0; i < line.Length; i++)
		{
			if (line[i] == '"' && (i == 0 || line[i - 1] != '\\')) inString = !inString;
			else if (!inString && line[i] == '/' && i + 1 < line.Length && line[i + 1] == '/') break;
			else if (!inString && line[i] == c) count++;
		}
		return count;
	}

	internal static string GetEventName(string line)
	{
		Match m = Regex.Match(line, @"\bevent\s+\S+?(?:<.*>)?\s+([\w.]+)");
		return m.Success ? m.Groups[1].Value.Substring(m.Groups[1].Value.LastIndexOf('.') + 1) : "";
	}

	internal static string GetEnumName(string line)
	{
		Match m = Regex.Match(line, @"\benum\s+(\w+)");
		return m.Success ? m.Groups[1].Value : "";
	}

	/// <summary>
	/// Which accessors an accessor list ("{ get; set; }") holds.
	/// </summary>
	internal static void GetAccessors(string accessors, out bool hasGet, out bool hasSet)
	{
		hasGet = Regex.IsMatch(accessors, @"\bget\b");
		hasSet = Regex.IsMatch(accessors, @"\bset\b");
	}

	/// <summary>
	/// The index of the '(' opening the parameter list of a header, or -1.
	/// </summary>
	internal static int IndexOfParameterList(string header)
	{
		int depth = 0;
		for (int i = 0; i < header.Length; i++)
		{
			char c = header[i];
			if (c == '<') depth++;
			else if (c == '>') depth--;
			else if (c == '[' && depth == 0 && i > 0 && header.Substring(0, i).TrimEnd().EndsWith("]") == false && header.IndexOf(']', i) < 0) return -1;
			else if (c == '(' && depth <= 0)
			{
				// Skip an attribute's arguments ("[DllImport(...)]").
				int bracket = header.LastIndexOf('[', i);
				if (bracket > -1 && header.IndexOf(']', bracket) > i)
					continue;
				return i;
			}
		}
		return -1;
	}

	/// <summary>
	/// The index of the ':' starting a type's base list, or -1.
	/// </summary>
	internal static int IndexOfBaseList(string line)
	{
		int depth = 0;
		for (int i = 0; i < line.Length; i++)
		{
			char c = line[i];
			if (c == '<' || c == '(' || c == '[') depth++;
			else if (c == '>' || c == ')' || c == ']') depth--;
			else if (c == ':' && depth == 0 && !(i + 1 < line.Length && line[i + 1] == ':')) return i;
			else if (c == '{') return -1;
		}
		return -1;
	}

	/// <summary>
	/// The first name of a class header's base list (its base class or first interface).
	/// </summary>
	internal static string GetBaseTypeName(string line)
	{
		int colon = IndexOfBaseList(line);
		if (colon < 0)
			return "";
		string list = line.Substring(colon + 1).Split('{')[0];
		int where = Regex.Match(list, @"\swhere\s").Index;
		if (where > 0)
			list = list.Substring(0, where);
		int depth = 0;
		for (int i = 0; i < list.Length; i++)
		{
			if (list[i] == '<') depth++;
			else if (list[i] == '>') depth--;
			else if (list[i] == ',' && depth == 0) return list.Substring(0, i).Trim();
		}
		return list.Trim();
	}

	/// <summary>
	/// Public, protected or internal declarations are seen outside their type.
	/// </summary>
	internal static bool IsAccessibleOutsideType(string line)
	{
		return Regex.IsMatch(line, @"^\s*(\[.*?\]\s*)*((new|static|abstract|sealed|partial|unsafe|virtual|override|readonly)\s+)*(public|protected|internal)\b");
	}

	internal static bool IsOperatorOverload(string line)
	{
		return Regex.IsMatch(line, @"\boperator\b");
	}

	/// <summary>
	/// A header without a parameter list that opens an accessor block: a property or an indexer.
	/// </summary>
	internal static bool IsPropertyHeader(string line)
	{
		string header = line.Split('{')[0];
		return Regex.IsMatch(header, @"\bthis\s*\[") || (IndexOfParameterList(header) == -1 && !Regex.IsMatch(header, @"\b(class|struct|interface|enum|namespace|event|delegate)\b") && !header.Contains("="));
	}
}
