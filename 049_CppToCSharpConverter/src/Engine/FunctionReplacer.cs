/*
 * Helpers that rewrite one line of text in place, passed by ref, to swap a library call for its
 * replacement. Each finds its place either by a whole-word search with Strings.IndexOfWord or by a
 * regex anchored at a given index. They find matching brackets with Strings.GetClosingIndex and
 * count arguments with Strings.SplitArguments. They share no state, and most of them report
 * whether the line changed.
 */
using System.Text.RegularExpressions;

/// <summary>
/// Replaces library calls for FunctionTranslator: functions by functions, members or
/// properties, and members called on a variable (at the index after its name).
/// </summary>
internal static class FunctionReplacer
{
	/// <summary>
	/// Each call of function with argumentCount arguments (any count when negative) gets the new name.
	/// </summary>
	internal static bool ReplaceFunctionCall(ref string line, string function, string replacement, int argumentCount)
	{
		bool replaced = false;
		int index = -1;
		// The search starts at index + 1, so the first pass begins at 0, and each later pass
		// resumes wherever index was left.
		while ((index = Strings.IndexOfWord(line, function, index + 1, false, true)) > -1) {
			int open = index + function.Length;
			while (open < line.Length && line[open] == ' ')
				open++;
			// An occurrence is skipped when no '(' follows the name after spaces, or when a '.'
			// comes before it (a member of the same name), unless function itself holds a dot.
			if (open >= line.Length || line[open] != '(' || index > 0 && line[index - 1] == '.' && !function.Contains("."))
				continue;
			int close = Strings.GetClosingIndex(line, open, ArgumentGrouping.Round);
			if (close < 0)
				continue;
			string arguments = line.Substring(open + 1, close - open - 1).Trim();
			// Empty argument text counts as zero, so "f()" gives 0 and "f(x, y)" gives 2.
			int count = arguments.Length == 0 ? 0 : Strings.SplitArguments(arguments, ',').Length;
			if (argumentCount >= 0 && count != argumentCount)
				continue;
			// Only the name is swapped and the argument list stays: with replacement "g", "f(a)"
			// becomes "g(a)".
			line = line.Substring(0, index) + replacement + line.Substring(index + function.Length);
			// Moving index to the last character of the new name makes the next search start just
			// after it, so a replacement that contains the name is not matched again.
			index += replacement.Length - 1;
			replaced = true;
		}
		return replaced;
	}

	// "f()" becomes the property: "wherex()" gives "Console.CursorLeft".
	internal static bool ReplaceFunctionWithProperty(ref string line, string function, string property)
	{
		string before = line;
		// The lookbehind leaves "x.f()" and "af()" alone, and only an empty argument list matches.
		line = Regex.Replace(line, @"(?<![\w\.])" + Regex.Escape(function) + @"\s*\(\s*\)", property);
		return line != before;
	}

	/// <summary>
	/// "f(a, b)" becomes "a.member(b)"; with wrapFirst the object is wrap(a).
	/// </summary>
	internal static void ReplaceFunctionWithMember(ref string line, string function, string member, string wrap, bool wrapFirst)
	{
		int index = -1;
		while ((index = Strings.IndexOfWord(line, function, index + 1, false, true)) > -1) {
			int open = line.IndexOf('(', index + function.Length);
			// Only whitespace may stand between the name and its '('; otherwise this occurrence is
			// skipped.
			if (open < 0 || line.Substring(index + function.Length, open - index - function.Length).Trim().Length > 0)
				continue;
			int close = Strings.GetClosingIndex(line, open, ArgumentGrouping.Round);
			// An unmatched parenthesis ends the whole loop, not only this occurrence.
			if (close < 0)
				return;
			string[] arguments = Strings.SplitArguments(line.Substring(open + 1, close - open - 1), ',');
			// With wrapFirst and wrap "W", "f(a, b)" becomes "W(a).m(b)" for member "m".
			string target = arguments[0].Trim();
			if (wrapFirst && wrap.Length > 0)
				target = wrap + "(" + target + ")";
			// Join with a count of 0 gives an empty string, so "f(a)" becomes "a.m()".
			string rest = string.Join(",", arguments, 1, arguments.Length - 1).Trim();
			string call = target + "." + member + "(" + rest + ")";
			line = line.Substring(0, index) + call + line.Substring(close + 1);
			index += call.Length - 1;
		}
	}

