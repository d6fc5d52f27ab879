using System.Collections.Generic;
using System.Text.RegularExpressions;

/// <summary>
/// Blocks of lines for Engine.MainPass: method bodies, block ends, blocks commented out or taken out.
/// </summary>
internal static class BlockHelper
{
	/// <summary>
	/// "} name;" after a type: the closing brace carries a declaration.
	/// </summary>
	internal static void CheckTrailingDeclaration(ref string line, out bool isTrailingDeclaration)
	{
		isTrailingDeclaration = Regex.IsMatch(line.Trim(), @"^}\s*[A-Za-z_][\w\s,\*&\[\]]*;$");
		// Outside method bodies "};" ends a type; C# closes it with "}".
		if (line.Trim() == "};")
			line = Strings.GetIndent(line) + "}";
	}

	/// <summary>
	/// A function header whose body follows: "{" ends the line or starts the next code line.
	/// </summary>
	internal static bool IsMethodImplementation(string line, List<string> lines, int index)
	{
		string text = Analyzer.WithoutAccessLabel(Strings.CodeOnly(line)).Trim();
		if (!text.Contains("(") || Regex.IsMatch(text, @"^(if|else|while|for|foreach|switch|catch|do|return|using|typedef|namespace|class|struct|enum|union)\b") || text.EndsWith(";"))
			return false;
		if (!Regex.IsMatch(text, @"^[\w:<>,\*&\s~\[\]\^]*[\w~\]]+\s*\(.*\)[\w\s:,\(\)\.\-\>]*(\{.*)?$"))
			return false;
		if (text.EndsWith("{") || text.Contains("{"))
			return true;
		int next = StringServices.GetNextNonEmptyLineIndex(lines, index + 1, true);
		return next > -1 && lines[next].Trim().StartsWith("{");
	}

	internal static int GetEndOfBlockIndex(List<string> lines, int braceIndex)
	{
		return LineScanner.GetEndOfBlockIndex(lines, braceIndex);
	}

	internal static bool IsIfStatement(string line)
	{
		return Regex.IsMatch(line.Trim(), @"^if\s*\(");
	}

	internal static bool IsElseIfStatement(string line)
	{
		return Regex.IsMatch(line.Trim(), @"^else\s+if\s*\(");
	}

	internal static bool IsWhileStatement(string line)
	{
		return Regex.IsMatch(line.Trim(), @"^while\s*\(");
	}

	/// <summary>
	/// The block that starts at index (its header and braced body) becomes comments.
	/// </summary>
	internal static void CommentOutBlock(ref string line, List<string> lines, int index)
	{
		int end = GetEndOfBlockIndex(lines, index);
		line = StringServices.CommentOut(line);
		for (int i = index + 1; i <= end; i++)
			if (lines[i] != "ignore" && lines[i].Trim().Length > 0)
				lines[i] = StringServices.CommentOut(lines[i]);
	}

	/// <summary>
	/// An extern "C" block: its header and braces go, its contents stay.
	/// </summary>
	internal static void RemoveExternBlock(ref string line, List<string> lines, int index)
	{
		int open = line.Contains("{") ? index : StringServices.GetNextNonEmptyLineIndex(lines, index + 1, true);
		int end = open > -1 ? GetEndOfBlockIndex(lines, open) : -1;
		if (end > -1)
			lines[end] = "ignore";
		if (open > index)
			lines[open] = "ignore";
		line = "";
	}

	/// <summary>
	/// Takes the block that starts at startIndex out of lines (its slots become "ignore") into blockLines.
	/// </summary>
	internal static void ExtractBlock(ref string line, List<string> lines, int startIndex, List<string> blockLines)
	{
		int end = GetEndOfBlockIndex(lines, startIndex);
		blockLines.Add(line);
		for (int i = startIndex + 1; i <= end; i++) {
			if (lines[i] != "ignore")
				blockLines.Add(lines[i]);
			lines[i] = "ignore";
		}
		line = "";
	}

	/// <summary>
	/// Text after a statement's closing ";" on the same line goes on after the line; a line of
	/// comments only is left as it is.
	/// </summary>
	internal static void SplitTrailingText(ref string line, out string trailingText, out bool skipFormatting, out bool joinNextLine)
	{
		trailingText = "";
		joinNextLine = false;
		string text = line.TrimStart();
		skipFormatting = text.StartsWith("//") || text.StartsWith("/*") || text.StartsWith("*");
	}

