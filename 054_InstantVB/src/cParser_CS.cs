using System;

/// <summary>
/// C# words and generic argument lists for the expression walks of strings_CS.
/// </summary>
internal class cParser_CS
{
	private static readonly string[] queryMethods = { "Where", "Select", "SelectMany", "OrderBy", "OrderByDescending", "ThenBy", "ThenByDescending", "GroupBy", "Join", "GroupJoin", "Take", "Skip", "Distinct" };

	/// <summary>
	/// The '&lt;' that opens the generic argument list closed by the '&gt;' at position, or -1.
	/// </summary>
	internal static int genericsStart(string expr, int position)
	{
		int depth = 0;
		for (int i = position; i >= 0; i--)
		{
			char c = expr[i];
			if (c == '>') depth++;
			else if (c == '<')
			{
				depth--;
				if (depth == 0)
					return i > 0 && (char.IsLetterOrDigit(expr[i - 1]) || expr[i - 1] == '_') ? i : -1;
			}
			else if (!(char.IsLetterOrDigit(c) || c == '_' || c == '.' || c == ',' || c == ' ' || c == '[' || c == ']' || c == '?'))
				return -1;
		}
		return -1;
	}

	/// <summary>
	/// The '&gt;' that closes the generic argument list opened by the '&lt;' at position, or -1.
	/// </summary>
	internal static int genericsClosing(string expr, int position)
	{
		int depth = 0;
		for (int i = position; i < expr.Length; i++)
		{
			char c = expr[i];
			if (c == '<') depth++;
			else if (c == '>')
			{
				depth--;
				if (depth == 0)
					return i;
			}
			else if (!(char.IsLetterOrDigit(c) || c == '_' || c == '.' || c == ',' || c == ' ' || c == '[' || c == ']' || c == '?'))
				return -1;
		}
		return -1;
	}

	/// <summary>
	/// A C# keyword.
	/// </summary>
	internal static bool IsKeyWord(string word)
	{
		return SourceCleanup.Keywords.ContainsKey(word);
	}

	/// <summary>
	/// A query method (Where, Select, OrderBy ...).
	/// </summary>
	internal static bool IsKeyMethod(string word)
	{
		return Array.IndexOf(queryMethods, word) > -1;
	}
}
