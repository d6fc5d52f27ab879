using System;
using System.Collections.Generic;
using System.Text;

/// <summary>
/// The conversion's notes, warnings and tasks. Each is held until the line it belongs to is
/// written, then goes into the output as a comment line "//NOTE: ...", "//WARNING: ..." or
/// "//TODO: ...", optionally followed by the original line as a comment. The same log is
/// called _g823 by the obfuscated passes, ErrorLog by FunctionTranslator and ConversionNotes by
/// Statements.
/// </summary>
internal static class Messages
{
	private static readonly List<string> pending = new List<string>();
	private static bool includeOriginal;
	private static string originalHeader = "";
	// The original text of the line being converted.
	internal static string CurrentLine = "";

	internal static string Comment(MessageTypes type, string text)
	{
		string tag = type == MessageTypes.Note ? "NOTE" : type == MessageTypes.Warning ? "WARNING" : "TODO";
		return "//" + tag + ": " + text;
	}

	internal static void Clear()
	{
		pending.Clear();
		includeOriginal = false;
		originalHeader = "";
	}

	internal static void AddWarning(MessageTypes type, string text)
	{
		if (GeneralOptionsSuppress() && type != MessageTypes.ToDo)
			return;
		string comment = Comment(type, text);
		if (!pending.Contains(comment))
			pending.Add(comment);
	}

	/// <summary>
	/// Writes a message straight into output.
	/// </summary>
	internal static void AddWarning(StringBuilder output, MessageTypes type, string text)
	{
		if (GeneralOptionsSuppress() && type != MessageTypes.ToDo)
			return;
		output.Append(Strings.NewLine + Strings.CurrentIndent + Comment(type, text));
	}

	private static bool GeneralOptionsSuppress()
	{
		return UserSettings.SuppressNotesAndWarnings;
	}

	// The original line goes under the messages as a comment.
	internal static void IncludeOriginalLine()
	{
		includeOriginal = true;
	}

	internal static void IncludeOriginalLine(StringBuilder header)
	{
		includeOriginal = true;
		originalHeader = header.ToString();
	}

	/// <summary>
	/// Appends the pending messages (and the original line when asked) and clears them.
	/// </summary>
	internal static void WriteMessages(StringBuilder output)
	{
		if (pending.Count == 0) {
			Clear();
			return;
		}
		string indent = Strings.GetIndent(CurrentLine);
		foreach (string comment in pending)
			output.Append(Strings.NewLine + indent + comment);
		if (includeOriginal)
			foreach (string line in Strings.SplitLines(originalHeader.Length > 0 ? originalHeader : CurrentLine))
				if (line.Trim().Length > 0)
					output.Append(Strings.NewLine + indent + "//" + line.Trim());
		Clear();
	}

	/// <summary>
	/// The pending messages as lines of their own, added to lines.
	/// </summary>
	internal static void WriteMessages(List<string> lines)
	{
		StringBuilder text = new StringBuilder();
		WriteMessages(text);
		foreach (string line in Strings.SplitLines(text.ToString()))
			if (line.Length > 0)
				lines.Add(line);
	}

	internal static void WriteException(StringBuilder output, bool convertingMethodBody, Exception exception)
	{
		AddWarning(MessageTypes.ToDo, "This line could not be converted (" + exception.GetType().Name + "):");
		IncludeOriginalLine();
		WriteMessages(output);
	}

	internal static void WriteFinalPassError(StringBuilder output)
	{
		output.Append(Strings.NewLine + Comment(MessageTypes.ToDo, "The following line could not be converted in the final pass:"));
	}

	internal static void WriteFormattingPassError(StringBuilder output)
	{
		output.Append(Strings.NewLine + Comment(MessageTypes.ToDo, "The following line could not be formatted:"));
	}
}

/// <summary>
/// Messages as the obfuscated passes call them.
/// </summary>
internal static class _g823
{
	// Prefix of a task comment.
	internal static readonly string _g826 = "TODO: ";
	internal static bool _g830;
	// The latest text of the line being converted.
	internal static string _g843 { get { return Messages.CurrentLine; } set { Messages.CurrentLine = value; } }
	internal static readonly string _g853 = "Conversions that depend on it are left out";
	internal static readonly string _g854 = "The demo edition's line limit has been altered, so nothing is converted";
	internal static readonly string _g855 = "The converter's keyword table does not match this edition";
	// The last notice or refusal given.
	internal static string Notice = "";

	internal static void _g832()
	{
		Messages.Clear();
	}

	internal static void _g833(StringBuilder output)
	{
		Messages.WriteMessages(output);
	}

	internal static void _g838(MessageTypes type, string text)
	{
		Messages.AddWarning(type, text);
	}

	internal static void _g839(StringBuilder output, MessageTypes type, string text)
	{
		output.Append(Strings.NewLine + Messages.Comment(type, text));
	}

	// Inserts the message as a comment line before lines[index].
	internal static void _g840(List<string> lines, int index, MessageTypes type, string text)
	{
		lines.Insert(index, Strings.GetIndent(lines[Math.Min(index, lines.Count - 1)]) + Messages.Comment(type, text));
	}

	internal static void _g844()
	{
		Messages.IncludeOriginalLine();
	}

	/// <summary>
	/// A notice or refusal: kept for the caller to show, and written into the converted text.
	/// </summary>
	internal static void _g856(string text)
	{
		Notice = text;
		Messages.AddWarning(MessageTypes.Warning, text);
	}
}

internal static class ErrorLog
{
	internal static void Add(MessageTypes type, string text)
	{
		Messages.AddWarning(type, text);
	}

	internal static void PrintLine()
	{
		Messages.IncludeOriginalLine();
	}

	internal static void ClearPending(StringBuilder output)
	{
		Messages.WriteMessages(output);
	}
}

internal static class ConversionNotes
{
	internal static void AddNote(MessageTypes type, string text)
	{
		Messages.AddWarning(type, text);
	}

	internal static void RecordNoteLine()
	{
		Messages.IncludeOriginalLine();
	}
}