	/// <summary>
	/// Spaces after keywords, around binary operators, after commas and 'for' semicolons and
	/// before call parentheses, as the spacing options ask.
	/// </summary>
	internal static void NormalizeSpacing(ref string line)
	{
		string indent = Strings.GetIndent(line);
		string text = line.Substring(indent.Length);
		if (text.StartsWith("//") || text.StartsWith("#") || Strings.CodeOnly(text).Length != text.Length)
			return;
		// String and character literals (and encoded keywords) stand aside as words while the code
		// around them is spaced.
		List<string> literals = new List<string>();
		text = Regex.Replace(text, @"""(?:\\.|[^""\\])*""|'(?:\\.|[^'\\])*'|(?<![\w+/])[A-Za-z0-9+/]{22,}={1,2}", literal => { literals.Add(literal.Value); return "DorbevoLiteral" + (literals.Count - 1) + "_"; });
		const string keywords = @"\b(?:if|while|for|foreach|switch|catch|using|lock|return|case|throw|else|in|is|as|new|await|yield|typeof|sizeof|default|fixed|when|int|void|char|bool|double|float|long|short|string|object)";
		bool on = ctlSpacingOptions.IsSet("Space Before Call Parentheses");
		text = Regex.Replace(text, @"(?<!\w)(?!" + keywords + @"\b)([A-Za-z_]\w*)" + (on ? @"\(" : @"\s+\("), on ? "$1 (" : "$1(");
		on = ctlSpacingOptions.IsSet("Space After Keywords");
		text = Regex.Replace(text, @"\b(if|while|for|foreach|switch|catch|using|lock)" + (on ? @"\(" : @"\s+\("), on ? "$1 (" : "$1(");
		// A binary operator between two operands (not in generic brackets, not a sign after a
		// keyword or in an exponent, not a pointer or reference mark as in "T* p").
		const string generic = @"[\w\s,.\[\]<>?]*";
		text = Regex.Replace(text, @"(?<=[\w\)\]])(?<!" + keywords + @"|\b\d[\d.]*[eE])\s*(<<=|>>=|==|!=|<=|>=|&&|\|\||[-+*/%&|^]=|<<|(?<!<" + generic + @")>>|<(?!" + generic + @">)|(?<!<" + generic + @")>|(?<![=!<>])=(?![=>])|(?<![-+])[-+](?![-+=])|[/%|^](?![=|])|(?<=\s)[*&](?=\s)|(?<![\s&])[*&](?![\s=&]))\s*(?=[\w\(])",
			ctlSpacingOptions.IsSet("Spaces Around Operators") ? " $1 " : "$1");
		text = ctlSpacingOptions.IsSet("Space After Commas") ? Regex.Replace(text, @",(?=[^\s,\]])", ", ") : Regex.Replace(text, @",\s+", ",");
		Match header = Regex.Match(text, @"^for\s*\(");
		int close = header.Success ? Strings.GetClosingIndex(text, header.Length - 1, ArgumentGrouping.Round) : -1;
		on = ctlSpacingOptions.IsSet("Space After Semicolons In For");
		if (close > 0)
			text = text.Substring(0, header.Length) + Regex.Replace(text.Substring(header.Length, close - header.Length), on ? @";(?=[^\s;])" : @";\s+", on ? "; " : ";") + text.Substring(close);
		line = indent + Regex.Replace(text, @"DorbevoLiteral(\d+)_", index => literals[int.Parse(index.Groups[1].Value)]);
	}

	/// <summary>
	/// Index of the first line from start on that contains one of the words (as whole words when
	/// wholeWord); stops at a closing brace when stopAtBlockEnd.
	/// </summary>
	internal static bool FindInFollowingLines(List<string> lines, string[] words, int start, bool wholeWord, bool stopAtBlockEnd, out int foundIndex)
	{
		for (int i = start; i < lines.Count; i++) {
			if (stopAtBlockEnd && lines[i].Trim().StartsWith("}"))
				break;
			foreach (string word in words)
				if (wholeWord ? Strings.IndexOfWord(lines[i], word, 0, false, true) > -1 : lines[i].Contains(word)) {
					foundIndex = i;
					return true;
				}
		}
		foundIndex = -1;
		return false;
	}
}
