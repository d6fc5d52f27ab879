/*
 * Tells whether a word is a keyword by looking it up in CSharpKeywords' table and then in a fixed
 * list of common keywords.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class Keyword
{
	internal static bool IsLanguageKeyword(string word)
	{
		// Both checks match exactly and case-sensitively, with no trimming of the word.
		return CSharpKeywords.Keywords.ContainsKey(word) || System.Array.IndexOf(CommonKeywords, word) > -1;
	}

	private static readonly string[] CommonKeywords = "abstract bool break byte case catch char class const continue default delegate do double else enum explicit extern false float for goto if int interface long namespace new null operator private protected public return short sizeof static struct switch this throw true try typeof unsafe using virtual void volatile while".Split(' ');
}
