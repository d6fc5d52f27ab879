using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;

internal static class MemberReplacements
{
	/// <summary>
	/// The member replacements the options hold for the type typeName: rows written "Type::Member"
	/// or "Type.Member" (template arguments on the type are not compared).
	/// </summary>
	internal static List<MemberReplacement> GetMemberReplacements(string typeName, bool p1)
	{
		List<MemberReplacement> replacements = new List<MemberReplacement>();
		string type = Regex.Replace(typeName, @"<.*>", "").Trim();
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
				MemberReplacement replacement = new MemberReplacement();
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
	/// Where the expression ending at end is followed by a member access (".", "->") to a member
	/// that replacements replaces, that member takes the replacement; end moves to its end. True
	/// when replaced.
	/// </summary>
	internal static bool ReplaceMemberAccess(ref string line, List<MemberReplacement> replacements, string expression, ref int p3, ref int end)
	{
		if (replacements.Count == 0 || end < 0 || end > line.Length)
			return false;
		Match access = Regex.Match(line.Substring(end), @"^\s*(\.|->)\s*(~?\w+)");
		if (!access.Success)
			return false;
		foreach (MemberReplacement replacement in replacements) {
			if (replacement.Member != access.Groups[2].Value)
				continue;
			string text = "." + replacement.Replacement;
			line = line.Substring(0, end) + text + line.Substring(end + access.Length);
			end += text.Length;
			return true;
		}
		return false;
	}
}
