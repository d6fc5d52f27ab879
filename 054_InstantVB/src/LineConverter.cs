using System;
using System.Text.RegularExpressions;

/// <summary>
/// Rewrites uses of reference members on a line.
/// </summary>
internal class LineConverter
{
	/// <summary>
	/// An indexed member ("x.Items[i]") is read through VB parentheses ("x.Items(i)").
	/// </summary>
	internal static void ConvertIndexerAccess(ref string line, string memberName)
	{
		int index = -1;
		while ((index = strings_CS.IndexOfCode(line, "." + memberName + "[", index + 1, true, true)) > -1)
		{
			int open = index + memberName.Length + 1;
			int close = strings_CS.parenthesisClosing(line, open, strings_CS.inputType.Square);
			if (close < 0)
				return;
			line = line.Substring(0, open) + "(" + line.Substring(open + 1, close - open - 1) + ")" + line.Substring(close + 1);
		}
	}
}
