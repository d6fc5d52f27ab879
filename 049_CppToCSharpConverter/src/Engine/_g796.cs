using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;

internal static class _g796
{
	/// <summary>
	/// The member replacements the options hold for the type p0: rows written "Type::Member" or
	/// "Type.Member" (template arguments on the type are not compared).
	/// </summary>
	internal static List<_g776> _g808(string p0, bool p1)
	{
		List<_g776> replacements = new List<_g776>();
		string type = Regex.Replace(p0, @"<.*>", "").Trim();
		if (type.Length == 0)
			return replacements;
		foreach (string[] row in ReplacementGrid.ReadRows("Type And Member Replacements")) {
			if (row.Length < 2)
				continue;
			Match find = Regex.Match(row[0].Trim(), @"^(.+?)\s*(::|\.)\s*(~?\w+)$");
			if (!find.Success)
				continue;
			string rowType = Regex.Replace(find.Groups[1].Value, @"<.*>", "").Trim().Replace("::", ".");
			if (rowType == type.Replace("::", ".") || rowType == type.Substring(type.LastIndexOf('.') + 1)) {
				_g776 replacement = new _g776();
				replacement.Member = find.Groups[3].Value;
				replacement.Replacement = row[1].Trim();
				replacements.Add(replacement);
			}
		}
		return replacements;
	}

	/// <summary>
	/// The whole-type rows of the same option ("Type" with no member): each use of the type's
	/// name in the code line takes the replacement.
	/// </summary>
	internal static void ReplaceTypes(ref string line)
	{
		foreach (string[] row in ReplacementGrid.ReadRows("Type And Member Replacements"))
			if (row.Length > 1 && Regex.IsMatch(row[0].Trim(), @"^\w+$"))
				Strings.ReplaceKeyword(ref line, row[0].Trim(), row[1].Trim(), false, true, true);
	}

	/// <summary>
	/// Where the expression p2 ending at p4 is followed by a member access (".", "->") to a member
	/// p1 replaces, that member takes the replacement; p4 moves to its end. True when replaced.
	/// </summary>
	internal static bool _g810(ref string p0, List<_g776> p1, string p2, ref int p3, ref int p4)
	{
		if (p1.Count == 0 || p4 < 0 || p4 > p0.Length)
			return false;
		Match access = Regex.Match(p0.Substring(p4), @"^\s*(\.|->)\s*(~?\w+)");
		if (!access.Success)
			return false;
		foreach (_g776 replacement in p1) {
			if (replacement.Member != access.Groups[2].Value)
				continue;
			string text = "." + replacement.Replacement;
			p0 = p0.Substring(0, p4) + text + p0.Substring(p4 + access.Length);
			p4 += text.Length;
			return true;
		}
		return false;
	}
}
