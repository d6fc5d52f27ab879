using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

/// <summary>
/// Static helpers over a list of source lines. A block runs from a line that is exactly "{" to a
/// line IsBlockEnd accepts. Lines starting with Conversion.CurrentFile are passed over when braces are
/// counted, and "ignore" marks lines that MoveBlock has taken out.
/// </summary>
class CodeBlockHelper
{
    const string EmbeddedCommentMarker = "//";

    /// <summary>
    /// Passes line, and every line after index up to and including the closer of the first block,
    /// through TextHelper.ToComment, blank and Conversion.CurrentFile lines too. The first brace line after index
    /// is expected to be "{". If the block never closes, every remaining line is processed.
    /// </summary>
    internal static void CommentOutBlock(ref string line, List<string> lines, int index)
    {
        //Copy and replace lines until the end of the function block
        //Wrapped in try..catch in calling function
        int depth = 0;

        line = TextHelper.ToComment(line);

        for (int current = index + 1; current < lines.Count; current++)
        {
            string text = lines[current].Trim();

            if (!text.StartsWith(Conversion.CurrentFile))
            {
                if (text.Length > 0)
                {
                    string accelerator;
                    TextHelper.SplitOffComment(ref text, out accelerator);

                    // Only a line that is exactly "{" counts; a brace at the end of a statement
                    // line is not seen.
                    if (text == "{")
                    {
                        depth++;
                    }
                    else if (IsBlockEnd(text))
                    {
                        depth--;
                        if (depth == 0)
                        {
                            // The closer is processed here because the return skips the shared
                            // step at the end of the loop body.
                            lines[current] = TextHelper.ToComment(lines[current]);
                            return;
                        }
                    }
                }
            }
            lines[current] = TextHelper.ToComment(lines[current]);
        }
    }

    /// <summary>
    /// Precondition: line contains '['. Without it, open is -1, FindClosingSquareBracket returns -1
    /// and Substring(0, -1) throws ArgumentOutOfRangeException. Adjacent groups such as "[a][b]"
    /// are removed together with the spaces after them, and text before the first '[' stays.
    /// </summary>
    internal static void RemoveLeadingBracketPart(ref string line)
    {
        //Removes the beginning part of a line if it is VB6 style
        //Part must be encased in square brackets, i.e. [err.Raise], [True]

        int open = line.IndexOf("[");
        int close = FindClosingSquareBracket(line, open);
        line = line.Substring(0, open) + line.Substring(close + 1).TrimStart();
    }
    /// <summary>
    /// After the first group, follows each further group that begins right after its ']' ("[a][b]",
    /// not "[a] [b]"), up to maxNested of them. 0 stops after the first, and a negative value never
    /// equals nested, so it sets no limit. Returns -1 if start is -1 or if any followed group does
    /// not close.
    /// </summary>
    internal static int FindClosingSquareBracket(string line, int start, int maxNested)
    {
        if (start == -1)
        {
            return -1;
        }

        int close = strings_CS.parenthesisClosing(line, start, strings_CS.inputType.Square);
        int nested = 0;
        bool searching = true;
        while (searching)
        {
            if (close == -1)
            {
                return -1;
            }

            if (line.Length > close + 1)
            {
                if (line.Substring(close + 1, 1) == "[")
                {
                    if (maxNested == 0)
                    {
                        searching = false; //Don't look for nested
                    }
                    else
                    {
                        close = strings_CS.parenthesisClosing(line, close + 1, strings_CS.inputType.Square);
                        nested++;
                        if (nested == maxNested)
                        {
                            searching = false;
                        }
                    }
                }
                else
                {
                    searching = false;
                }
            }
            else
            {
                searching = false;
            }
        }
        return close;
    }
    /// <summary>
    /// Same as the three-argument form, with no limit on adjacent groups.
    /// </summary>
    internal static int FindClosingSquareBracket(string line, int start)
    {
        if (start == -1)
        {
            return -1;
        }

        int close = strings_CS.parenthesisClosing(line, start, strings_CS.inputType.Square);
        bool searching = true;
        while (searching)
        {
            if (close == -1)
            {
                return -1;
            }

            if (line.Length > close + 1)
            {
                if (line.Substring(close + 1, 1) == "[")
                {
                    close = strings_CS.parenthesisClosing(line, close + 1, strings_CS.inputType.Square);
                }
                else
                {
                    searching = false;
                }
            }
            else
            {
                searching = false;
            }
        }
        return close;
    }
    /// <summary>
    /// Mirror of the above: walks left across groups that end right before the '[' found, e.g.
    /// "[a][b]" from the last ']'. An open of 0 stops the walk, since nothing lies to its left.
    /// </summary>
    internal static int FindOpeningSquareBracket(string line, int end)
    {
        if (end == -1)
        {
            return -1;
        }

        int open = strings_CS.RevparenthesisClosing(line, end, strings_CS.inputType.Square);
        bool searching = true;
        while (searching)
        {
            if (open > 0)
            {
                if (line.Substring(open - 1, 1) == "]")
                {
                    open = strings_CS.RevparenthesisClosing(line, open - 1, strings_CS.inputType.Square);
                }
                else
                {
                    searching = false;
                }
            }
            else
            {
                searching = false;
            }
        }
        return open;
    }

