using System;
using System.Collections.Generic;

/// <summary>
/// Reads the shape of C# lines around a header for the members scan.
/// </summary>
internal class LineAnalysis
{
	/// <summary>
	/// True when a header opens a body: a '{' ends it or starts the next code line.
	/// </summary>
	internal static bool HasBody(string line, List<string> lines, int index)
	{
		string code = line.Trim();
		if (code.EndsWith("{") || code.Contains("=>"))
			return true;
		if (code.EndsWith(";"))
			return false;
		int next = CodeBlockHelper.GetNextCodeLine(lines, index + 1, false);
		return next > -1 && lines[next].Trim().StartsWith("{");
	}

	/// <summary>
	/// The index just after the indexers ("[i]", "[i][j]") of an array name that ends at start,
	/// passing over at most depth of them.
	/// </summary>
	internal static int SkipArrayIndexers(string line, int start, int depth)
	{
		int index = start;
		for (int i = 0; i < depth; i++)
		{
			int open = index;
			while (open < line.Length && line[open] == ' ')
				open++;
			if (open >= line.Length || line[open] != '[')
				break;
			int close = strings_CS.parenthesisClosing(line, open, strings_CS.inputType.Square);
			if (close < 0)
				break;
			index = close + 1;
		}
		return index;
	}
}