	/// <summary>
	/// At index (after a variable's name): ".method(args)" with argumentCount arguments becomes ".replacement(args)".
	/// </summary>
	internal static bool ReplaceMethodAt(ref string line, int index, string method, string replacement, int argumentCount)
	{
		Match match = Regex.Match(line.Substring(index), @"^\s*\.\s*" + Regex.Escape(method) + @"\s*\(");
		if (!match.Success)
			return false;
		// The match ends on '(', so open is its position in the whole line.
		int open = index + match.Length - 1;
		int close = Strings.GetClosingIndex(line, open, ArgumentGrouping.Round);
		if (close < 0)
			return false;
		string arguments = line.Substring(open + 1, close - open - 1).Trim();
		int count = arguments.Length == 0 ? 0 : Strings.SplitArguments(arguments, ',').Length;
		if (argumentCount >= 0 && count != argumentCount)
			return false;
		// Everything from '(' onward is kept, so only the method name changes.
		line = line.Substring(0, index) + "." + replacement + line.Substring(open);
		return true;
	}

	// At index: ".member" (e.g. ".size()") becomes ".replacement" (e.g. ".Length").
	internal static bool ReplaceMemberAt(ref string line, int index, string member, string replacement)
	{
		// Regex.Escape turns "()" into "\(\)", and this widens it so that "size( )" matches too.
		Match match = Regex.Match(line.Substring(index), @"^\s*\.\s*" + Regex.Escape(member).Replace(@"\(\)", @"\(\s*\)"));
		if (!match.Success)
			return false;
		line = line.Substring(0, index) + "." + replacement + line.Substring(index + match.Length);
		return true;
	}

	// "v.at(i)" becomes "v[i]".
	internal static bool ReplaceMethodWithIndexer(ref string line, string variable, int variableStart, string method)
	{
		int index = variableStart + variable.Length;
		Match match = Regex.Match(line.Substring(index), @"^\s*\.\s*" + Regex.Escape(method) + @"\s*\(");
		if (!match.Success)
			return false;
		int open = index + match.Length - 1;
		int close = Strings.GetClosingIndex(line, open, ArgumentGrouping.Round);
		if (close < 0)
			return false;
		// The argument text goes between the brackets unchanged: "v.at(i + 1)" becomes "v[i + 1]".
		line = line.Substring(0, index) + "[" + line.Substring(open + 1, close - open - 1) + "]" + line.Substring(close + 1);
		return true;
	}

	// At index: "[key]" of a map becomes ".getter(key)", or ".setter(key, value)" when assigned.
	internal static void ReplaceIndexerAt(ref string line, int index, int argumentCount, string getter, string setter)
	{
		if (index >= line.Length || line[index] != '[')
			return;
		int close = Strings.GetClosingIndex(line, index, ArgumentGrouping.Square);
		if (close < 0)
			return;
		string key = line.Substring(index + 1, close - index - 1);
		// "(?!=)" keeps "==" comparisons on the getter path. On the setter path the rest of the
		// line, through its final ';', is replaced: "m[k] = v;" becomes ".setter(k, v);" after m.
		Match assignment = Regex.Match(line.Substring(close + 1), @"^\s*=(?!=)\s*(.*?);\s*$");
		if (assignment.Success)
			line = line.Substring(0, index) + "." + setter + "(" + key + ", " + assignment.Groups[1].Value + ");";
		else
			line = line.Substring(0, index) + "." + getter + "(" + key + ")" + line.Substring(close + 1);
	}

	// "v.reserve(n);" becomes "v.Capacity = n;".
	internal static bool ReplaceMethodWithPropertySetter(ref string line, string variable, string method, string property)
	{
		string before = line;
		// The greedy group runs to the last ')' before the ';', so nested calls stay in the value.
		line = Regex.Replace(line, @"\b" + Regex.Escape(variable) + @"\s*\.\s*" + Regex.Escape(method) + @"\s*\((.*)\)\s*;", variable + "." + property + " = $1;");
		return line != before;
	}
}
