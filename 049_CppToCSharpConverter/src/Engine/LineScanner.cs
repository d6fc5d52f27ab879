using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class LineScanner
{
	internal static bool _g465(string p0, int p1, int p2, out int p3, out int p4)
	{
		p3 = 0;
		p4 = 0;
		return false;
	}
	internal static void ToIndexerKey(ref string p0)
	{
		// A type name as the indexer table keys it: no const, no pointer, handle or reference mark.
		p0 = System.Text.RegularExpressions.Regex.Replace(p0.Trim(), @"^const\s+", "").TrimEnd('*', '&', '^', '%', ' ');
	}
	internal static bool IsClosingBraceLine(string p0)
	{
		// A closing brace line.
		return p0 == "}" || p0 == "};";
	}
	internal static void SplitOffAttribute(ref string p0, out string p1)
	{
		// The leading [attribute] is split off the line: p1 is its text without the brackets,
		// the line keeps its indent and what follows the attribute.
		p1 = "";
		string text = p0.TrimStart();
		int close = text.StartsWith("[") ? Strings.GetClosingIndex(text, 0, ArgumentGrouping.Square) : -1;
		if (close < 0)
			return;
		p1 = text.Substring(1, close - 1).Trim();
		p0 = p0.Substring(0, p0.Length - text.Length) + text.Substring(close + 1).TrimStart();
	}
	internal static void _g403(List<string> p0)
	{
	}
	internal static bool _g457(string p0, List<string> p1, int p2)
	{
		return false;
	}
	internal static int GetEndifIndex(List<string> p0, int p1)
	{
		// End of the conditional block (#if/#ifdef/#ifndef) that starts at p1: its #endif.
		int depth = 0;
		for (int i = p1; i < p0.Count; i++) {
			string text = p0[i].Trim().Replace(" ", "");
			if (text.StartsWith("#if"))
				depth++;
			else if (text.StartsWith("#endif") && --depth == 0)
				return i;
		}
		return -1;
	}
	internal static void _g441(List<string> p0, int p1, StabilizeLineMethod p2)
	{
	}
	internal static bool _g404(ref string p0, List<string> p1, ref int p2, int p3, bool p4, out bool p5)
	{
		p5 = false;
		return false;
	}
	internal static void _g452(List<string> p0, string p1, int p2)
	{
	}
	internal static bool IsMethodImplementation(string p0, List<string> p1, int p2)
	{
		// A method implementation header (BlockHelper's test).
		return BlockHelper.IsMethodImplementation(p0, p1, p2);
	}
	internal static void _g460(ref string p0, List<string> p1, ref int p2)
	{
	}
	internal static void OmitRegion(bool p0, List<string> p1, int p2, ref bool p3)
	{
		// An omitted region (its directive p2 names an option's token) goes with its lines, up to
		// the next branch of the same #if. After an omitted #elif (p0) the chain goes on as it
		// stands; after an omitted #if a following #elif takes its place, and an #else and the
		// #endif go, so what they held stays as plain code. With no end found nothing is omitted.
		if (!p3)
			return;
		int depth = 0, end = -1;
		for (int i = p2 + 1; i < p1.Count && end < 0; i++) {
			string text = p1[i].Trim().Replace(" ", "");
			if (text.StartsWith("#if"))
				depth++;
			else if (depth > 0 && text.StartsWith("#endif"))
				depth--;
			else if (depth == 0 && (text.StartsWith("#el") || text.StartsWith("#endif")))
				end = i;
		}
		if (end < 0) {
			p3 = false;
			return;
		}
		for (int i = p2 + 1; i < end; i++)
			p1[i] = "ignore";
		if (p0)
			return;
		if (p1[end].Trim().Replace(" ", "").StartsWith("#elif"))
			p1[end] = System.Text.RegularExpressions.Regex.Replace(p1[end], @"#\s*elif", "#if");
		else if (p1[end].Trim().Replace(" ", "").StartsWith("#endif"))
			p1[end] = "ignore";
		else {
			int endif = GetEndifIndex(p1, p2);
			p1[end] = "ignore";
			if (endif > -1)
				p1[endif] = "ignore";
		}
	}
	internal static void ExtractGenericArguments(ref string p0, out string p1)
	{
		// The generic arguments after the line's type ("<int>") are taken out of the line into p1.
		p1 = "";
		int open = p0.IndexOf('<');
		int close = open < 0 ? -1 : Strings.GetClosingIndex(p0, open, ArgumentGrouping.Angle);
		if (close < 0)
			return;
		p1 = p0.Substring(open, close - open + 1);
		p0 = p0.Remove(open, close - open + 1);
	}
	internal static bool PropertyIsCodeContainingGetAndSetStatements(List<string> p0, string p1, int p2, bool p3, bool p4, out int p5, string p6, bool p7)
	{
		return BlockHelpers.PropertyIsCodeContainingGetAndSetStatements(p0, p1, p2, p3, p4, out p5, p6, p7);
	}
	internal static void _g432(string p0, bool p1, bool p2, out string p3, out string p4, out string p5, out bool p6, out bool p7)
	{
		p3 = p0;
		p4 = p0;
		p5 = p0;
		p6 = false;
		p7 = false;
	}
	/// <summary>
	/// Index of the line whose '}' closes the block opened at or after startIndex; -1 if none.
	/// </summary>
	internal static int GetEndOfBlockIndex(List<string> lines, int startIndex)
	{
		int depth = 0;
		bool opened = false;
		for (int index = startIndex; index < lines.Count; index++) {
			foreach (char c in Strings.CodeOnly(lines[index])) {
				if (c == '{') {
					depth++;
					opened = true;
				} else if (c == '}' && opened && --depth == 0)
					return index;
			}
		}
		return -1;
	}
}
