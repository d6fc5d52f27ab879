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
	internal static void ToIndexerKey(ref string typeName)
	{
		// A type name as the indexer table keys it: no const, no pointer, handle or reference mark.
		typeName = System.Text.RegularExpressions.Regex.Replace(typeName.Trim(), @"^const\s+", "").TrimEnd('*', '&', '^', '%', ' ');
	}
	internal static bool IsClosingBraceLine(string line)
	{
		// A closing brace line.
		return line == "}" || line == "};";
	}
	internal static void SplitOffAttribute(ref string line, out string attribute)
	{
		// The leading [attribute] is split off the line: attribute is its text without the brackets,
		// the line keeps its indent and what follows the attribute.
		attribute = "";
		string text = line.TrimStart();
		int close = text.StartsWith("[") ? Strings.GetClosingIndex(text, 0, ArgumentGrouping.Square) : -1;
		if (close < 0)
			return;
		attribute = text.Substring(1, close - 1).Trim();
		line = line.Substring(0, line.Length - text.Length) + text.Substring(close + 1).TrimStart();
	}
	internal static void _g403(List<string> p0)
	{
	}
	internal static bool _g457(string p0, List<string> p1, int p2)
	{
		return false;
	}
	internal static int GetEndifIndex(List<string> lines, int startIndex)
	{
		// End of the conditional block (#if/#ifdef/#ifndef) that starts at startIndex: its #endif.
		int depth = 0;
		for (int i = startIndex; i < lines.Count; i++) {
			string text = lines[i].Trim().Replace(" ", "");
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
	internal static bool IsMethodImplementation(string line, List<string> lines, int index)
	{
		// A method implementation header (BlockHelper's test).
		return BlockHelper.IsMethodImplementation(line, lines, index);
	}
	internal static void _g460(ref string p0, List<string> p1, ref int p2)
	{
	}
	internal static void OmitRegion(bool isElif, List<string> lines, int directiveIndex, ref bool excluded)
	{
		// An omitted region (the directive at directiveIndex names an option's token) goes with its
		// lines, up to the next branch of the same #if. After an omitted #elif (isElif) the chain
		// goes on as it stands; after an omitted #if a following #elif takes its place, and an
		// #else and the #endif go, so what they held stays as plain code. With no end found nothing
		// is omitted.
		if (!excluded)
			return;
		int depth = 0, end = -1;
		for (int i = directiveIndex + 1; i < lines.Count && end < 0; i++) {
			string text = lines[i].Trim().Replace(" ", "");
			if (text.StartsWith("#if"))
				depth++;
			else if (depth > 0 && text.StartsWith("#endif"))
				depth--;
			else if (depth == 0 && (text.StartsWith("#el") || text.StartsWith("#endif")))
				end = i;
		}
		if (end < 0) {
			excluded = false;
			return;
		}
		for (int i = directiveIndex + 1; i < end; i++)
			lines[i] = "ignore";
		if (isElif)
			return;
		if (lines[end].Trim().Replace(" ", "").StartsWith("#elif"))
			lines[end] = System.Text.RegularExpressions.Regex.Replace(lines[end], @"#\s*elif", "#if");
		else if (lines[end].Trim().Replace(" ", "").StartsWith("#endif"))
			lines[end] = "ignore";
		else {
			int endif = GetEndifIndex(lines, directiveIndex);
			lines[end] = "ignore";
			if (endif > -1)
				lines[endif] = "ignore";
		}
	}
	internal static void ExtractGenericArguments(ref string line, out string genericArguments)
	{
		// The generic arguments after the line's type ("<int>") are taken out of the line into
		// genericArguments.
		genericArguments = "";
		int open = line.IndexOf('<');
		int close = open < 0 ? -1 : Strings.GetClosingIndex(line, open, ArgumentGrouping.Angle);
		if (close < 0)
			return;
		genericArguments = line.Substring(open, close - open + 1);
		line = line.Remove(open, close - open + 1);
	}
	internal static bool PropertyIsCodeContainingGetAndSetStatements(List<string> lines, string accessorKeyword, int index, bool p3, bool p4, out int accessorLineIndex, string p6, bool p7)
	{
		return BlockHelpers.PropertyIsCodeContainingGetAndSetStatements(lines, accessorKeyword, index, p3, p4, out accessorLineIndex, p6, p7);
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
