/*
 * Gathers per-line annotation comments produced during conversion in static state, along with
 * counts of notes, warnings and to-do items. AddErrorComment adds a marker prefix, bumps the
 * matching counter and appends the text unless the same text is already stored. AddFirstComment
 * adds the original-line entry once per comment set, and ResetComments starts a new set.
 * GetAllCommentsSoFar writes each stored entry as a VB comment line. IgnoreErrors turns off both
 * recording and counting. The counters and the comment list are reset independently.
 */
using System;
using System.Text;
using System.Collections.Generic;
using InstantVB.Properties;

class comment_tag
{
    // INSTANT VB WARNING, NOTE and TODO comment formats:
    internal const string INSTANT_VBWARNING = "INSTANT VB WARNING: ";
	internal const string INSTANT_VBNOTE = "INSTANT VB NOTE: ";
	internal const string INSTANT_VBTODOTASK = "TODO: INSTANT VB TODO TASK: ";

	/// <summary>
	/// Prefix for the entry built from OriginalLine in AddFirstComment.
	/// </summary>
	private const string COMMENTTAG_LINE = "ORIGINAL LINE: ";
	
    // Private variables:
    static int m_NoteCount;
    static int m_WarningCount;
    static int m_ToDoCount;
    static string m_OriginalLine;

    private comment_tag()
    {
    }

	/// <summary>
	/// Selects the prefix and the counter that AddErrorComment and IncrementCommentCount use.
	/// </summary>
	internal enum Type { Note, Warning, ToDo };

    internal static int WarningCount
    {
        get { return m_NoteCount; }
    }
    internal static int ErrorCount
    {
        get { return m_WarningCount; }
    }
    internal static int ToDoCount
    {
        get { return m_ToDoCount; }
    }

    /// <summary>
    /// Write-only switch that IncrementCommentCount, AddErrorComment and AddFirstComment check
    /// before doing anything.
    /// </summary>
    internal static bool IgnoreErrors
    {
        set { m_IgnoreErrors = value; }
    }

	/// <summary>
	/// Counts a comment of the given type without storing any text.
	/// </summary>
	internal static void IncrementCommentCount(Type iType)
	{
		if (m_IgnoreErrors)
			return;

		switch (iType)
		{
            case Type.Note:
                m_NoteCount++;
				break;
			case Type.Warning:
                m_WarningCount++;
				break;
			case Type.ToDo:
                m_ToDoCount++;
				break;
		}
	}

	internal static void ResetErrorCounters()
	{
        m_NoteCount = m_WarningCount = m_ToDoCount = 0;
	}

    internal static void ResetComments()
    {
        // Clearing the flag lets AddFirstComment add the original-line entry again for the next
        // set.
        m_CompleteCommentSet = false;
        m_Comments.Clear();
    }

    internal static void GetAllCommentsSoFar(StringBuilder iCommentString)
    {
        // Each entry goes on a new line preceded by an apostrophe, the VB comment marker. The
        // builder is appended to, never cleared.
        for (int j = 0; j < m_Comments.Count; j++)
            iCommentString.Append(strings_CS.NewLine + "'" + m_Comments[j]);
    }
	
	internal static void AddErrorComment(Type iType, string iErrorStr)
	{
		if (m_IgnoreErrors)
			return;

        // KEEP NOTE OUT OF THE NAG VERSION:
        if (Conversion.Mode == Conversion.eMode.Demo)
        {
            // In Demo mode, notes and warnings are dropped before they are counted, so only to-do
            // items are recorded.
            if (iType == Type.Note || iType == Type.Warning)
                return;
        }

        switch (iType)
        {
            case Type.Note:
                iErrorStr = INSTANT_VBNOTE + iErrorStr;
                m_NoteCount++;
                break;
            case Type.Warning:
                iErrorStr = INSTANT_VBWARNING + iErrorStr;
                m_WarningCount++;
                break;
            case Type.ToDo:
                iErrorStr = INSTANT_VBTODOTASK + iErrorStr;
                m_ToDoCount++;
                break;
        }
        // A repeated message is stored once but counted every time. Adding the same warning twice
        // gives m_WarningCount 2 and one stored entry.
        if (!m_Comments.Contains(iErrorStr))
        	m_Comments.Add(iErrorStr);
	}

    internal static string OriginalLine
    {
        get { return m_OriginalLine; }
        set { m_OriginalLine = value; }
    }

    internal static void AddFirstComment()
    {
        if (m_IgnoreErrors)
            return;

        if (!m_CompleteCommentSet)
        {
        	// OriginalLine must be set before this call. Its surrounding whitespace is trimmed.
        	m_Comments.Add(COMMENTTAG_LINE + m_OriginalLine.Trim());
            m_CompleteCommentSet = true;
        }
    }
	
	static List<string> m_Comments = new List<string>();
    static bool m_CompleteCommentSet = false;
    static bool m_IgnoreErrors = false;
}