    /// <summary>
    /// statement must already be trimmed: "x; " does not end with ";". blockStart is the index of
    /// the next statement line when it starts with "{", otherwise -1.
    /// </summary>
    internal static bool IsMultiLineStatement(string statement, List<string> lines, int index, out int blockStart)
    {
        //Given a statement, and the collection of lines and the index of that, 
        //will return if the following lines are required to form a complete statement
        //Returns new index in lines

        if (statement.EndsWith(";"))
        {
            blockStart = -1;
            return false;
        }

        //Remove blank lines and comment lines
        int next = GetNextStatementLine(lines, index + 1, true, false);

        // Skipping alternative directive branches keeps a "{" inside an "#else" part from being
        // taken as this statement's block.
        if (next > -1 && lines[next].Trim().StartsWith("{"))
        {
            blockStart = next;
            return true;
        }

        blockStart = -1;
        return false;
    }
    internal static bool IsMultiLineStatement(string statement, List<string> lines, int index)
    {
        //Given a statement, and the collection of lines and the index of that, 
        //will return if the following lines are required to form a complete statement

        if (statement.EndsWith(";"))
        {
            return false;
        }

        //Remove blank lines and comment lines
        int next = GetNextStatementLine(lines, index + 1, true, false);

        if (next > -1 && lines[next].TrimStart().StartsWith("{"))
        {
            return true;
        }

        return false;
    }
    /// <summary>
    /// Expects trimmed input. TrimEnd removes every trailing ';', so "}", "};" and "};;" all match,
    /// and the Replace lets "} while (x);" match as well as "}while (x);". " }" with a leading
    /// space, "}  while" with two spaces and "} else" do not match.
    /// </summary>
    internal static bool IsBlockEnd(string line)
    {
        //Check end of multi-line statement, i.e. end if or end function
        if (line.TrimEnd(';') == "}" || line.Replace("} w", "}w").StartsWith("}while"))
        {
            return true;
        }
        return false;
    }
    internal static void ConvertComments(ref string line, ref bool inCommentBlock, out bool isCommentLine)
    {
        //Replaces the C# comments in a line with VB comments

        isCommentLine = false;

        if (inCommentBlock)
        {
            //Processing comment block
            if (strings_CS.InStr(line, "*/", 0, false, true) > -1)
            {
                //End of a comment block
                inCommentBlock = false;

                int end = strings_CS.InStr(line, "*/", 0, false, true);
                if (line.Length > end + 2)
                {
                    if (line.Substring(end + 2).Trim().Length > 0)
                    {//Cannot maintain if there is stuff after the end comment mark

                        if (frmConversionWizard.t_bSuppressCommentsNotesAndWarnings == false)
                        {
                            comment_tag.AddErrorComment(comment_tag.Type.Note, "Beginning of line comments are not maintained by " + Application.ProductName);
                            comment_tag.AddFirstComment();
                        }

                        line = strings_CS.LeadingWhitespace(line) + line.Substring(end + 2).Trim();
                        return;
                    }
                }
                // Remove the comment ending */
                strings_CS.InsertCS(ref line, end, 2, "");
                line = "'" + line;
                isCommentLine = true;
            }
            else
            {
                //Still in comments
                line = "'" + line;
                isCommentLine = true;
            }
        }
        else
        {
            //Process comment if there is one:
            if (strings_CS.InStr(line, "/*", 0, false, true) > -1)
            {
                int start = -1;
                while ((start = strings_CS.InStr(line, "/*", 0, false, true)) > -1)
                {
                    //Handle multiple comment blocks in the same line
                    bool atLineStart = false;
                    if (line.Trim().StartsWith("/*"))
                    {
                        atLineStart = true;
                    }
                    else
                    {
                        //Check to see if this comment is commented
                        if (line[start - 1] == '/')
                        {
                            return;
                        }
                    }

                    // Searching from start + 1 skips the '/' of the opener.
                    int end = strings_CS.InStr(line, "*/", start + 1, false, true);
                    if (end == -1)
                    {
                        //Staring an embedded or beginning of line comment
                        inCommentBlock = true;

                        if (atLineStart)
                        {
                            //Beginning of line comment
                            line = "'" + line.Remove(start, 2);
                            isCommentLine = true;
                        }
                        else
                        {
                            //Embedded comment
                            strings_CS.InsertCS(ref line, start, 2, EmbeddedCommentMarker);
                        }
                    }
                    else
                    {
                        //Entire comment contained on one line
                        if (line.Length > end + 2)
                        {
                            if (line.Substring(end + 2).Trim().Length > 0)
                            {
                                if (atLineStart)
                                {
                                    //Only the beginning can be maintained
                                    line = strings_CS.LeadingWhitespace(line) + line.Substring(end + 2).Trim();

                                    comment_tag.AddErrorComment(comment_tag.Type.Note, "Beginning of line comments are not maintained by " + Application.ProductName);
                                }
                                else
                                {
                                    //Remove comment
                                    line = line.Substring(0, start) + line.Substring(end + 2);
                                    //Check for white space definition
                                    strings_CS.CondenseSpace(ref line);

                                    comment_tag.AddErrorComment(comment_tag.Type.Note, "Embedded comments are not maintained by " + Application.ProductName);
                                }

                                if (frmConversionWizard.t_bSuppressCommentsNotesAndWarnings == false)
                                {
                                    comment_tag.AddFirstComment();
                                }
                            }
                            else
                            {
                                strings_CS.InsertCS(ref line, end, 2, "");
                                if (atLineStart)
                                {
                                    strings_CS.InsertCS(ref line, start, 2, "'");
                                    isCommentLine = true; // We have only part of the original where the code was on this line only
                                }
                                else
                                {
                                    strings_CS.InsertCS(ref line, start, 2, EmbeddedCommentMarker);
                                }
                            }
                        }
                        else
                        {
                            strings_CS.InsertCS(ref line, end, 2, "");
                            if (atLineStart)
                            {
                                strings_CS.InsertCS(ref line, start, 2, "'");
                                isCommentLine = true;
                            }
                            else
                            {
                                strings_CS.InsertCS(ref line, start, 2, EmbeddedCommentMarker);
                            }
                        }

                    }
                }
            }
        }
    }
    /// <summary>
    /// Returns the index of the line closing the first "{" at or after start (start itself
    /// included), or -1 if there is none. Only a line that is exactly "{" after trimming and the
    /// TextHelper.SplitOffComment step opens a block; "if (x) {" does not.
    /// </summary>
    internal static int FindBlockEnd(List<string> lines, int start)
    {
//Finds the closing bracket of the first code block from the given index
//Does not detect trailing ; or #region

        int depth = 0;

        for (int index = start; index < lines.Count; index++)
        {
            string text = lines[index].Trim();

            if (text.Length > 0)
            {
                if (!text.StartsWith(Conversion.CurrentFile))
                {
                    //Strip any leading [] accelerators
                    string accelerator;
                    TextHelper.SplitOffComment(ref text, out accelerator);

                    if (text == "{")
                    {
                        depth++;
                    }
                    else if (IsBlockEnd(text))
                    {
                        // Testing depth == 1 before decrementing returns the matching closer while
                        // depth is still 1.
                        if (depth == 1)
                        {
                            //exit
                            return index;
                        }
                        else
                        {
                            depth--;
                        }
                    }
                }
            }
        }

        return -1;
    }
    /// <summary>
    /// Adds the original untrimmed line to found, not the stripped text. Matching starts at start
    /// itself, includes "{" lines and inner closers, and stops without testing the closer of the
    /// outermost block. matchStart takes precedence over matchWord; with neither set, any
    /// occurrence counts.
    /// </summary>
    internal static void FindLinesInBlock(List<string> lines, string term, int start, bool matchStart, bool matchWord, List<string> found)
    {
        //Copy the statement block starting at the index start

        int depth = 0;

        for (int index = start; index < lines.Count; index++)
        {
            string text = lines[index].Trim();
            if (text.Length > 0)
            {
                if (!text.StartsWith(Conversion.CurrentFile))
                {
                    string accelerator;
                    TextHelper.SplitOffComment(ref text, out accelerator);

                    if (matchStart || matchWord)
                    {
                        // == binds tighter than &, so this reads "line starts with '[' and term
                        // does not". A term starting with "[" keeps the bracketed prefix, so it
                        // can still match it.
                        if (text.StartsWith("[") & term.StartsWith("[") == false)
                        {
                            RemoveLeadingBracketPart(ref text); //Trim the start of the line away which is in []
                        }
                    }

                    if (text == "{")
                    {
                        depth++;
                    }
                    else if (IsBlockEnd(text))
                    {
                        if (depth == 1)
                        {
                            //exit
                            return;
                        }
                        else
                        {
                            depth--;
                        }
                    }

                    //Used for searches
                    if (matchStart)
                    {
                        //Test for beginning
                        if (strings_CS.StartsWithIgnoreCase(text, term))
                        {
                            found.Add(lines[index]);
                        }
                    }
                    else if (matchWord)
                    {
                        //Test for whole word
                        if (strings_CS.StartsWith(text, term))
                        {
                            found.Add(lines[index]);
                        }
                    }
                    else
                    {
                        //Test for string contains
                        if (strings_CS.InStr(text, term, 0) >= 0)
                        {
                            found.Add(lines[index]);
                        }
                    }
                }
            }

        }
    }
    /// <summary>
    /// Looks at no more than count lines from start, and blank and skipped lines count toward that
    /// number; a count of 0 finds nothing. Braces are not tracked, so the range may cross block
    /// ends. The bracket part is stripped before TextHelper.SplitOffComment, and z_a169 runs only in matchStart
    /// mode.
    /// </summary>
    internal static bool FindInRange(List<string> lines, string term, int start, int count, bool matchStart, bool matchWord, out int foundIndex)
    {
//Search with a start and a number of lines

        for (int index = start; index < lines.Count; index++)
        {
            if (index - start >= count)
            {
                foundIndex = -1;
                return false;
            }

            string text = lines[index].Trim();
            if (text.Length > 0)
            {
                if (!text.StartsWith(Conversion.CurrentFile))
                {
                    if (matchStart || matchWord)
                    {
                        if (text.StartsWith("[") & term.StartsWith("[") == false)
                        {
                            RemoveLeadingBracketPart(ref text); //Trim the start of the line away which is in []
                        }
                    }

                    //Used for searches
                    if (matchStart)
                    {
                        //Test for beginning
                        string accelerator;
                        TextHelper.SplitOffComment(ref text, out accelerator);

                        if (strings_CS.StartsWithIgnoreCase(text, term))
                        {
                            foundIndex = index;
                            return true;
                        }
                    }
                    else if (matchWord)
                    {
                        //Test for whole word
                        if (strings_CS.StartsWith(text, term))
                        {
                            foundIndex = index;
                            return true;
                        }
                    }
                    else
                    {
                        //Test for string contains
                        if (strings_CS.InStr(text, term, 0) >= 0)
                        {
                            foundIndex = index;
                            return true;
                        }
                    }
                }
            }
        }

        foundIndex = -1;
        return false;
    }
    /// <summary>
    /// The search stops at the closer of the first block unless searchAll is true, in which case it
    /// runs to the end of the list. Each line is tested before its brace is counted, so the closing
    /// line itself can still match.
    /// </summary>
    internal static bool FindInBlock(List<string> lines, string term, int start, bool matchStart, bool matchWord, out int foundIndex, string exclude, bool searchAll)
    {
//Search with a term to exclude added
//Hence we need to step through each line as we do not know where the line begins

        int depth = 0;

        for (int index = start; index < lines.Count; index++)
        {
            string text = lines[index].Trim();
            if (text.Length > 0)
            {
                if (!text.StartsWith(Conversion.CurrentFile))
                {
                    string accelerator;
                    TextHelper.SplitOffComment(ref text, out accelerator);

                    if (matchStart || matchWord)
                    {
                        if (text.StartsWith("[") & term.StartsWith("[") == false)
                        {
                            RemoveLeadingBracketPart(ref text); //Trim the start of the line away which is in []
                        }
                    }

                    //Used for searches
                    if (matchStart)
                    {
                        //Test for beginning
                        if (strings_CS.StartsWithIgnoreCase(text, term))
                        {
                            foundIndex = index;
                            return true;
                        }
                    }
                    else if (matchWord)
                    {
                        //Test for whole word
                        if (strings_CS.StartsWith(text, term))
                        {
                            // exclude applies in matchWord mode only. "" means no exclusion, and
                            // null throws on Length.
                            if (exclude.Length > 0)
                            {
                                if (strings_CS.StartsWith(text, exclude) == false)
                                {
                                    foundIndex = index;
                                    return true;
                                }
                            }
                            else
                            {
                                foundIndex = index;
                                return true;
                            }
                        }
                    }
                    else
                    {
                        //Test for string contains
                        if (strings_CS.InStr(text, term, 0) >= 0)
                        {
                            foundIndex = index;
                            return true;
                        }
                    }

                    if (searchAll == false)
                    {
                        //Keep the index within the current function
                        if (text == "{")
                        {
                            depth++;
                        }
                        else if (IsBlockEnd(text))
                        {
                            if (depth == 1)
                            {
                                //exit
                                foundIndex = -1;
                                return false;
                            }
                            else
                            {
                                depth--;
                            }
                        }
                    }
                }
            }
        }

        foundIndex = -1;
        return false;
    }
    /// <summary>
    /// Within one line the terms are tried in array order, but an earlier line always wins over a
    /// later one.
    /// </summary>
    internal static bool FindInBlock(List<string> lines, string[] terms, int start, bool matchStart, bool matchWord, out int foundIndex)
    {
//Different version of the above that takes an array
        int depth = 0;

        for (int index = start; index < lines.Count; index++)
        {
            string text = lines[index].Trim();
            if (text.Length > 0)
            {
                if (!text.StartsWith(Conversion.CurrentFile))
                {
                    string accelerator;
                    TextHelper.SplitOffComment(ref text, out accelerator);

                    if (matchStart || matchWord)
                    {
                        // Here the bracket part is removed whatever the terms start with.
                        if (text.StartsWith("["))
                        {
                            RemoveLeadingBracketPart(ref text); //Remove leading square brackets for accelerators
                        }
                    }

                    //Used for searches
                    if (matchStart)
                    {
                        for (int term = 0; term < terms.Length; term++)
                        {
                            //Test for beginning
                            if (strings_CS.StartsWithIgnoreCase(text, terms[term]))
                            {
                                foundIndex = index;
                                return true;
                            }
                        }
                    }
                    else if (matchWord)
                    {
                        for (int term = 0; term < terms.Length; term++)
                        {
                            //Test for whole word
                            if (strings_CS.StartsWith(text, terms[term]))
                            {
                                foundIndex = index;
                                return true;
                            }
                        }
                    }
                    else
                    {
                        for (int term = 0; term < terms.Length; term++)
                        {
                            //Test for string contains
                            if (strings_CS.InStr(text, terms[term], 0) >= 0)
                            {
                                foundIndex = index;
                                return true;
                            }
                        }
                    }

                    //Keep the index within the current function
                    if (text == "{")
                    {
                        depth++;
                    }
                    else if (IsBlockEnd(text))
                    {
                        if (depth == 1)
                        {
                            //exit
                            foundIndex = -1;
                            return false;
                        }
                        else
                        {
                            depth--;
                        }
                    }
                }
            }
        }

        foundIndex = -1;
        return false;
    }
    /// <summary>
    /// Spaces, not tabs, are removed from the line before comparing, so terms must be given without
    /// spaces. In matchStart mode this is full equality, not a prefix test: "a = b" matches the
    /// term "a=b" only.
    /// </summary>
    internal static bool FindWithoutSpaces(List<string> lines, string term, int start, bool matchStart, bool matchWord, out int foundIndex, string exclude)
    {
//Find a complete word - copy of above
        int depth = 0;

        for (int index = start; index < lines.Count; index++)
        {
            string text = lines[index].Trim();
            if (text.Length > 0)
            {
                if (!text.StartsWith(Conversion.CurrentFile))
                {
                    string accelerator;
                    TextHelper.SplitOffComment(ref text, out accelerator);

                    if (matchStart || matchWord)
                    {
                        if (text.StartsWith("[") & term.StartsWith("[") == false)
                        {
                            RemoveLeadingBracketPart(ref text); //Trim the start of the line away which is in []
                        }
                    }

                    //Used for searches
                    if (matchStart)
                    {
                        //Test for beginning
                        if (text.Replace(" ", "") == term)
                        {
                            foundIndex = index;
                            return true;
                        }
                    }
                    else if (matchWord)
                    {
                        //Test for whole word
                        if (strings_CS.StartsWith(text.Replace(" ", ""), term, false, true))
                        {
                            // exclude is only checked in matchWord mode. An empty exclude means
                            // none, and a null one throws on Length.
                            if (exclude.Length > 0)
                            {
                                if (strings_CS.StartsWith(text.Replace(" ", ""), exclude, false, true) == false)
                                {
                                    foundIndex = index;
                                    return true;
                                }
                            }
                            else
                            {
                                foundIndex = index;
                                return true;
                            }
                        }
                    }
                    else
                    {
                        //Test for string contains
                        if (strings_CS.InStr(text.Replace(" ", ""), term, 0, false, true) > -1)
                        {
                            foundIndex = index;
                            return true;
                        }
                    }

                    //Keep the index within the current function
                    if (text == "{")
                    {
                        depth++;
                    }
                    else if (IsBlockEnd(text))
                    {
                        // depth <= 1 also ends the search on a closer met before any "{".
                        // FindInBlock would instead drop depth to -1 there and read on.
                        if (depth <= 1)
                        {
                            //exit
                            foundIndex = -1;
                            return false;
                        }
                        else
                        {
                            depth--;
                        }
                    }
                }
            }
        }

        foundIndex = -1;
        return false;
    }
    /// <summary>
    /// Array form of the above, with no exclude term. A leading bracket part is always removed in
    /// the two match modes.
    /// </summary>
    internal static bool FindWithoutSpaces(List<string> lines, string[] terms, int start, bool matchStart, bool matchWord, out int foundIndex)
    {
//Find a complete word - copy of above
        int depth = 0;

        for (int index = start; index < lines.Count; index++)
        {
            string text = lines[index].Trim();
            if (text.Length > 0)
            {
                if (!text.StartsWith(Conversion.CurrentFile))
                {
                    string accelerator;
                    TextHelper.SplitOffComment(ref text, out accelerator);

                    if (matchStart || matchWord)
                    {
                        if (text.StartsWith("["))
                        {
                            RemoveLeadingBracketPart(ref text); //Trim the start of the line away which is in []
                        }
                    }

                    //Used for searches
                    if (matchStart)
                    {
                        //Test for beginning
                        for (int term = 0; term < terms.Length; term++)
                        {
                            if (text.Replace(" ", "") == terms[term])
                            {
                                foundIndex = index;
                                return true;
                            }
                        }
                    }
                    else if (matchWord)
                    {
                        for (int term = 0; term < terms.Length; term++)
                        {
                            //Test for whole word
                            if (strings_CS.StartsWith(text.Replace(" ", ""), terms[term], false, true))
                            {
                                foundIndex = index;
                                return true;
                            }
                        }
                    }
                    else
                    {
                        for (int term = 0; term < terms.Length; term++)
                        {
                            //Test for string contains
                            if (strings_CS.InStr(text.Replace(" ", ""), terms[term], 0, false, true) > -1)
                            {
                                foundIndex = index;
                                return true;
                            }
                        }
                    }

                    //Keep the index within the current function
                    if (text == "{")
                    {
                        depth++;
                    }
                    else if (IsBlockEnd(text))
                    {
                        if (depth <= 1)
                        {
                            //exit
                            foundIndex = -1;
                            return false;
                        }
                        else
                        {
                            depth--;
                        }
                    }
                }
            }
        }

        foundIndex = -1;
        return false;
    }
    /// <summary>
    /// Scans backwards from index itself, so index must be below lines.Count. Only blank,
    /// Conversion.CurrentFile and "ignore" lines are passed over; block comments are not recognised.
    /// </summary>
    internal static int GetPreviousLine(List<string> lines, int index)
    {
        int current = index;
        bool found = false;

        for (; current > -1; current--)
        {
            if (lines[current].Trim().Length > 0)
            {
                if (!lines[current].TrimStart().StartsWith(Conversion.CurrentFile) & lines[current] != "ignore")
                {
                    found = true;
                    break;
                }
            }
        }

        if (found == true)
        {
            return current;
        }

        return -1;
    }
    /// <summary>
    /// Same walk as CommentOutBlock, but each line is appended to moved in order and replaced by
    /// "ignore", which GetPreviousLine and the GetNext methods skip. The caller's line becomes
    /// "ignore"; lines[index] is not changed here.
    /// </summary>
    internal static void MoveBlock(ref string line, List<string> lines, int index, List<string> moved)
    {
        //Copy and replace lines until the end of the function block
        //Wrapped in try..catch in calling function
        int depth = 0;

        moved.Add(line);
        line = "ignore";

        for (int current = index + 1; current < lines.Count; current++)
        {
            string text = lines[current].Trim();

            if (!text.StartsWith(Conversion.CurrentFile))
            {
                if (text.Length > 0)
                {
                    string accelerator;
                    TextHelper.SplitOffComment(ref text, out accelerator);

                    if (text == "{")
                    {
                        depth++;
                    }
                    else if (IsBlockEnd(text))
                    {
                        depth--;
                        if (depth == 0)
                        {
                            // The closer is added and marked here because the return skips the
                            // step at the end of the loop.
                            moved.Add(lines[current]);
                            lines[current] = "ignore";
                            return;
                        }
                    }
                }
            }
            moved.Add(lines[current]);
            lines[current] = "ignore";

        }
    }
    /// <summary>
    /// Walks up from index - 1 and returns the first "{" line not matched by a "}" line in between,
    /// or -1. StartsWith is used, so "};" and "} while" count as closers and "{ x" counts as an
    /// opener; comment lines are not skipped. For lines "{", "{", "}", "x" and index 3: "}" makes
    /// depth 2, then the two "{" bring it to 0 at index 0.
    /// </summary>
    internal static int FindBlockStart(List<string> lines, int index)
    {
        //Find the opening bracket of the enclosing block
        int current = index - 1;
        bool found = false;

        int depth = 1; //To handle nested Do loops
        for (; current > -1; current--)
        {
            if (lines[current].Trim().StartsWith("{"))
            {
                depth--;
            }
            else if (lines[current].Trim().StartsWith("}"))
            {
                depth++;
            }
            if (depth == 0)
            {
                found = true;
                break;
            }
        }

        if (found == true)
        {
            return current;
        }
        return -1;
    }
    internal static int GetNextLine(List<string> lines, int start, bool inCommentBlock)
    {
        int index = start;
        bool found = false;
        bool inComment = inCommentBlock;

        while (index <= lines.Count - 1)
        {
            if (lines[index].Trim().Length > 0)
            {
                // "ignore" is compared against the untrimmed line, since it is the exact marker
                // MoveBlock writes. A line with spaces around the word is not skipped.
                if (!lines[index].TrimStart().StartsWith(Conversion.CurrentFile) & lines[index] != "ignore")
                {
                    //See if in block comment, or the beginning of one only
                    if (inComment || lines[index].TrimStart().StartsWith("/*"))
                    {
                        //Test for end on same line
                        if (lines[index].TrimEnd().EndsWith("*/"))
                        {
                            index++;
                            inComment = false;
                            continue;
                        }
                        else
                        {
                            //Test for comment in middle of line - i.e. end on this line
                            if (lines[index].Contains("*/"))
                            {
                                inComment = false;
                            }
                            else
                            {
                                //Still in a comment block
                                index++;
                                // The comment state reached here only carries to the following
                                // lines; it is not returned to the caller.
                                inComment = true;
                                continue;
                            }
                        }
                    }
                    found = true;
                    break;
                }
            }
            index++;
        }

        if (found == true)
        {
            return index;
        }
        return -1;
    }
    /// <summary>
    /// As GetNextLine, but lines starting with '#' are also passed over.
    /// </summary>
    internal static int GetNextCodeLine(List<string> lines, int start, bool inCommentBlock)
    {

        int index = start;
        bool found = false;
        bool inComment = inCommentBlock;

        while (index <= lines.Count - 1)
        {
            if (lines[index].Trim().Length > 0)
            {
                if (!lines[index].TrimStart().StartsWith(Conversion.CurrentFile) & lines[index] != "ignore")
                {
                    //See if in block comment, or the beginning of one only
                    if (inComment || lines[index].TrimStart().StartsWith("/*"))
                    {
                        //Test for end on same line
                        if (lines[index].TrimEnd().EndsWith("*/"))
                        {
                            index++;
                            inComment = false;
                            continue;
                        }
                        else
                        {
                            //Test for comment in middle of line - i.e. end on this line
                            if (lines[index].Contains("*/"))
                            {
                                inComment = false;
                            }
                            else
                            {
                                //Still in a comment block
                                index++;
                                inComment = true;
                                continue;
                            }
                        }
                    }
                    // This check comes after the comment test, so a '#' line inside a block
                    // comment is already skipped by the comment rule.
                    if (!lines[index].TrimStart().StartsWith("#"))
                    {
                        found = true;
                        break;
                    }
                }
            }
            index++;
        }

        if (found == true)
        {
            return index;
        }
        return -1;
    }
    /// <summary>
    /// As GetNextCodeLine. With skipElseBranches, the alternative branches of a conditional
    /// directive are skipped as well.
    /// </summary>
    internal static int GetNextStatementLine(List<string> lines, int start, bool skipElseBranches, bool inCommentBlock)
    {
        int index = start;
        bool found = false;
        bool inComment = inCommentBlock;

        while (index <= lines.Count - 1)
        {
            if (lines[index].Trim().Length > 0)
            {
                if (!lines[index].TrimStart().StartsWith(Conversion.CurrentFile) & lines[index] != "ignore")
                {
                    //See if in block comment, or the beginning of one only
                    if (inComment || lines[index].TrimStart().StartsWith("/*"))
                    {
                        //Test for end on same line
                        if (lines[index].TrimEnd().EndsWith("*/"))
                        {
                            index++;
                            inComment = false;
                            continue;
                        }
                        else
                        {
                            //Test for comment in middle of line - i.e. end on this line
                            if (lines[index].Contains("*/"))
                            {
                                inComment = false;
                            }
                            else
                            {
                                //Still in a comment block
                                index++;
                                inComment = true;
                                continue;
                            }
                        }
                    }
                    // Directive lines are never returned. "#if" lines are stepped over, and so are
                    // all other directives when skipElseBranches is false.
                    if (!lines[index].Trim().StartsWith("#"))
                    {
                        found = true;
                        break;
                    }
                    else
                    {
                        //If searching for a valid row for #else or #endif
                        //then need to move index to next enclosing #end if
                        if (skipElseBranches)
                        {
                            // The (int) cast compares the underlying value of Conversion.Target; 0
                            // selects the capitalised "#If"/"#Else"/"#End If" spelling.
                            if ((int)Conversion.Target == 0)
                            {
                                // On "#Else" the index moves to the matching "#End If", counting
                                // nested "#If" lines, and the index++ below resumes after it. So
                                // only the first branch of a conditional is scanned. If no match
                                // exists, the index stops on the last line and the method returns
                                // -1.
                                if (lines[index].Trim().StartsWith("#Else"))
                                {
                                    int nested = 0;

                                    while (index + 1 <= lines.Count - 1)
                                    {
                                        index++;
                                        if (lines[index].Trim().StartsWith("#If"))
                                        {
                                            nested++;
                                        }
                                        if (lines[index].Trim().StartsWith("#End If"))
                                        {
                                            if (nested == 0)
                                            {
                                                break;
                                            }
                                            else
                                            {
                                                nested--;
                                            }
                                        }
                                    }
                                }
                            }
                            else
                            {
                                // The same skip applies to the lowercase spelling. "#elif" starts
                                // a skip too, so only the "#if" branch is scanned.
                                if (lines[index].Trim().StartsWith("#else") | lines[index].Trim().StartsWith("#elif"))
                                {
                                    int nested = 0;

                                    while (index + 1 <= lines.Count - 1)
                                    {
                                        index++;
                                        if (lines[index].Trim().StartsWith("#if"))
                                        {
                                            nested++;
                                        }
                                        else if (lines[index].Trim().StartsWith("#endif"))
                                        {
                                            if (nested == 0)
                                            {
                                                break;
                                            }
                                            else
                                            {
                                                nested--;
                                            }
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }
            index++;
        }

        if (found == true)
        {
            return index;
        }
        return -1;
    }
    /// <summary>
    /// Scans left from position for the nearest delimiter outside brackets and sets start to the
    /// first character of the expression ending at position. found is always true on return.
    /// </summary>
    internal static void FindExpressionStart(string line, int position, out bool found, out int start)
    {
        found = false;
        start = -1;

        int index = position;
        char[] delimiters = { ']', ')', '[', '(', ',', '?', ':', '{', '}', '=' };

        int searchFrom = index;//The indexOf Start value for stepping after '(' or '['
        while (searchFrom > 0)
        {
            if ((index = line.LastIndexOfAny(delimiters, searchFrom - 1)) > -1)
            {
                if (index >= searchFrom)
                {
                    break;
                }
                //Strip Function Call Values

                char delimiter = line[index];

                if (delimiter == '=')
                {
                    if (index > 0)
                    {
                        // "!=", "==", "<=" and ">=" are comparisons, not assignments. Moving index
                        // back and searchFrom with it makes the next search start before the
                        // operator's first character. So "a == b" finds no delimiter, and the
                        // expression starts at the first non-blank character, 0.
                        if (line[index - 1] == '!' || line[index - 1] == '=' || line[index - 1] == '<' || line[index - 1] == '>')
                        {
                            //This is a comparison operator and not an assignment
                            index--;
                            searchFrom = index;
                        }
                        else
                        {
                            found = true;
                            // Only one space after the assignment sign is skipped. "x = a + b"
                            // from position 8 finds '=' at 2 and gives start 4; "x=a" gives start
                            // 2.
                            if (line[index + 1] == ' ')
                            {
                                start = (index + 2);
                                return;
                            }
                            else
                            {
                                start = (index + 1);
                                return;
                            }
                        }
                    }
                    else
                    {
                        found = true;
                        if (line[index + 1] == ' ')
                        {
                            start = (index + 2);
                            return;
                        }
                        else
                        {
                            start = (index + 1);
                            return;
                        }
                    }
                }
                else if (delimiter == ')' | delimiter == ']')
                {
                    //Skip back to beginning
                    if (delimiter == ')')
                    {
                        //Functions
                        int open = strings_CS.RevparenthesisClosing(line, index, strings_CS.inputType.Round);
                        // The expression starts right after the ')' only when Conversion.Target is 0
                        // and strings_CS.LastWordOf of the text before the '(' equals "Function".
                        // Otherwise the whole bracket group is stepped over, and a ')' that opens
                        // nowhere on the line ends the scan.
                        if ((int)Conversion.Target == 0 && open > -1)
                        {
                            if (strings_CS.LastWordOf(line.Substring(0, open)) == "Function")
                            {
                                found = true;
                                start = index + 1;
                                return;
                            }
                        }
                        // Jumping to the opening bracket keeps a ',' or '=' inside an argument
                        // list or index from being read as the start of the expression.
                        index = open;
                    }
                    else if (delimiter == ']')
                    {
                        index = strings_CS.RevparenthesisClosing(line, index, strings_CS.inputType.Square);
                    }
                    // A bracket group that opens at index 0 leaves nothing to its left, so the
                    // scan falls through to the whole-line result below.
                    if (index == 0)
                    {
                        break;//Off end
                    }
                    else
                    {
                        searchFrom = index;
                    }
                }
                else
                {
                    // For the remaining delimiters no space is skipped. In "f(a, b)" from position
                    // 6, the ',' at 3 gives start 4, which is the space.
                    found = true;
                    start = index + 1;
                    return;
                }
            }
            else
            {
                break;
            }
        }

        // Nothing delimits the expression on the left, so it starts at the first non-blank
        // character. When the trimmed line matches z_a555.z_a687 as a whole word, that word and
        // one more character are skipped too. With 4 spaces of indentation and a 6-character word,
        // start is 4 + 6 + 1 = 11.
        found = true;
        if (strings_CS.StartsWith(line.Trim(), z_a555.z_a687))
        {
            start = line.Length - line.TrimStart().Length + z_a555.z_a687.Length + 1;
        }
        else
        {
            start = line.Length - line.TrimStart().Length;
        }
    }
    internal static void FindExpressionEnd(string line, int position, out bool found, out int end)
    {
        found = false;
        end = -1;

        int index = position;
        // Unlike the backward search, '"' is a delimiter here, so a string literal is stepped over
        // whole. '=' is not one, so the expression may run past an assignment sign.
        char[] delimiters = { '[', '(', ']', ')', ',', '"', '{', '}' };
        int searchFrom = index;
        // The search begins at position + 1, so the character at position itself is never taken as
        // the terminator.
        while (line.Length > (searchFrom + 1))
        {
            //Strip Function Call Values

            if ((index = line.IndexOfAny(delimiters, searchFrom + 1)) > searchFrom)
            {
                char delimiter = line[index];

                if (delimiter == '(' |
                    delimiter == '[' |
                    delimiter == '"')
                {
                    //Skip forward to the end
                    switch (delimiter)
                    {
                        case '(':
                            int close = strings_CS.parenthesisClosing(line, index, strings_CS.inputType.Round);
                            index = close;
                            break;
                        case '[':
                            index = strings_CS.parenthesisClosing(line, index, strings_CS.inputType.Square);
                            break;
                        case '"':
                            index += strings_CS.LeadingStringLiteral(line.Substring(index)).Length - 1;
                            break;
                    }

                    if (index < 0 || index >= line.Length)
                    {
                        break; //Off end
                    }
                    else
                    {
                        searchFrom = index;
                    }
                }
                else
                {
                    found = true;
                    // end is the character just before the first closing bracket, ',', '{' or '}'
                    // at this level, and that character may be a space. "a + b, c" from position 0
                    // gives end 4.
                    end = index - 1;
                    return;
                }
            }
            else
            {
                break;
            }
        }
        // With no terminator the expression runs to the last character. An empty line gives found
        // true with end -1.
        found = true;
        end = line.Length - 1;
    }
}
