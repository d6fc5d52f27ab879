/*
 * Tests whether a line, leading blanks aside, begins with an access word.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class CommentTag
{
	// Whether a line starts with an access modifier.
	internal static bool GetCommentTagName(string line)
	{
		string text = line.TrimStart();
		// The space or colon after the word stops names like publicKey from matching.
		foreach (string modifier in new string[] { "public", "private", "protected", "internal" })
			if (text.StartsWith(modifier + " ") || text.StartsWith(modifier + ":"))
				return true;
		return false;
	}
}
