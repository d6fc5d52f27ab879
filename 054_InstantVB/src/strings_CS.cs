/*
 * Text helpers for converting source code. They search, match, split and replace inside lines of
 * code, and they treat double-quoted literals and bracket groups as single units. Most searches
 * follow one pattern: find a candidate with the shared ignore-case CompareInfo, or with
 * case-sensitive String.IndexOf when a flag asks for it. The candidate is accepted only if
 * isIsolationCharCS sees token boundaries on both sides and, where required, inQuotation puts it
 * outside a literal. Bracket matching is built on these searches, and split, isInput, RevPathTest
 * and MonPathTest are built on bracket matching. The closing block maps alternative names onto the
 * same routines.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Resources;

/// <summary>
/// String helpers used while parsing source code.
/// </summary>
internal class strings_CS
{
    internal const char LineFeed = '\n';
    internal const char CarriageReturn = '\r';
    internal const string Tab = "\t";
    internal const string Quote = "\"";
    /// <summary>
    /// Characters that count as token boundaries for isIsolationCharCS: white space, brackets,
    /// operators, punctuation and both quote kinds. A match touching a character outside this set
    /// on one side is rejected on that side, unless the search text itself begins or ends with a
    /// boundary character there.
    /// </summary>
    const string m_cIsolationKeys = "\n\r\t {}[]().=,/<>+*-;:\"!~^&|%?'";

    /// <summary>
    /// Captured once, from the culture that is current when the type is first used, so later
    /// changes to CurrentCulture do not reach it. Every case-insensitive search in the class goes
    /// through it together with compareOptions.
    /// </summary>
    static CompareInfo compareInfo = CultureInfo.CurrentCulture.CompareInfo;
    static CompareOptions compareOptions = CompareOptions.IgnoreCase;

    /// <summary>
    /// A carriage return followed by a line feed, built from the two char constants; NEW_LINE below
    /// holds the same value.
    /// </summary>
    internal static readonly string NewLine = CarriageReturn.ToString() + LineFeed.ToString();

    /// <summary>
    /// Kinds of bracket pairs.
    /// </summary>
    internal enum inputType
    {
        /// <summary>
        /// Bracket kinds for the matching routines. None, and any kind a switch does not list,
        /// leaves those routines with no candidates, so parenthesisClosing returns -1, isInput
        /// returns false and RevOpeningPosition returns -1.
        /// </summary>
        Round = 0,
        Square = 1,
        Curly = 2,
        Angle = 3,
        None = 4
    }

    /// <summary>
    /// Splits the given text into lines on line feeds, or on carriage returns if there are no line feeds.
    /// </summary>
    internal static string[] Split(string source)
    {
        // Line feed takes priority. In text with CRLF endings the split happens on '\n', so every
        // piece except the last keeps its trailing '\r'. Only text without any line feed is split
        // on carriage returns, and text with neither comes back as a one-element array holding the
        // whole source.
        if (source.IndexOf('\n') > -1)
        {
            return source.Split('\n');
        }
        else
        {
            return source.Split('\r');
        }
    }

    /// <summary>
    /// With Int32.TryParse
    /// </summary>
    [DebuggerHidden]
    internal static int val(object Input)
    {
        try
        {
            // Null and DBNull give 0. Otherwise the trimmed ToString text is parsed with
            // NumberStyles.Any in the current culture, so group separators, currency symbols,
            // signs and parentheses are accepted. A failed TryParse leaves v at 0, so unparsable
            // or out-of-range text also yields 0 instead of an exception.
            int v = 0;
            if (Input == null || Convert.IsDBNull(Input))
                return v;

            if(Int32.TryParse(Input.ToString().Trim(), NumberStyles.Any, CultureInfo.CurrentCulture, out v))
                return v;

            return v;
        }
        catch
        {
            return 0;
        }
    }

    /// <summary>
    /// With Int64.TryParse
    /// </summary>
    [DebuggerHidden]
    internal static long valLng(object Input)
    {
        try
        {
            // Same rules as val for a 64-bit result: null, DBNull, unparsable or out-of-range text
            // all give 0.
            long v = 0;
            if (Input == null || Convert.IsDBNull(Input))
                return v;

            if(Int64.TryParse(Input.ToString().Trim(), NumberStyles.Any, CultureInfo.CurrentCulture, out v))
                return v;

            return v;
        }
        catch
        {
            return 0;
        }
    }

    /// <summary>
    /// With Double.TryParse, retrying with a comma as decimal separator
    /// </summary>
    [DebuggerHidden]
    internal static double GetDbl(object Input)
    {
        try
        {
            double v = 0;
            if (Input == null || Convert.IsDBNull(Input))
                return v;

            // The second TryParse runs only when the first has failed and the text contains a dot.
            // It retries with every '.' turned into ',', which suits a culture whose decimal
            // separator is a comma. If both attempts fail, v is 0.
            string z = Input.ToString().Trim();
            if (Double.TryParse(z, NumberStyles.Any, CultureInfo.CurrentCulture, out v))
                return v;
            else if (z.Contains(".") && Double.TryParse(z.Replace(".", ","), NumberStyles.Any, CultureInfo.CurrentCulture, out v))
                return v;

            return v;
        }
        catch
        {
            return 0;
        }
    }

    /// <summary>
    /// Removes the last character if the value ends with the separator.
    /// </summary>
    internal static void TrimCS(ref string sOutput, char separator)
    {
        // Only one trailing separator is removed: with separator ',' the text "a,b,," becomes
        // "a,b,". An empty string does not end with the separator and is left as it is.
        if (sOutput.EndsWith(separator.ToString()))
            sOutput = sOutput.Substring(0, sOutput.Length - 1);
    }

    /// <summary>
    /// Returns true if the two values are the same regardless of case
    /// </summary>
    internal static bool InStr(string sFind, string value)
    {
        // This overload tests equality, not containment. Both strings must compare equal under the
        // shared culture with case ignored, so ("END", "end") is true and ("End", "End If") is
        // false.
        return compareInfo.Compare(sFind, value, compareOptions) == 0;
    }

    /// <summary>
    /// Returns true if the value starts with sFind as a separate token, regardless of case
    /// </summary>
    internal static bool StartsWith(string value, string sFind)
    {
        // The first case-insensitive occurrence must be at index 0 and must be followed by a
        // boundary character or by the end of the value. "Dim x" starts with "dim", but
        // "Dimension" does not start with "Dim", because 'e' follows the match and 'm' is not a
        // boundary.
        int index = compareInfo.IndexOf(value, sFind, 0, compareOptions);
        if(index != 0)
            return false;
        if(isIsolationCharCS(value, sFind, index))
            return true;

        return false;
    }
    /// <summary>
    /// Returns true if the value starts with sFind, either as a plain prefix (match) or as a separate token.
    /// bContainsCS makes the comparison case-sensitive.
    /// </summary>
    internal static bool StartsWith(string value, string sFind, bool match, bool bContainsCS)
    {
        int nIndex;
        // bContainsCS selects the case-sensitive String methods; otherwise the shared ignore-case
        // CompareInfo is used. match accepts any plain prefix. Without match, the first occurrence
        // must be at index 0 and must end on a token boundary, as in the two-argument overload.
        if (bContainsCS)
        {
            if (match)
                return value.StartsWith(sFind);
            else
            {
                nIndex = value.IndexOf(sFind, 0);
                if (nIndex != 0)
                    return false;

                if (isIsolationCharCS(value, sFind, nIndex))
                    return true;
            }
        }
        else
        {
            if(match)
                return compareInfo.IsPrefix(value, sFind, compareOptions);
            else
            {
                int index = compareInfo.IndexOf(value, sFind, 0, compareOptions);
                if (index != 0)
                    return false;

                if (isIsolationCharCS(value, sFind, index))
                    return true;
            }
        }

        return false;
    }

    /// <summary>
    /// Returns true if the value ends with sFind as a separate token, regardless of case
    /// </summary>
    internal static bool EndsWith(string sValue, string sFind)
    {
        // The backward search starts at the final character. The match must end exactly at the end
        // of the value (index Length - sFind.Length) and must start after a boundary character.
        // "End If" ends with "if"; "Endif" does not, because 'd' precedes the match.
        int nIndex = compareInfo.LastIndexOf(sValue, sFind, sValue.Length - 1, compareOptions);
        if (nIndex == -1 || nIndex != sValue.Length - sFind.Length)
            return false;

        if (isIsolationCharCS(sValue, sFind, nIndex))
            return true;

        return false;
    }
    /// <summary>
    /// Returns true if the value ends with sFind, either as a plain suffix (match) or as a separate token.
    /// bContainsCS makes the comparison case-sensitive.
    /// </summary>
    internal static bool EndsWith(string sValue, string sFind, bool match, bool bContainsCS)
    {
        // Mirror of the four-argument StartsWith, with the flags tested in the other order;
        // bContainsCS false means case is ignored. match accepts any suffix. Otherwise the last
        // occurrence must end the value and begin after a boundary character.
        if (!bContainsCS)
        {
            if (match)
                return compareInfo.IsSuffix(sValue, sFind, compareOptions);
            else
            {
                int nIndex = compareInfo.LastIndexOf(sValue, sFind, sValue.Length - 1, compareOptions);
                if (nIndex == -1 || nIndex != sValue.Length - sFind.Length)
                    return false;

                if (isIsolationCharCS(sValue, sFind, nIndex))
                    return true;
            }
        }
        else
        {
            if (match)
                return sValue.EndsWith(sFind);
            else
            {
                int nIndex = sValue.LastIndexOf(sFind, sValue.Length - 1);
                if (nIndex == -1 || nIndex != sValue.Length - sFind.Length)
                    return false;

                if (isIsolationCharCS(sValue, sFind, nIndex))
                    return true;
            }
        }
        return false;
    }

    /// <summary>
    /// Returns the position of sFind as a separate token, regardless of case, or -1.
    /// </summary>
    internal static int InStr(string sValue, string sFind, int nStart)
    {
        // The guards return -1 for a start at or past the end, a search text longer than the
        // value, or an empty search text. The loop then walks case-insensitive occurrences and
        // returns the first isolated one. Each retry begins one past the previous hit. Example:
        // searching "int" in "MyInt Int" finds index 2, which is rejected because 'y' precedes it.
        // It then finds index 6, which has a space before it and the end after it, so 6 is
        // returned.
        if (sValue.Length <= nStart)
            return -1;

        if (sValue.Length < sFind.Length)
            return -1;

        if (sFind.Length == 0)
            return -1;

        int nIndex = compareInfo.IndexOf(sValue, sFind, nStart, compareOptions);
        while (true)
        {
            if (nIndex == -1)
                return -1;

            if (isIsolationCharCS(sValue, sFind, nIndex))
                return nIndex;

            nIndex = compareInfo.IndexOf(sValue, sFind, nIndex + 1, compareOptions);
        }
    }

    /// <summary>
    /// Returns the position of sFind, or -1. exact skips the token check, instrRev makes the search case-sensitive.
    /// </summary>
    internal static int InStr(string sValue, string sFind, int nStart, bool exact, bool instrRev)
    {
        // exact skips the boundary test and returns the first raw occurrence. instrRev true
        // switches to case-sensitive String.IndexOf; false uses the shared ignore-case comparison.
        // Both flags keep their effect through the retry loop, and occurrences inside string
        // literals are not excluded here.
        if (sValue.Length <= nStart)
            return -1;

        if (sValue.Length < sFind.Length)
            return -1;

        if (sFind.Length == 0)
            return -1;

        int nIndex;
        if (instrRev)
            nIndex = sValue.IndexOf(sFind, nStart);
        else
            nIndex = compareInfo.IndexOf(sValue, sFind, nStart, compareOptions);

        while (true)
        {
            if (nIndex == -1)
                return -1;

            if (exact || isIsolationCharCS(sValue, sFind, nIndex))
                return nIndex;

            if (instrRev)
                nIndex = sValue.IndexOf(sFind, nIndex + 1);
            else
                nIndex = compareInfo.IndexOf(sValue, sFind, nIndex + 1, compareOptions);
        }
    }

    /// <summary>
    /// Returns true if the quote at pos is preceded by an odd number of backslashes.
    /// </summary>
    internal static bool isDoubledQuote(string expr, int pos)
    {
        // Counts the run of backslashes directly before pos and flips the flag once per backslash.
        // One or three backslashes give true; none or two give false. The scan stops at the first
        // other character or after index 0.
        bool prevQuote = false;
        for (int i = pos - 1; i > -1; i--)
        {
            if (expr[i] != '\\')
                break;

            prevQuote = !prevQuote;
        }
        return prevQuote;
    }

    /// <summary>
    /// Replaces a value with another using String.Remove and String.Insert
    /// </summary>
    internal static void InsertCS(ref string sFrom, string sFind, string sReplace, bool bReplaceAll)
    {
        // Matches must be isolated tokens, found case-insensitively. With bReplaceAll, the next
        // search resumes just after the inserted text, so a replacement that contains sFind is not
        // replaced again. Example: replacing "a" with "a.b" in "a + a" gives "a.b + a", then the
        // search resumes at 3, finds the second "a" at 6 and gives "a.b + a.b".
        int nStart = InStr(sFrom, sFind, 0);
        if (nStart > -1)
        {
            if (bReplaceAll)
            {
                do
                {
                    sFrom = sFrom.Remove(nStart, sFind.Length).Insert(nStart, sReplace);
                    nStart = InStr(sFrom, sFind, nStart + sReplace.Length);
                } while (nStart > -1);
            }
            else
            {
                sFrom = sFrom.Remove(nStart, sFind.Length).Insert(nStart, sReplace);
            }
        }
    }

    /// <summary>
    /// Replaces a value with another using String.Remove and String.Insert
    /// </summary>
    internal static void InsertCS(ref string sFrom, string sFind, string sReplace, bool bReplaceAll, bool bIgnoreXML, bool bIgnoreQuot)
    {
        // Same loop as the four-argument overload. bIgnoreXML and bIgnoreQuot are passed to InStr
        // as its exact and instrRev flags: the first skips the token-boundary test, and the second
        // makes the search case-sensitive.
        int nStart = InStr(sFrom, sFind, 0, bIgnoreXML, bIgnoreQuot);
        if (nStart > -1)
        {
            if (bReplaceAll)
            {
                do
                {
                    sFrom = sFrom.Remove(nStart, sFind.Length).Insert(nStart, sReplace);
                    nStart = InStr(sFrom, sFind, nStart + sReplace.Length, bIgnoreXML, bIgnoreQuot);
                } while (nStart > -1);
            }
            else
            {
                sFrom = sFrom.Remove(nStart, sFind.Length).Insert(nStart, sReplace);
            }
        }
    }

    /// <summary>
    /// Returns the leading spaces of a string.
    /// </summary>
    internal static string LTrimCS(string sString)
    {
        // Only the space character counts. The result is a run of spaces as long as the leading
        // spaces of sString, so three leading spaces give three spaces, and a leading tab gives an
        // empty string.
        string ReturnValue = "";
        int pos = sString.Length;
        return ReturnValue.PadLeft(pos - sString.TrimStart(' ').Length);
    }

    /// <summary>
    /// Returns true if the argument is a one-character string literal, optionally followed by C.
    /// </summary>
    internal static bool isDecCS(string sArg)
    {
        // A trimmed length of 4 accepts a three-character quoted string followed by C. EndsWith is
        // called with match true and case ignored, so the C may be upper or lower case. A trimmed
        // length of 3 accepts the quoted character alone. So "a"C and "a" pass, while "ab" does
        // not.
        if (sArg.Trim().Length == 4 && EndsWith(sArg.Trim(), "C", true, false) && isQuotedCS(sArg.Trim().Substring(0, 3)))
            return true;
        else if (sArg.Trim().Length == 3 && isQuotedCS(sArg.Trim().Substring(0, 3)))
            return true;

        return false;
    }

    /// <summary>
    /// Returns true if the argument is the true or false literal.
    /// </summary>
    internal static bool isTrueOrFalse(string sArg)
    {
        // Each check is the two-argument InStr, which is a case-insensitive equality with the
        // whole argument, so surrounding spaces or extra text make the result false.
        if (InStr(sArg, LiteralValid.strTrue))
            return true;
        if (InStr(sArg, LiteralValid.strFalse))
            return true;

        return false;
    }

    /// <summary>
    /// Returns true if the value is a single quoted string.
    /// </summary>
    internal static bool isQuotedCS(string lStr)
    {
        // The text must start and end with a double quote and contain no quote in between, so a
        // literal with a doubled quote inside is rejected. A length of one or two (a lone quote,
        // or the empty literal) counts as quoted.
        if (lStr.StartsWith("\"") && lStr.EndsWith("\""))
        {
            if (lStr.Length > 2)
            {
                if (lStr.Substring(1, lStr.Length - 2).IndexOf("\"") == -1)
                    return true;
            }
            else
                return true;
        }

        return false;
    }

    /// <summary>
    /// Returns true if the whole string is enclosed in one pair of parentheses.
    /// </summary>
    internal static bool isFunctionDefinedVariant(string sInput)
    {
        // parenthesisClosing finds the partner of the first bracket. The text counts as one
        // enclosed group only if that partner is its last character. "(a + b)" is true; "(a)(b)"
        // is false, because the first group closes at index 2, not at 5.
        if (sInput.Trim().StartsWith("(") && parenthesisClosing(sInput.Trim(), 0, inputType.Round) == sInput.Trim().Length - 1)
            return true;
        
        return false;
    }

    /// <summary>
    /// Returns the differing parts of two paths.
    /// </summary>
    internal static void RelativePathCS(string sFrom, string sTo, out string sOut1, out string sOut2)
    {
        // Both outputs start empty. They stay empty when the paths are equal ignoring case, or
        // when sFrom has neither a backslash nor a slash. The separator is chosen from sFrom alone
        // and is applied to both paths.
        sOut1 = "";
        sOut2 = "";

        if (sFrom.ToUpper() == sTo.ToUpper())
            return;

        char c = '\0';
        if (sFrom.IndexOf("\\") > -1)
            c = '\\';
        else if (sFrom.IndexOf("/") > -1)
            c = '/';

        if (c != 0)
        {
            // The parts come from the quote- and bracket-aware split and are compared
            // case-sensitively. From the first difference onward, each output collects its
            // remaining parts, each preceded by a backslash, plus a final backslash, whatever
            // separator the input used. Example: "C:\a\b\c" against "C:\a\x" differ at part 2,
            // giving "\b\c\" and "\x\".
            string[] sFromParts = split(sFrom, c);
            string[] sToParts = split(sTo, c);
            sOut1 = "\\";
            sOut2 = "\\";
            for (int i = 0; i < sFromParts.Length; i++)
            {
                // sTo ran out first: the rest of sFrom goes to sOut1, and sOut2 stays a single
                // backslash.
                if (i == sToParts.Length)
                {
                    for (int j = i; j < sFromParts.Length; j++)
                    {
                        sOut1 = sOut1 + sFromParts[j] + "\\";
                    }
                    break;
                }
                else if (sFromParts[i] != sToParts[i])
                {
                    for (int j = i; j < sFromParts.Length; j++)
                    {
                        sOut1 = sOut1 + sFromParts[j] + "\\";
                    }
                    for (int j = i; j < sToParts.Length; j++)
                    {
                        sOut2 = sOut2 + sToParts[j] + "\\";
                    }
                    break;
                }
                else if (i == sFromParts.Length -1 && i < sToParts.Length - 1)
                {
                    for (int j = i + 1; j < sToParts.Length; j++)
                    {
                        sOut2 = sOut2 + sToParts[j] + "\\";
                    }
                    break;
                }
            }
        }
    }

    /// <summary>
    /// Resolves leading ".." parts of a relative path against the given path.
    /// </summary>
    internal static string RePath(string sPath, string sString)
    {
        // Each pass strips one leading "..\" (three characters) or a lone "..", then climbs one
        // directory, starting from sPath. Example: sPath "C:\a\b\c" with "..\..\d.txt" climbs to
        // C:\a\b and then to C:\a, and returns "C:\a\d.txt".
        string sTmpPath = "";
        while (sString.IndexOf("..", 0) > -1)
        {
            if (sString == "..")
                sString = "";
            else
                sString = sString.Substring(3);

            DirectoryInfo paths = null;
            if (sTmpPath.Length == 0)
                paths = Directory.GetParent(sPath);
            else
                paths = Directory.GetParent(sTmpPath);

            sTmpPath = paths.FullName;
        }
        if (sString.Length == 0)
            return sTmpPath;

        return sTmpPath + @"\" + sString;
    }
    internal static bool isNumberPrefix(string sValue, int nStart)
    {
        // True when the character just before nStart is a dot; nStart 0 is always false.
        return nStart > 0 && sValue[nStart - 1] == '.';
    }
    internal static bool NonZero(string value)
    {
        // True for the exact texts "0" and "0.0", and for any text that GetDbl reads as a non-zero
        // number. Text that GetDbl cannot parse gives 0, so the result for it is false.
        return value == "0" || value == "0.0" || GetDbl(value) != 0;
    }

    /// <summary>
    /// Returns the leading number of a string value
    /// </summary>
    internal static string numberMin(string value)
    {
        // isNeg lets a '-' at index 0 pass, and also a space at index 1 after it, so "- 5" is read
        // whole.
        bool isNeg;
        if (value.Length > 0 && value[0] == '-')
            isNeg = true;
        else
            isNeg = false;
        for (int i = 0; i < value.Length; i++)
        {
            // The scan stops at the first character that is not a digit, a dot or one of those
            // allowed sign positions. If that happens at index 0, nothing numeric was read and the
            // result is empty. An E or e followed by a digit or sign is an exponent, and both
            // characters are stepped over. Any other letter is kept as a type suffix and ends the
            // number. Examples: "12.5+x" gives "12.5", "10L)" gives "10L", "1e+5)" gives "1e+5",
            // "x1" gives "".
            if (!char.IsDigit(value[i]) && value[i] != '.' && !(i == 0 && isNeg) && !(i == 1 && isNeg && value[1] == ' '))
            {
                if (i == 0)
                    return "";
                else if (char.IsLetter(value[i]))
                {
                    if (i + 1 < value.Length && (char.IsDigit(value[i + 1]) || value[i + 1] == '+' || value[i + 1] == '-') && (value[i] == 'E' || value[i] == 'e'))
                    {
                        i++;
                        continue;
                    }
                    else
                        return value.Substring(0, i + 1);
                }
                else
                    return value.Substring(0, i);
            }
        }
        return value;
    }

    /// <summary>
    /// Returns the length of a leading hexadecimal literal (&amp;H...), or 0
    /// </summary>
    internal static int numArg(string value)
    {
        // Requires a case-insensitive "&H" prefix, then counts decimal digits and a to f in either
        // case. A terminating '&' is included in the length. Examples: "&HFF)" gives 4, "&h1F&x"
        // gives 5, "&H" alone gives 2, and text without the prefix gives 0.
        if (!StartsWith(value, "&H", true, false))
            return 0;

        for (int i = 2; i < value.Length; i++)
        {
            if (!char.IsDigit(value[i]) && "abcdefABCDEF".IndexOf(value[i]) == -1)
            {
                if (value[i] == '&')
                    return i + 1;
                else
                    return i;
            }
        }
        return value.Length;
    }

    /// <summary>
    /// Returns the trailing number of a string value
    /// </summary>
    internal static string numberPre(string value)
    {
        // Scans from the end. A digit, '+' or '-' right after an E or e is taken as an exponent,
        // and the pair is skipped. Digits, dots, '-' and a space that follows a '-' belong to the
        // number; the first other character ends it. Examples: "x+12.5" gives "12.5", "a*1e5"
        // gives "1e5", "abc" gives "".
        for (int i = value.Length - 1; i > -1; i--)
        {
            if (i > 0 && (value[i - 1] == 'E' || value[i - 1] == 'e') && (char.IsDigit(value[i]) || value[i] == '+' || value[i] == '-'))
            {
                i--;
                continue;
            }
            if (!char.IsDigit(value[i]) && value[i] != '.' && value[i] != '-' && !(i != 0 && value.Substring(i - 1, 2) == "- "))
            {
                if (i == value.Length - 1)
                    return "";
                else
                    return value.Substring(i + 1);
            }
        }
        return value;
    }

    /// <summary>
    /// Returns the position in a string value of the matching closing quotation mark
    /// </summary>
    internal static int QuotedStringEndCS(string value, int start)
    {
        // A doubled quote inside the literal is an escaped quote and is stepped over. start should
        // be the opening quote, and -1 means the literal never closes. Example: in "a""b", at
        // positions 0 to 5, the pair at 2 and 3 is skipped and 5 is returned.
        for (int i = start + 1; i < value.Length; i++)
        {
            if (value[i] == '"')
            {
                if (i < value.Length - 1 && value[i + 1] == '"')
                    i++;
                else
                    return i;
            }
        }
        return -1;
    }

    /// <summary>
    /// Returns the leading string literal of a value, or its first character
    /// </summary>
    internal static string literalStringPre(string value)
    {
        // Text that does not start with a quote yields only its first character. Otherwise the
        // literal is returned up to its closing quote, with doubled quotes skipped. An unclosed
        // literal returns the whole text.
        if (value[0] != '"')
            return value[0].ToString();

        int i;
        for (i = 1; i < value.Length; i++)
        {
            if (value[i] == '"')
            {
                if (i < value.Length - 1 && value[i + 1] == '"')
                    i++;
                else
                    return value.Substring(0, i + 1);
            }
        }
        return value;
    }

    /// <summary>
    /// Returns the trailing string literal of a value
    /// </summary>
    internal static string literalStringPost(string value)
    {
        // Mirror of literalStringPre, working from the end. The text must end with a quote, a
        // doubled quote is skipped, and the result runs from the opening quote to the end. For x &
        // "a""b" the result is "a""b". A text not ending in a quote gives "", and an unclosed
        // literal returns the whole text.
        if (value[value.Length - 1] != '"')
            return "";

        for (int i = value.Length - 2; i > -1; i--)
        {
            if (value[i] == '"')
            {
                if (i > 0 && value[i - 1] == '"')
                    i--;
                else
                    return value.Substring(i);
            }
        }
        return value;
    }

    /// <summary>
    /// Capitalizes the first letter of each word.
    /// </summary>
    internal static string CapitalizedID(string value)
    {
        // Uppercases index 0 and every character that follows a space; all other characters keep
        // their case. "get value" becomes "Get Value". A letter after a tab is not capitalized,
        // because only the space character sets the flag.
        bool bCapitalize = false;
        for (int i = 0; i < value.Length; i++)
        {
            if (i == 0 || bCapitalize)
            {
                value = value.Remove(i, 1).Insert(i, value[i].ToString().ToUpper());
            }
            if (value[i] == ' ')
                bCapitalize = true;
            else
                bCapitalize = false;
        }
        return value;
    }

    /// <summary>
    /// Returns every other character of the source, starting with the first.
    /// </summary>
    [DebuggerHidden]
    internal static string ReverseTokensCS(string source)
    {
        // The flag is on for indexes 0, 2, 4 and so on, and only those characters are kept:
        // "abcdef" gives "ace", and an empty source gives "".
        string sReverse = "";
        bool bSkip = false;
        for (int x = 0; x < source.Length; x++)
        {
            bSkip = !bSkip;
            if (bSkip)
                sReverse += source[x];
        }
        return sReverse;
    }
    /// <summary>
    /// Reverses a string value.
    /// </summary>
    [DebuggerHidden]
    internal static string revStr(string value)
    {
        // The characters are reversed in a copied array, then concatenated back: "abc" gives
        // "cba".
        char[] arr = value.ToCharArray(0, value.Length);
        string result = "";
        Array.Reverse(arr);
        for (int i = 0; i < arr.Length; i++)
            result += arr[i];

        return result;
    }
    /// <summary>
    /// Returns true if the value contains a character that is not in sChars, otherwise false.
    /// </summary>
    internal static bool isIllegalPath(string lStr, string sChars)
    {
        // Returns true as soon as one character is missing from sChars; an empty lStr is false.
        for (int x = 0; x < lStr.Length; x++)
        {
            if (sChars.IndexOf(lStr[x]) == -1)
                return true;
        }
        return false;
    }

    /// <summary>
    /// Returns only the letters, digits and underscores of the value.
    /// </summary>
    internal static string sLeftS(string sValue)
    {
        // Drops every character that is not a letter, digit or underscore: "a.b_c(1)" gives
        // "ab_c1".
        string returnValue = "";
        for (int x = 0; x < sValue.Length; x++)
        {
            if (char.IsLetterOrDigit(sValue[x]) || sValue[x] == '_')
                returnValue += sValue[x];
        }
        return returnValue;
    }

    /// <summary>
    /// Returns the expression that ends just before nStart, or an empty string if none is found.
    /// </summary>
    internal static string RevPathTest(string expr, int nStart, bool bExactSeek)
    {
        // nStart 0 leaves nothing before it, so the result is empty.
        if (nStart == 0)
            return "";

        // The last non-space character before nStart decides whether an expression can end there.
        // Only a closing bracket, '>', a quote, a digit, a letter or an underscore qualifies, so
        // text that ends with an operator gives "".
        char test = RevLastChar(expr, nStart - 1);
        switch (test)
        {
            case ')':
                break;
            case ']':
                break;
            default:
                if (!char.IsDigit(test) && test != '"' && !char.IsLetter(test) && test != '_' && test != '>')
                    return "";
                break;
        }

        // The scan goes backwards one unit per pass: a bracket group, generic arguments, a dotted
        // word, a number or a literal. num is the leftmost position reached, c the character
        // there, and num2 the start of the result once a stop is found. Example: for "a + b.c(1)"
        // with nStart 10, the ')' at 9 jumps to '(' at 7. The word "b.c" then moves num to 4.
        // Before it, the '+' at 2 stops the scan, with num2 at 3 moved past the space to 4, so
        // "b.c(1)" is returned.
        bool testWord = false;
        int num = nStart;
        int num2 = -1;
        char c = '\0';
        while (true)
        {
            // Each pass finds test at or before num - 1. A quote is found with a plain
            // LastIndexOf. Any other character is found with RevInStr, exact and case-sensitive,
            // which also skips matches inside literals.
            if (test == '"')
                num = expr.LastIndexOf("\"", num - 1);
            else
                num = RevInStr(expr, test.ToString(), num - 1, true, true);

            // A ')' moves num to its matching '('; if there is no match, the whole result is
            // empty.
            if (test == ')')
            {
                num = RevparenthesisClosing(expr, num, inputType.Round);
                if (num == -1)
                    return "";
                c = '(';
            }
            else if (test == ']')
            {
                // A ']' relies on cParser.bracketClosingInPosition for the matching '['; -1 again
                // ends with an empty result.
                num = cParser.bracketClosingInPosition(expr, num);
                if (num == -1)
                    return "";
                c = '[';
            }
            else
            {
                int genericStart = -1;
                // A '>' counts as the end of a generic argument list only when
                // cParser_CS.genericsStart returns its start. Otherwise the '>' falls through to
                // the last branch and ends the expression.
                if (test == '>')
                    genericStart = cParser_CS.genericsStart(expr, num);

                if (genericStart > -1)
                {
                    num = genericStart;
                    c = '<';
                }
                else if (test == '.')
                    c = test;
                else if (char.IsLetter(test) || test == '_' || char.IsDigit(test))
                {
                    // customLiteral takes the dotted word that ends at num. A word that starts
                    // with a digit is re-read with numberPre, so exponents and signs stay with the
                    // number. Unless bExactSeek is set, a keyword (other than the two LiteralValid
                    // entries) stops the scan two characters after it. This applies when the unit
                    // to its right is not a dot, not '[' and not the first unit. The keyword and
                    // one following space are left out of the result.
                    string testPath = customLiteral(expr.Substring(0, num + 1));
                    if (char.IsDigit(test) && testPath.Length > 0 && char.IsDigit(testPath[0]))
                        testPath = numberPre(expr.Substring(0, num + 1));
                    else if (!bExactSeek && cParser_CS.IsKeyWord(testPath) && testPath != LiteralValid.CSentry && testPath != LiteralValid.MCSentry && c != '.' && c != '\0' && c != '[')
                    {
                        num2 = num + 2;
                        break;
                    }
                    // num moves to the first character of the word, and testWord records that a
                    // word was just passed.
                    num -= testPath.Length - 1;
                    testWord = true;
                    c = expr[num];
                }
                else
                {
                    // A string literal is the left end of the expression: literalStringPost finds
                    // its opening quote, and the result starts there.
                    if (test == '"')
                    {
                        string str = literalStringPost(expr.Substring(0, num + 1));
                        num -= str.Length - 1;
                        num2 = num;
                        break;
                    }
                    // Any other character, such as an operator or a comma, stops the scan. The
                    // result starts just after that character, skipping one space.
                    num2 = num + 1;
                    if (expr[num2] == ' ')
                        num2++;
                    break;
                }
            }

            // Reaching index 0, or finding only white space before num, means the expression runs
            // to the start of expr.
            if (num == 0)
            {
                num2 = num;
                break;
            }
            test = RevLastChar(expr, num - 1);
            if (test == '\0')
            {
                num2 = num;
                break;
            }
            // Two words separated only by white space are not joined: the scan stops at the later
            // word.
            if (testWord)
            {
                if (char.IsLetter(test) || test == '_')
                {
                    num2 = num;
                    break;
                }
                testWord = false;
            }
        }

        if (num2 > -1)
        {
            return expr.Substring(num2, nStart - num2);
        }
        return "";
    }

    /// <summary>
    /// Returns the expression that starts just after nStart, or an empty string if none is found.
    /// </summary>
    internal static string MonPathTest(string expr, int nStart, bool bPermitSpace)
    {
        // Nothing can follow when nStart is the last index. An empty expr with nStart -1 also
        // lands here and gives "".
        if (nStart == expr.Length - 1)
            return "";

        // assignment is true when nStart is on '=' or on the '>' of "<>". In that mode, a term
        // followed by +, -, * or / continues across the operator, so the whole arithmetic
        // right-hand side is returned instead of only its first term.
        bool assignment = (nStart > -1 && expr[nStart] == '=');
        if (!assignment && nStart > 0)
            assignment = (expr[nStart] == '>' && expr[nStart - 1] == '<');
        
        bool var_IsHex = false;
        char test = MonmediateChar(expr, nStart + 1);

        // An '&' starts a hex literal only when the character right after the first '&' from
        // nStart + 1 is H, in either case.
        if (test == '&' && nStart + 1 < expr.Length - 1)
        {
            int nAmpersand = expr.IndexOf("&", nStart + 1);
            char h = expr[nAmpersand + 1];

            if (h.ToString().ToUpper() == "H")
                var_IsHex = true;
        }

        // Only a '(', digit, '-', quote, letter, underscore, '@' or hex literal can begin an
        // expression; anything else returns "". Example: for "x = a + 1" with nStart 2 (the '='),
        // the word "a" is read and the '+' continues the scan. The number 1 ends it at index 8,
        // and the result is Substring(3, 6), " a + 1", with the leading space kept.
        if (test == '(' || char.IsDigit(test) || test == '-' || test == '"' || char.IsLetter(test) || test == '_' || test == '@' || var_IsHex)
        {
            // wordPassed marks that the last unit was a word. endTest is the last index kept. c is
            // the character that closed the previous unit. bIsMethodCall records that a "(Of "
            // group was just read.
            bool wordPassed = false;
            int nTestStart = nStart;
            int endTest = -1;
            char c = '\0';
            bool bIsMethodCall = false;
            char testNext;
            bool nextFlag;
            while (true)
            {
                bool bOfClause = false;
                // Each pass locates test from one past the previous unit, using InStrUnquoted with
                // exact and case-sensitive matching, so occurrences inside string literals are not
                // taken.
                nTestStart = InStrUnquoted(expr, test.ToString(), nTestStart + 1, true, true);
                if (test == '(')
                {
                    // A group that opens with "(Of " marks the following unit as a call on a
                    // generic method, so a word right after it ends the scan. bOfClause keeps that
                    // mark alive for exactly one more pass.
                    if (expr.Substring(nTestStart).StartsWith("(Of "))
                    {
                        bIsMethodCall = true;
                        bOfClause = true;
                    }

                    // A missing closing ')' makes the whole result empty.
                    nTestStart = parenthesisClosing(expr, nTestStart, inputType.Round);
                    if (nTestStart == -1)
                    {
                        return "";
                    }
                    c = ')';
                }
                else if (test == '[')
                {
                    // A '[' relies on cParser.arrayIndexSegment for the end of the index; -1 gives
                    // an empty result.
                    nTestStart = cParser.arrayIndexSegment(expr, nTestStart);
                    if (nTestStart == -1)
                    {
                        return "";
                    }
                    c = ']';
                }
                else
                {
                    int genericEnd = -1;
                    // A '<' is read as a generic argument list only when bPermitSpace is set and
                    // cParser_CS.genericsClosing finds its end.
                    if (bPermitSpace && test == '<')
                        genericEnd = cParser_CS.genericsClosing(expr, nTestStart);

                    if (genericEnd > -1)
                    {
                        nTestStart = genericEnd;
                        c = '>';
                    }
                    else if (test == '.')
                        c = test;
                    else if (test == '-' && c == '\0')
                        c = test;
                    else if (char.IsLetter(test) || test == '_' || test == '@' && c == '\0')
                    {
                        // Word branch ('@' qualifies only while c is still '\0', because && binds
                        // tighter than ||). A leading CSEntryDeclaration or InKeyword, followed by
                        // a space, is stepped over: the first test ignores case, the second is
                        // case-sensitive. A word directly after ']', after '>' when bPermitSpace
                        // is set, or after a "(Of" group ends the expression before that word.
                        if (StartsWith(expr.Substring(nTestStart), LiteralValid.CSEntryDeclaration + " "))
                            nTestStart += 1 + LiteralValid.CSEntryDeclaration.Length;
                        else if (StartsWith(expr.Substring(nTestStart), LiteralValid.InKeyword + " ", false, true))
                            nTestStart += 1 + LiteralValid.InKeyword.Length;
                        else if (c == ']' || bPermitSpace && c == '>' || bIsMethodCall && c == ')')
                        {
                            endTest = nTestStart - 1;
                            if (expr[endTest] == ' ')
                                endTest--;
                            break;
                        }
                        
                        // The dotted path is read with SubPathCS. After a ')' group, the
                        // expression ends before the word if cParser_CS.IsKeyWord accepts the
                        // path. It also ends there if the capitalized CurlyContext text occurs
                        // earlier in expr and cParser_CS.IsKeyMethod accepts the path.
                        string testVariant = SubPathCS(expr.Substring(nTestStart));
                        if (c == ')')
                        {
                            if (cParser_CS.IsKeyWord(testVariant))
                            {
                                endTest = nTestStart - 1;
                                if (expr[endTest] == ' ')
                                    endTest--;
                                break;
                            }
                            int nContsPos = StringIndex(expr, CapitalizedID(LiteralValid.CurlyContext), 0, false, true);
                            if (nContsPos > -1 && nContsPos < nTestStart && cParser_CS.IsKeyMethod(testVariant))
                            {
                                endTest = nTestStart - 1;
                                if (expr[endTest] == ' ')
                                    endTest--;
                                break;
                            }
                        }
                        // nTestStart moves to the last character of the path. In assignment mode,
                        // an arithmetic operator after the path is jumped to and the scan
                        // continues from it. Otherwise the word is recorded in wordPassed and c.
                        nTestStart += testVariant.Length - 1;
                        nextFlag = false;
                        if (assignment && nTestStart + 1 < expr.Length)
                        {
                            testNext = MonmediateChar(expr, nTestStart + 1);
                            if ("+-*/".IndexOf(testNext) > -1)
                            {
                                nTestStart = expr.IndexOf(testNext, nTestStart + 1);
                                nextFlag = true;
                            }
                        }
                        if (!nextFlag)
                        {
                            wordPassed = true;
                            c = expr[nTestStart];
                        }
                    }
                    else if (var_IsHex)
                    {
                        // A hex literal directly after ')' or ']' ends the expression before it.
                        // Otherwise numArg gives the literal's length, and the literal is the last
                        // unit.
                        if(c == ')' || c == ']')
                        {
                            endTest = nTestStart - 1;
                            if (expr[endTest] == ' ')
                                endTest--;
                            break;
                        }
                        nTestStart += numArg(expr.Substring(nTestStart)) - 1;

                        endTest = nTestStart;
                        break;
                    }
                    else if (char.IsDigit(test) || c == '\0' && test == '-' && char.IsDigit(MonmediateChar(expr, nTestStart + 1)))
                    {
                        // The number is read with numberMin. It is the last unit unless, in
                        // assignment mode, an arithmetic operator follows it.
                        nTestStart += numberMin(expr.Substring(nTestStart)).Length - 1;
                        nextFlag = false;
                        if (assignment && nTestStart + 1 < expr.Length)
                        {
                            testNext = MonmediateChar(expr, nTestStart + 1);
                            if ("+-*/".IndexOf(testNext) > -1)
                            {
                                nTestStart = expr.IndexOf(testNext, nTestStart + 1);
                                nextFlag = true;
                            }
                        }

                        if (!nextFlag)
                        {
                            endTest = nTestStart;
                            break;
                        }
                    }
                    else if (test == '"')
                    {
                        // A string literal is read with literalStringPre, and a trailing C in
                        // either case is kept. A '.' directly after the literal keeps the scan
                        // going into a member access, and in assignment mode an arithmetic
                        // operator continues it too.
                        nTestStart += literalStringPre(expr.Substring(nTestStart)).Length - 1;
                        nextFlag = false;
                        if (nTestStart + 1 < expr.Length)
                        {
                            if (expr[nTestStart + 1].ToString().ToUpper() == "C")
                                nTestStart++;

                            if (nTestStart + 1 < expr.Length)
                            {
                                if (expr[nTestStart + 1] == '.')
                                    nextFlag = true;
                                else if (assignment)
                                {
                                    testNext = MonmediateChar(expr, nTestStart + 1);
                                    if ("+-*/".IndexOf(testNext) > -1)
                                    {
                                        nTestStart = expr.IndexOf(testNext, nTestStart + 1);
                                        nextFlag = true;
                                    }
                                }
                            }
                        }

                        if (!nextFlag)
                        {
                            endTest = nTestStart;
                            break;
                        }
                    }
                    else
                    {
                        // Any other character ends the expression just before it, dropping one
                        // space.
                        endTest = nTestStart - 1;
                        if (expr[endTest] == ' ')
                            endTest--;
                        break;
                    }
                }
                // Outside a "(Of" pass the call mark is cleared, so it only affects the unit right
                // after that group.
                if (!bOfClause)
                    bIsMethodCall = false;
                
                // The scan ends at the last index of expr or when only white space remains. A word
                // followed by another word after white space also ends it, keeping the two apart.
                if (nTestStart == expr.Length -1)
                {
                    endTest = nTestStart;
                    break;
                }
                test = MonmediateChar(expr, nTestStart + 1);
                if (test == '\0')
                {
                    endTest = nTestStart;
                    break;
                }
                if (wordPassed)
                {
                    if (char.IsLetter(test) || test == '_')
                    {
                        endTest = nTestStart;
                        break;
                    }
                    wordPassed = false;
                }
            }
            // The result starts right after nStart (index 0 when nStart is -1) and includes
            // endTest. Any white space between nStart and the expression is kept.
            if (endTest > -1)
                return expr.Substring(nStart + 1, endTest - nStart);
        }
        return "";
    }

    /// <summary>
    /// Replaces a value with another at the given position using String.Remove and String.Insert
    /// </summary>
    internal static void InsertCS(ref string sTo, int nPos, int nLength, string sFrom)
    {
        // Replaces nLength characters at nPos with sFrom. Positions outside the string make
        // String.Remove throw ArgumentOutOfRangeException.
        sTo = sTo.Remove(nPos, nLength).Insert(nPos, sFrom);
    }

    /// <summary>
    /// Replaces a value found outside string literals and not after a dot.
    /// </summary>
    internal static void InsertLegal(ref string sFrom, string sFind, string sReplace, bool bReplaceAll)
    {
        // Same loop as InsertCS, but matches go through StringIndex: they must be isolated,
        // outside string literals and not directly after a dot, and case is ignored. Replacing
        // "Count" therefore leaves obj.Count alone.
        int nStart = StringIndex(sFrom, sFind, 0);
        if (nStart > -1)
        {
            if (bReplaceAll)
            {
                do
                {
                    sFrom = sFrom.Remove(nStart, sFind.Length).Insert(nStart, sReplace);
                    nStart = StringIndex(sFrom, sFind, nStart + sReplace.Length);
                } while (nStart > -1);
            }
            else
            {
                sFrom = sFrom.Remove(nStart, sFind.Length).Insert(nStart, sReplace);
            }
        }
    }

    /// <summary>
    /// Replaces a value found outside string literals.
    /// </summary>
    internal static void InsertUnquoted(ref string sFrom, string sFind, string sReplace, bool bReplaceAll)
    {
        // Matches must be isolated tokens outside string literals, found case-insensitively. A
        // match right after a dot is still replaced, unlike InsertLegal.
        int nStart = InStrUnquoted(sFrom, sFind, 0);
        if (nStart > -1)
        {
            if (bReplaceAll)
            {
                do
                {
                    sFrom = sFrom.Remove(nStart, sFind.Length).Insert(nStart, sReplace);
                    nStart = InStrUnquoted(sFrom, sFind, nStart + sReplace.Length);
                } while (nStart > -1);
            }
            else
            {
                sFrom = sFrom.Remove(nStart, sFind.Length).Insert(nStart, sReplace);
            }
        }
    }

    /// <summary>
    /// Replaces a value found outside string literals and not after a dot.
    /// </summary>
    internal static void InsertLegal(ref string sFrom, string sFind, string sReplace, bool bReplaceAll, bool exact, bool instrRev)
    {
        // exact and instrRev are passed to StringIndex: the first drops the token-boundary test,
        // and the second makes matching case-sensitive. The literal and dot rules stay in force.
        int nStart = StringIndex(sFrom, sFind, 0, exact, instrRev);
        if (nStart > -1)
        {
            if (bReplaceAll)
            {
                do
                {
                    sFrom = sFrom.Remove(nStart, sFind.Length).Insert(nStart, sReplace);
                    nStart = StringIndex(sFrom, sFind, nStart + sReplace.Length, exact, instrRev);
                } while (nStart > -1);
            }
            else
            {
                sFrom = sFrom.Remove(nStart, sFind.Length).Insert(nStart, sReplace);
            }
        }
    }

    /// <summary>
    /// Replaces a value found outside string literals.
    /// </summary>
    internal static void InsertUnquoted(ref string sFrom, string sFind, string sReplace, bool bReplaceAll, bool exact, bool instrRev)
    {
        // exact and instrRev are passed to InStrUnquoted with the same meaning; matches inside
        // literals are never replaced.
        int nStart = InStrUnquoted(sFrom, sFind, 0, exact, instrRev);
        if (nStart > -1)
        {
            if (bReplaceAll)
            {
                do
                {
                    sFrom = sFrom.Remove(nStart, sFind.Length).Insert(nStart, sReplace);
                    nStart = InStrUnquoted(sFrom, sFind, nStart + sReplace.Length, exact, instrRev);
                } while (nStart > -1);
            }
            else
            {
                sFrom = sFrom.Remove(nStart, sFind.Length).Insert(nStart, sReplace);
            }
        }
    }

    /// <summary>
    /// Replaces a value found outside string literals and returns the result.
    /// </summary>
    internal static string InsertCS_PostProcess(string source, string find, string replace, bool bReplaceAll)
    {
        // Value-returning form of the four-argument InsertUnquoted: isolated tokens outside
        // literals, with case ignored.
        InsertUnquoted(ref source, find, replace, bReplaceAll);
        return source;
    }

    /// <summary>
    /// Splits a value on a delimiter that is outside quotes and round, square or curly brackets.
    /// </summary>
    internal static string[] split(string value, char delim)
    {
        // bufferStart is where the current piece begins, one past the last accepted delimiter.
        // nEntryStart is the search cursor, which may run ahead over literals and bracket groups.
        string currentPath = "";
        List<string> pathBits = new List<string>();
        int nRsCount = 0;
        int bufferStart;
        int nEntryStart = -1;
        int nEntryEnd = -1;
        while (true)
        {
            if(nEntryEnd == -1)
                bufferStart = 0;
            else
                bufferStart = nEntryEnd + 1;

            // Each pass finds the next delimiter after the last position examined. A delimiter
            // inside a literal makes the cursor jump to the literal's closing quote. A delimiter
            // inside a bracket pair makes it jump to the bracket that closes the enclosing group,
            // found by parenthesisClosing from the delimiter. An unclosed literal or group stops
            // splitting.
            nEntryStart = value.IndexOf(delim, nEntryStart + 1);
            if (nEntryStart > -1)
            {
                if (inQuotation(value, nEntryStart))
                {
                    nEntryStart = QuotedStringEndCS(value, nEntryStart);
                    if (nEntryStart != -1)
                        continue;
                    break;
                }
                else if (isInput(value, nEntryStart, inputType.Round))
                {
                    nEntryStart = parenthesisClosing(value, nEntryStart, inputType.Round);
                    if (nEntryStart != -1)
                        continue;
                    break;
                }
                else if (isInput(value, nEntryStart, inputType.Square))
                {
                    nEntryStart = parenthesisClosing(value, nEntryStart, inputType.Square);
                    if (nEntryStart != -1)
                        continue;
                    break;
                }
                else if (isInput(value, nEntryStart, inputType.Curly))
                {
                    nEntryStart = parenthesisClosing(value, nEntryStart, inputType.Curly);
                    if (nEntryStart != -1)
                        continue;
                    break;
                }
                // A piece that trims to a single apostrophe is not cut off: nEntryEnd stays where
                // it was, so the piece joins the next one. Example: "a,f(b,c),d" on ',' gives "a",
                // "f(b,c)" and "d", because the comma at 5 lies inside the parentheses and is
                // skipped.
                currentPath = value.Substring(bufferStart, nEntryStart - bufferStart);
                if (!(currentPath.Trim() == "'"))
                {
                    nRsCount++;
                    nEntryEnd = nEntryStart;
                    
                    pathBits.Add(currentPath);
                }
            }
            else
                break;
        }
        // With no cut, the value is returned whole in a one-element array. Otherwise the text
        // after the last cut is appended as the final piece, so a trailing delimiter yields an
        // empty last piece.
        if (nRsCount > 0)
        {
            pathBits.Add(value.Substring(bufferStart));

            string[] split = new string[pathBits.Count];
            pathBits.CopyTo(split, 0);
            return split;
        }
        else
        {
            string[] split = new string[1];
            split[0] = value;
            return split;
        }
    }
    /// <summary>
    /// Splits a value on a delimiter that is outside quotes, generic arguments and round, square or curly brackets.
    /// </summary>
    internal static string[] splitGeneric(string value, char delim)
    {
        // Same algorithm as split, with one more rule checked before the others: a delimiter
        // inside an angle-bracket pair makes the cursor jump past the closing '>'. For
        // "Dictionary<K, V>, x" on ',', the comma at 12 is skipped, giving "Dictionary<K, V>" and
        // " x".
        string currentPath = "";
        List<string> pathBits = new List<string>();
        int nRsCount = 0;
        int bufferStart;
        int nEntryStart = -1;
        int nEntryEnd = -1;
        while (true)
        {
            if(nEntryEnd == -1)
                bufferStart = 0;
            else
                bufferStart = nEntryEnd + 1;

            nEntryStart = value.IndexOf(delim, nEntryStart + 1);
            if (nEntryStart > -1)
            {
                if (inQuotation(value, nEntryStart))
                {
                    nEntryStart = QuotedStringEndCS(value, nEntryStart);
                    if (nEntryStart != -1)
                        continue;
                    break;
                }
                else if (isInput(value, nEntryStart, inputType.Angle))
                {
                    nEntryStart = parenthesisClosing(value, nEntryStart, inputType.Angle);
                    if (nEntryStart != -1)
                        continue;
                    break;
                }
                else if (isInput(value, nEntryStart, inputType.Round))
                {
                    nEntryStart = parenthesisClosing(value, nEntryStart, inputType.Round);
                    if (nEntryStart != -1)
                        continue;
                    break;
                }
                else if (isInput(value, nEntryStart, inputType.Square))
                {
                    nEntryStart = parenthesisClosing(value, nEntryStart, inputType.Square);
                    if (nEntryStart != -1)
                        continue;
                    break;
                }
                else if (isInput(value, nEntryStart, inputType.Curly))
                {
                    nEntryStart = parenthesisClosing(value, nEntryStart, inputType.Curly);
                    if (nEntryStart != -1)
                        continue;
                    break;
                }
                currentPath = value.Substring(bufferStart, nEntryStart - bufferStart);
                if (!(currentPath.Trim() == "'"))
                {
                    nRsCount++;
                    nEntryEnd = nEntryStart;
                    
                    pathBits.Add(currentPath);
                }
            }
            else
                break;
        }
        if (nRsCount > 0)
        {
            pathBits.Add(value.Substring(bufferStart));

            string[] split = new string[pathBits.Count];
            pathBits.CopyTo(split, 0);
            return split;
        }
        else
        {
            string[] split = new string[1];
            split[0] = value;
            return split;
        }
    }

    /// <summary>
    /// Returns the position of sFind outside string literals, or -1.
    /// </summary>
    internal static int InStrUnquoted(string sValue, string sFind, int nStart, bool exact, bool instrRev)
    {
        // Same search as the five-argument InStr, with one more requirement: inQuotation must
        // place the hit outside any double-quoted literal. exact drops the boundary test, and
        // instrRev switches to case-sensitive String.IndexOf.
        if (sValue.Length <= nStart)
            return -1;

        if (sValue.Length < sFind.Length)
            return -1;

        if (sFind.Length == 0)
            return -1;

        int nIndex;
        if (instrRev)
            nIndex = sValue.IndexOf(sFind, nStart);
        else
            nIndex = compareInfo.IndexOf(sValue, sFind, nStart, compareOptions);

        while (true)
        {
            if (nIndex == -1)
                return -1;

            if ((exact || isIsolationCharCS(sValue, sFind, nIndex)) && !inQuotation(sValue, nIndex))
                return nIndex;

            if (instrRev)
                nIndex = sValue.IndexOf(sFind, nIndex + 1);
            else
                nIndex = compareInfo.IndexOf(sValue, sFind, nIndex + 1, compareOptions);
        }
    }

    /// <summary>
    /// Returns the position of sFind outside string literals and not after a dot, or -1.
    /// </summary>
    internal static int StringIndex(string sValue, string sFind, int nStart, bool exact, bool instrRev)
    {
        // Adds to InStrUnquoted the rule that the hit must not directly follow a dot, so "Name" in
        // obj.Name is skipped and the search continues after it.
        if (sValue.Length <= nStart)
            return -1;

        if (sValue.Length < sFind.Length)
            return -1;

        if (sFind.Length == 0)
            return -1;

        int nIndex;
        if (instrRev)
            nIndex = sValue.IndexOf(sFind, nStart);
        else
            nIndex = compareInfo.IndexOf(sValue, sFind, nStart, compareOptions);

        while (true)
        {
            if (nIndex == -1)
                return -1;

            if ((exact || isIsolationCharCS(sValue, sFind, nIndex)) && !inQuotation(sValue, nIndex))
            {
                if (nIndex <= 0 || sValue[nIndex - 1] != '.')
                    return nIndex;
            }

            if (instrRev)
                nIndex = sValue.IndexOf(sFind, nIndex + 1);
            else
                nIndex = compareInfo.IndexOf(sValue, sFind, nIndex + 1, compareOptions);
        }
    }

    /// <summary>
    /// Returns the last position of sFind outside string literals and not after a dot, or -1.
    /// </summary>
    internal static int InStrRevLegal(string sValue, string sFind, int nStart)
    {
        // Backward counterpart of StringIndex: LastIndexOf from nStart with case ignored,
        // isolated, outside literals and not after a dot. Each retry searches from one before the
        // previous hit, and a rejected hit at index 0 ends the loop with -1.
        if (sValue.Length <= nStart)
            return -1;

        if (sValue.Length < sFind.Length)
            return -1;

        if (sFind.Length == 0)
            return -1;

        int nIndex = compareInfo.LastIndexOf(sValue, sFind, nStart, compareOptions);
        while (true)
        {
            if (nIndex == -1)
                return -1;
            else if (isIsolationCharCS(sValue, sFind, nIndex) && !inQuotation(sValue, nIndex))
            {
                if (nIndex <= 0 || sValue[nIndex - 1] != '.')
                    return nIndex;
            }
            if (nIndex <= 0)
                break;

            nIndex = compareInfo.LastIndexOf(sValue, sFind, nIndex - 1, compareOptions);
        }
        return -1;
    }

    /// <summary>
    /// Returns the last position of sFind outside string literals and not after ".", "::" or "->", or -1.
    /// </summary>
    internal static int InStrRevLegal(string value, string sFind, int nStart, bool exact, bool instrRev)
    {
        // Also rejects a hit preceded by "::" or "->". exact drops the boundary test, and instrRev
        // selects case-sensitive String.LastIndexOf.
        if (value.Length <= nStart)
            return -1;
        
        if (value.Length < sFind.Length)
            return -1;
        
        if (sFind.Length == 0)
            return -1;
        
        int nIndex;
        if (instrRev)
            nIndex = value.LastIndexOf(sFind, nStart);
        else
            nIndex = compareInfo.LastIndexOf(value, sFind, nStart, compareOptions);

        while (true)
        {
            if (nIndex == -1)
                return -1;
            else if ((exact || isIsolationCharCS(value, sFind, nIndex)) && !inQuotation(value, nIndex))
            {
                // The empty branches mean rejection: the loop moves on to the next earlier
                // occurrence.
                if (nIndex > 0 && value[nIndex - 1] == '.')
                { }
                else if (nIndex > 1 && value.Substring(nIndex - 2, 2) == "::")
                { }
                else if (nIndex > 1 && value.Substring(nIndex - 2, 2) == "->")
                { }
                else
                    return nIndex;
            }
            if (nIndex <= 0)
                break;
            
            if (instrRev)
                nIndex = value.LastIndexOf(sFind, nIndex - 1);
            else
                nIndex = compareInfo.LastIndexOf(value, sFind, nIndex - 1, compareOptions);
        }
        
        return -1;
    }

    /// <summary>
    /// Returns the position of sFind as a separate token outside string literals, or -1.
    /// </summary>
    internal static int InStrUnquoted(string sValue, string sFind, int nStart)
    {
        // Forward search with the default rules: case ignored, token boundaries required and
        // literals skipped.
        if (sValue.Length <= nStart)
            return -1;

        if (sValue.Length < sFind.Length)
            return -1;

        if (sFind.Length == 0)
            return -1;

        int nIndex = compareInfo.IndexOf(sValue, sFind, nStart, compareOptions);
        while (true)
        {
            if (nIndex == -1)
                return -1;

            if (isIsolationCharCS(sValue, sFind, nIndex) && !inQuotation(sValue, nIndex))
                return nIndex;

            nIndex = compareInfo.IndexOf(sValue, sFind, nIndex + 1, compareOptions);
        }
    }

    /// <summary>
    /// Returns the position of sFind as a separate token outside string literals and not after a dot, or -1.
    /// </summary>
    internal static int StringIndex(string sValue, string sFind, int nStart)
    {
        // Same as the three-argument InStrUnquoted, plus the rule that no dot may directly precede
        // the hit.
        if (sValue.Length <= nStart)
            return -1;

        if (sValue.Length < sFind.Length)
            return -1;

        if (sFind.Length == 0)
            return -1;

        int nIndex = compareInfo.IndexOf(sValue, sFind, nStart, compareOptions);
        while (true)
        {
            if (nIndex == -1)
                return -1;

            if (isIsolationCharCS(sValue, sFind, nIndex) && !inQuotation(sValue, nIndex))
            {
                if (nIndex <= 0 || sValue[nIndex - 1] != '.')
                    return nIndex;
            }

            nIndex = compareInfo.IndexOf(sValue, sFind, nIndex + 1, compareOptions);
        }
    }

    /// <summary>
    /// Returns the position of the bracket that closes the one at start, or -1.
    /// </summary>
    internal static int parenthesisClosing(string value, int start, inputType type)
    {
        // Depth starts at 1 for the bracket at start. Each pass finds the next opening and closing
        // brackets after subStart, outside literals. An opening bracket that comes first raises
        // the depth; a closing one lowers it; subStart moves to whichever was taken. Depth 0
        // returns that closing bracket. Example: "f(a(b)c)" from 1 sees '(' at 3 (depth 2), ')' at
        // 5 (depth 1) and ')' at 7 (depth 0), and returns 7.
        bool closeOn = false;
        int CloseParen = 1;
        int Paren = -1;
        int write = -1;
        // start need not be a bracket: from a position inside a group, the search returns the
        // bracket that closes the enclosing group, which split relies on.
        int subStart = start;
        do
        {
            switch (type)
            {
                case inputType.Round:
                    write = InStrUnquoted(value, "(", subStart + 1, false, true);
                    Paren = InStrUnquoted(value, ")", subStart + 1, false, true);
                    break;
                case inputType.Square:
                    write = InStrUnquoted(value, "[", subStart + 1, false, true);
                    Paren = InStrUnquoted(value, "]", subStart + 1, false, true);
                    break;
                case inputType.Curly:
                    write = InStrUnquoted(value, "{", subStart + 1, false, true);
                    Paren = InStrUnquoted(value, "}", subStart + 1, false, true);
                    break;
                case inputType.Angle:
                    write = InStrUnquoted(value, "<", subStart + 1, false, true);
                    Paren = InStrUnquoted(value, ">", subStart + 1, false, true);
                    break;
                default:
                    break;
            }
            // An opening bracket counts only when a closing bracket exists after it. When no
            // closing bracket is left, Paren is -1, so the first test fails and the loop ends
            // returning -1.
            if (write > -1 && write < Paren)
            {
                if (write < Paren)
                {
                    CloseParen++;
                    subStart = write;
                }
            }
            else if (Paren == (-1))
            {
                closeOn = true;
            }
            else
            {
                CloseParen--;
                if (CloseParen == 0)
                {
                    closeOn = true;
                }
                else
                {
                    subStart = Paren;
                }
            }
        } while (closeOn == false);
        return Paren;
    }

    /// <summary>
    /// Returns the position of the bracket that opens the closing one at start, or -1.
    /// </summary>
    internal static int RevparenthesisClosing(string value, int start, inputType type)
    {
        // Mirror of parenthesisClosing: from the closing bracket at start, RevInStr looks
        // backwards for the nearest opening and closing brackets. A nearer closing bracket raises
        // the depth, and an opening one lowers it. Depth 0 returns that opening bracket. Example:
        // "f(a(b)c)" from 7 sees ')' at 5 (depth 2), '(' at 3 (depth 1) and '(' at 1 (depth 0),
        // and returns 1.
        bool closeOn = false;
        int Parens = 1;
        int Paren = -1;
        int write = -1;
        int subStart = start;
        do
        {
            switch (type)
            {
                case inputType.Round:
                    Paren = RevInStr(value, "(", subStart - 1);
                    write = RevInStr(value, ")", subStart - 1);
                    break;
                case inputType.Square:
                    Paren = RevInStr(value, "[", subStart - 1);
                    write = RevInStr(value, "]", subStart - 1);
                    break;
                case inputType.Curly:
                    Paren = RevInStr(value, "{", subStart - 1);
                    write = RevInStr(value, "}", subStart - 1);
                    break;
                case inputType.Angle:
                    Paren = RevInStr(value, "<", subStart - 1);
                    write = RevInStr(value, ">", subStart - 1);
                    break;
                default:
                    break;
            }
            if (write > -1 && write > Paren)
            {
                Parens++;
                subStart = write;
            }
            else if (Paren == (-1))
            {
                closeOn = true;
            }
            else
            {
                Parens--;
                if (Parens == 0)
                {
                    closeOn = true;
                }
                else
                {
                    subStart = Paren;
                }
            }
        } while (closeOn == false);
        return Paren;
    }

    /// <summary>
    /// Returns the position of the unmatched opening bracket before start, or -1. Quotes are not considered.
    /// </summary>
    internal static int RevOpeningPosition(string value, int start, inputType type)
    {
        // A start below 1 leaves nothing to scan. Angle and None have no case in the switch and
        // also return -1.
        if (start < 1)
            return -1;

        char open;
        char close;
        switch (type)
        {
            case inputType.Round:
                open = '(';
                close = ')';
                break;
            case inputType.Curly:
                open = '{';
                close = '}';
                break;
            case inputType.Square:
                open = '[';
                close = ']';
                break;
            default:
                return -1;
        }

        // Scans raw characters backwards from start - 1, with no literal handling. Each closing
        // bracket passed is counted, and an opening bracket is returned once the closing ones seen
        // so far are all paired. Example: "(a(b)c" from 6 counts the ')' at 4, pairs it with the
        // '(' at 2, and returns 0.
        int opened = 0;
        int closed = 0;
        for (int i = start - 1; i > -1; i--)
        {
            if (value[i] == open)
            {
                if (opened == closed)
                    return i;
                opened++;
            }
            else if (value[i] == close)
                closed++;
        }
        return -1;
    }

    /// <summary>
    /// Trims white-spacing between seperated words
    /// </summary>
    internal static void CondenseSpace(ref string value)
    {
        // Trailing spaces go first. The search starts after the leading spaces, so indentation
        // survives. Each double space outside a literal loses one space and is searched again at
        // the same index, so "a   b" becomes "a b". A double space inside quotes is stepped over.
        // Only the space character is handled, not tabs.
        value = value.TrimEnd(' ');
        if(value.Length == 0)
            return;
        
        int nStart = value.Length - value.TrimStart(' ').Length;
        while ((nStart = value.IndexOf("  ", nStart)) > -1)
        {
            if (inQuotation(value, nStart))
                nStart++;
            else
                value = value.Remove(nStart, 1);
        }
    }

    /// <summary>
    /// Returns the last position of sFind as a separate token outside string literals, or -1.
    /// </summary>
    internal static int RevInStr(string value, string sFind, int nStart)
    {
        // Backward search with the default rules: case ignored, isolated and outside literals. A
        // rejected hit at index 0 ends the loop with -1.
        if (value.Length <= nStart)
            return -1;
        
        if (value.Length < sFind.Length)
            return -1;
        
        if (sFind.Length == 0)
            return -1;
        
        int nIndex = compareInfo.LastIndexOf(value, sFind, nStart, compareOptions);

        while (true)
        {
            if (nIndex == -1)
                return -1;

            if (isIsolationCharCS(value, sFind, nIndex) && !inQuotation(value, nIndex))
                return nIndex;

            if (nIndex <= 0)
                break;
            
            nIndex = compareInfo.LastIndexOf(value, sFind, nIndex - 1, compareOptions);
        }
        return -1;
    }

    /// <summary>
    /// Returns the last position of sFind outside string literals, or -1.
    /// </summary>
    internal static int RevInStr(string sValue, string sFind, int nStart, bool exact, bool instrRev)
    {
        // exact drops the boundary test, and instrRev selects case-sensitive String.LastIndexOf.
        // Hits inside literals are always rejected.
        if (sValue.Length <= nStart)
            return -1;

        if (sValue.Length < sFind.Length)
            return -1;

        if (sFind.Length == 0)
            return -1;

        int nIndex;
        if (instrRev)
            nIndex = sValue.LastIndexOf(sFind, nStart);
        else
            nIndex = compareInfo.LastIndexOf(sValue, sFind, nStart, compareOptions);

        while (true)
        {
            if (nIndex == -1)
                return -1;

            if ((exact || isIsolationCharCS(sValue, sFind, nIndex)) && !inQuotation(sValue, nIndex))
                return nIndex;

            if (nIndex <= 0)
                break;

            if (instrRev)
                nIndex = sValue.LastIndexOf(sFind, nIndex - 1);
            else
                nIndex = compareInfo.LastIndexOf(sValue, sFind, nIndex - 1, compareOptions);
        }

        return -1;
    }

    /// <summary>
    /// Returns true if pos lies inside a string literal.
    /// </summary>
    internal static bool inQuotation(string expr, int pos)
    {
        // Counts the double quotes strictly before pos and reports whether the count is odd. So a
        // literal's opening quote counts as outside and its closing quote as inside. In x = "ab" +
        // y, pos 4 (the opening quote) gives false, positions 5 to 7 give true, and pos 9 (the
        // '+') gives false.
        if (expr.IndexOf("\"") > -1)
        {
            bool isQuot = false;
            for (int lastQuote = -1; (lastQuote = expr.IndexOf("\"", lastQuote + 1)) < pos && lastQuote > -1;)
            {
                isQuot = !isQuot;
            }
            return isQuot;
        }
        return false;
    }

    /// <summary>
    /// Returns true if pos lies inside a char literal or a string literal with escaped quotes.
    /// </summary>
    internal static bool inQuotForCharLiteral(string expr, int pos)
    {
        // A position in a char literal counts as quoted first. Then quotes are counted as in
        // inQuotation, except that a quote preceded by an odd run of backslashes (see
        // isDoubledQuote) is an escape and does not flip the state.
        if (inCharLiteral(expr, pos))
            return true;

        if (expr.IndexOf("\"") > -1)
        {
            bool isQuot = false;
            for (int lastQuote = -1; (lastQuote = expr.IndexOf("\"", lastQuote + 1)) < pos && lastQuote > -1;)
            {
                if (!isDoubledQuote(expr, lastQuote))
                    isQuot = !isQuot;
            }
            return isQuot;
        }
        return false;
    }

    /// <summary>
    /// Returns true if pos lies inside a char literal.
    /// </summary>
    internal static bool inCharLiteral(string expr, int pos)
    {
        // A character is needed on both sides of pos. Three shapes are recognised. First, pos on a
        // backslash right after an apostrophe, with x, u or U next (when at least three more
        // characters follow) or an apostrophe two further on. Second, pos right after such a
        // backslash, with an x, u or U at pos or an apostrophe next. Third, pos between two
        // apostrophes, as on the a of 'a'.
        if (pos - 1 > -1 && pos + 1 < expr.Length)
        {
            if (expr[pos] == '\\')
            {
                if (expr[pos - 1] == '\'')
                {
                    if (pos + 3 < expr.Length)
                    {
                        if (expr[pos + 1] == 'x' || expr[pos + 1] == 'u' || expr[pos + 1] == 'U')
                            return true;
                    }
                    if (expr[pos + 2] == '\'')
                        return true;
                }
            }
            else if (expr[pos - 1] == '\\')
            {
                if (pos - 2 > -1 && expr[pos - 2] == '\'')
                {
                    if (pos + 2 < expr.Length)
                    {
                        if (expr[pos] == 'x' || expr[pos] == 'u' || expr[pos] == 'U')
                            return true;
                    }
                    if (expr[pos + 1] == '\'')
                        return true;
                }
            }
            else if (expr[pos - 1] == '\'' && expr[pos + 1] == '\'')
                return true;
        }

        return false;
    }

    /// <summary>
    /// Returns true if pos lies inside a bracket pair of the given type, counting from nFrom.
    /// </summary>
    internal static bool isInput(string expr, int pos, inputType type, int nFrom)
    {
        // Counting starts at nFrom. For round, square and curly kinds, opening brackets in
        // nFrom..pos-1 are compared with closing brackets in nFrom..pos, both counted outside
        // literals by countChar. More openings means inside; a closing bracket at pos itself
        // therefore counts as outside.
        if (expr.Length <= nFrom)
            return false;

        int testStart = 0;
        int testEnd = 0;
        switch (type)
        {
            case inputType.Round:
                testStart = countChar(expr.Substring(nFrom, pos - nFrom), "(", false);
                testEnd = countChar(expr.Substring(nFrom, 1 + pos - nFrom), ")", false);
                break;
            case inputType.Square:
                testStart = countChar(expr.Substring(nFrom, pos - nFrom), "[", false);
                testEnd = countChar(expr.Substring(nFrom, 1 + pos - nFrom), "]", false);
                break;
            case inputType.Curly:
                testStart = countChar(expr.Substring(nFrom, pos - nFrom), "{", false);
                testEnd = countChar(expr.Substring(nFrom, 1 + pos - nFrom), "}", false);
                break;
            case inputType.Angle:
                // Angle brackets are checked by pairing. Each '<' before pos, found backwards with
                // RevInStr, is matched with parenthesisClosing, and pos is inside if one of them
                // closes after it. Reaching a '<' before nFrom ends the walk with false.
                int nTest = pos;
                while (nTest > 0 && (nTest = RevInStr(expr, "<", nTest - 1)) > -1)
                {
                    if (nTest < nFrom)
                        return false;

                    int nPos = parenthesisClosing(expr, nTest, inputType.Angle);
                    if (nPos > pos)
                        return true;
                }

                return false;
        }

        if (testStart > testEnd)
            return true;

        return false;
    }

    /// <summary>
    /// Returns true if pos lies inside a bracket pair of the given type.
    /// </summary>
    internal static bool isInput(string expr, int pos, inputType type)
    {
        // Same rules, counted from index 0. Example: in "f(a,b)" the comma at 3 sees one '(' in
        // "f(a" and no ')' in "f(a,", so it is inside; the ')' at 5 counts itself and is outside.
        int testStart = 0;
        int testEnd = 0;

        switch (type)
        {
            case inputType.Round:
                testStart = countChar(expr.Substring(0, pos), "(", false);
                testEnd = countChar(expr.Substring(0, pos + 1), ")", false);
                break;
            case inputType.Square:
                testStart = countChar(expr.Substring(0, pos), "[", false);
                testEnd = countChar(expr.Substring(0, pos + 1), "]", false);
                break;
            case inputType.Curly:
                testStart = countChar(expr.Substring(0, pos), "{", false);
                testEnd = countChar(expr.Substring(0, pos + 1), "}", false);
                break;
            case inputType.Angle:
                int nTest = pos;
                while (nTest > 0 && (nTest = RevInStr(expr, "<", nTest - 1)) > -1)
                {
                    int nPos = parenthesisClosing(expr, nTest, inputType.Angle);
                    if (nPos > pos)
                        return true;
                }

                return false;
        }

        if (testStart > testEnd)
            return true;

        return false;
    }

    /// <summary>
    /// Counts the occurrences of a string, skipping string literals unless allString is set.
    /// </summary>
    internal static int countChar(string expr, string countChar, bool allString)
    {
        // Occurrences inside string literals are skipped by jumping to the literal's closing
        // quote, and an unclosed literal ends the count. With allString every raw occurrence
        // counts. Searches resume one past each hit, so overlapping matches each count.
        if (expr.Length == 0)
            return 0;

        int result = 0;
        int pos = -1;
        while (true)
        {
            pos = expr.IndexOf(countChar, pos + 1);
            if (pos <= -1)
                break;
            
            if (allString)
            {
                result++;
            }
            else
            {
                if (inQuotation(expr, pos))
                {
                    pos = QuotedStringEndCS(expr, pos);
                    if (pos != -1)
                        continue;
                    break;
                }
                else
                {
                    result++;
                }
            }
        }
        return result;
    }

    /// <summary>
    /// Returns the first word of the trimmed input.
    /// </summary>
    internal static string firstCharCS(string sInput)
    {
        // Cuts the trimmed input at its first white-space character: "  Dim x As" gives "Dim".
        // Input with no inner white space is returned trimmed.
        sInput = sInput.Trim();
        for (int i = 0; i < sInput.Length; i++)
        {
            string test = sInput.Substring(i, 1);
            if (test.Trim().Length == 0)
                return sInput.Substring(0, i);
        }
        return sInput;
    }

    /// <summary>
    /// Returns the first non-white-space character from nStart on, or '\0'.
    /// </summary>
    internal static char MonmediateChar(string expr, int nStart)
    {
        // A character counts as white space when Trim would remove it. If nStart is at or past the
        // end, the result is '\0', which callers read as "nothing follows".
        for (int i = nStart; i <= expr.Length - 1; i++)
        {
            if (expr[i].ToString().Trim().Length > 0)
                return expr[i];
        }
        return '\0';
    }

    /// <summary>
    /// Returns the last non-white-space character at or before nStart, or '\0'.
    /// </summary>
    internal static char RevLastChar(string expr, int nStart)
    {
        // Mirror of MonmediateChar, scanning backwards from nStart inclusive. nStart -1 returns
        // '\0' at once.
        for (int i = nStart; i > -1; i--)
        {
            if (expr[i].ToString().Trim().Length > 0)
                return expr[i];
        }
        return '\0';
    }

    /// <summary>
    /// Returns the last word of the trimmed input.
    /// </summary>
    internal static string lastCharCS(string sInput)
    {
        // Returns the text after the last white-space character of the trimmed input: "x As
        // Integer" gives "Integer".
        sInput = sInput.Trim();
        for (int i = sInput.Length - 1; i > -1; i--)
        {
            string test = sInput.Substring(i, 1);
            if (test.Trim().Length == 0)
                return sInput.Substring(i + 1);
        }
        return sInput;
    }

    /// <summary>
    /// Returns the leading identifier of the input.
    /// </summary>
    internal static string firstPathSegmentCS(string sInput)
    {
        // The first character must be a letter, '_' or '@'; otherwise the result is empty. After
        // it, letters, digits and '_' continue the identifier. "@class.x" gives "@class", and
        // "1abc" gives "".
        sInput = sInput.Trim();
        if (sInput.Length == 0)
            return "";

        if (!char.IsLetter(sInput, 0) && sInput[0] != '_' && sInput[0] != '@')
            return "";

        for (int i = 1; i < sInput.Length; i++)
        {
            if (!char.IsLetterOrDigit(sInput, i) && sInput[i] != '_')
                return sInput.Substring(0, i);
        }
        return sInput;
    }

    /// <summary>
    /// Returns the leading dotted identifier path of the input.
    /// </summary>
    internal static string SubPathCS(string sInput)
    {
        // Like firstPathSegmentCS, but dots continue the path and an '@' directly after a dot is
        // allowed: "a.b.@c(1)" gives "a.b.@c". A trailing dot stays in the result, so "a." is
        // returned as it is.
        sInput = sInput.Trim();
        if (sInput.Length == 0)
            return "";

        if (!char.IsLetter(sInput, 0) && sInput[0] != '_' && sInput[0] != '@')
            return "";

        bool PathTest = false;
        for (int i = 1; i < sInput.Length; i++)
        {
            if (!char.IsLetterOrDigit(sInput, i) && sInput[i] != '_')
            {
                if (!(PathTest && sInput[i] == '@'))
                {
                    if (sInput[i] != '.')
                        return sInput.Substring(0, i);
                }
            }
            if (sInput[i] == '.')
                PathTest = true;
            else
                PathTest = false;
        }
        return sInput;
    }

    /// <summary>
    /// Returns the trailing identifier of the input.
    /// </summary>
    internal static string LiteralID(string sInput)
    {
        // Scans back from the end. An '@' is kept as the identifier's first character; any other
        // non-identifier character ends it. "x = y.z" gives "z", and "x + @if" gives "@if".
        sInput = sInput.Trim();
        if (sInput.Length == 0)
            return "";

        for (int i = sInput.Length - 1; i > -1; i--)
        {
            if (sInput[i] == '@')
                return sInput.Substring(i);

            if (!char.IsLetterOrDigit(sInput, i) && sInput[i] != '_')
                return sInput.Substring(i + 1);
        }
        return sInput;
    }

    /// <summary>
    /// Returns the trailing dotted identifier path of the input.
    /// </summary>
    internal static string customLiteral(string sInput)
    {
        // Like LiteralID, but dots are part of the path except at index 0 of the trimmed input: "x
        // = y.z" gives "y.z", while ".a" gives "a".
        sInput = sInput.Trim();
        if (sInput.Length == 0)
            return "";

        for (int i = sInput.Length - 1; i > -1; i--)
        {
            if (sInput[i] == '@')
                return sInput.Substring(i);

            if (!char.IsLetterOrDigit(sInput, i) && sInput[i] != '_')
            {
                if (!(i > 0 && sInput[i] == '.'))
                    return sInput.Substring(i + 1);
            }
        }
        return sInput;
    }

    /// <summary>
    /// Returns the text between the bracket at nStart and its closing bracket.
    /// </summary>
    internal static string InputArea(string expr, int nStart, inputType type)
    {
        // Returns the text strictly between the bracket at nStart and its partner: "f(a, (b))"
        // from 1 gives "a, (b)". If there is no partner, the result is "".
        int endTest = parenthesisClosing(expr, nStart, type);
        if (endTest > -1)
            return expr.Substring(nStart + 1, endTest - nStart - 1);
        return "";
    }

    /// <summary>
    /// Returns true if the match at nIndex is delimited by isolation characters.
    /// </summary>
    static bool isIsolationCharCS(string sValue, string sFind, int nIndex)
    {
        // A side fails only when both the neighbouring character and the matching end of sFind lie
        // outside the boundary set. The start and end of sValue count as boundaries. So searching
        // "(" always passes, while "Int" inside "Integer" fails on the right, because 'e' follows
        // and 't' is not a boundary.
        if ((nIndex > 0 && m_cIsolationKeys.IndexOf(sValue[nIndex - 1]) == -1)
        && m_cIsolationKeys.IndexOf(sFind[0]) == -1)
            return false;
        if ((nIndex + sFind.Length < sValue.Length && m_cIsolationKeys.IndexOf(sValue[nIndex + sFind.Length]) == -1)
        && m_cIsolationKeys.IndexOf(sFind[sFind.Length - 1]) == -1)
            return false;

        return true;
    }

    /// <summary>
    /// Repeats sValue nValue times. Used in evaluating indentation levels.
    /// </summary>
    internal static string Moniker(int nValue, string sValue)
    {
        // nValue zero or negative returns "". Moniker(3, "\t") returns three tabs.
        string text = "";
        for (int i = 1; i <= nValue; i++)
        {
            text = text + sValue;
        }
        return text;
    }

    /// <summary>
    /// Returns the number of round or curly brackets open before index.
    /// </summary>
    internal static int InblockLeft(string sInput, int index)
    {
        // Counts '(' and '{' up and ')' and '}' down over the characters before index, jumping
        // over string literals; an unclosed literal stops the count. A negative total is reported
        // as 0. Example: "f(a, {b" with index 7 gives 2.
        int inblock = 0;
        for (int i = 0; i < index; i++)
        {
            if (!char.IsWhiteSpace(sInput[i]))
            {
                if (sInput[i].ToString() == "\"")
                {
                    i = QuotedStringEndCS(sInput, i);
                    if (i == -1)
                        break;
                }
                else if (sInput[i] == '(' || sInput[i] == '{')
                    inblock++;
                else if (sInput[i] == ')' || sInput[i] == '}')
                    inblock--;
            }
        }
        if (inblock < 0)
            return 0;
        return inblock;
    }

    // The members below are the helpers the other parts of the converter call on this class
    // under their own names (words, expressions, brackets, replacements, paths).

    internal static readonly string NEW_LINE = NewLine;

    /// <summary>
    /// The opening white space of a line.
    /// </summary>
    internal static string GetIndentation(string line)
    {
        // Unlike LTrimCS, every white-space character counts, tabs included. The leading
        // characters are returned as they are, not rebuilt as spaces.
        return line.Substring(0, line.Length - line.TrimStart().Length);
    }

    /// <summary>
    /// GetIndent, getWhitespaceHead and LeadingWhitespace all return GetIndentation's result
    /// unchanged.
    /// </summary>
    internal static string GetIndent(string line)
    {
        return GetIndentation(line);
    }

    internal static string getWhitespaceHead(string line)
    {
        return GetIndentation(line);
    }

    internal static string LeadingWhitespace(string line)
    {
        return GetIndentation(line);
    }

    internal static string Capitalize(string word)
    {
        // Only the first character changes: "myValue" gives "MyValue", and an empty word is
        // returned as it is.
        return word.Length == 0 ? word : char.ToUpper(word[0]) + word.Substring(1);
    }

    internal static string CapitalizeWord(string word)
    {
        return Capitalize(word);
    }

    /// <summary>
    /// The first word (letters, digits, '_' and '@') after any opening spaces.
    /// </summary>
    internal static string GetFirstWord(string text)
    {
        // After the start is trimmed, letters, digits, '_' and '@' are taken until any other
        // character appears, so "Foo(x)" gives "Foo". Text that starts with a symbol gives "".
        text = text.TrimStart();
        int end = 0;
        while (end < text.Length && (char.IsLetterOrDigit(text[end]) || text[end] == '_' || text[end] == '@'))
            end++;
        return text.Substring(0, end);
    }

    /// <summary>
    /// FirstWordOf, LeadingWord, GetIdentifier and GetNextWord all return GetFirstWord's result
    /// unchanged.
    /// </summary>
    internal static string FirstWordOf(string text)
    {
        return GetFirstWord(text);
    }

    internal static string LeadingWord(string text)
    {
        return GetFirstWord(text);
    }

    internal static string GetIdentifier(string text)
    {
        return GetFirstWord(text);
    }

    internal static string GetNextWord(string text)
    {
        return GetFirstWord(text);
    }

    /// <summary>
    /// The last word of the text, closing spaces ignored.
    /// </summary>
    internal static string GetLastWord(string text)
    {
        // After the end is trimmed, letters, digits and '_' are collected backwards. Unlike
        // GetFirstWord, an '@' ends the word. "a = b.Count" gives "Count".
        text = text.TrimEnd();
        int start = text.Length;
        while (start > 0 && (char.IsLetterOrDigit(text[start - 1]) || text[start - 1] == '_'))
            start--;
        return text.Substring(start);
    }

    internal static string LastWordOf(string text)
    {
        return GetLastWord(text);
    }

    internal static string WordBefore(string text)
    {
        return GetLastWord(text);
    }

    internal static string TrailingWord(string text)
    {
        return GetLastWord(text);
    }

    /// <summary>
    /// The last dotted part of a name, generic arguments kept: "System.Collections.IList" gives "IList".
    /// </summary>
    internal static string GetLastSegment(string name)
    {
        // depth counts '>' minus '<' seen while scanning back, so dots inside generic arguments
        // are ignored: "A.B<C.D>" gives "B<C.D>". With no dot outside angle brackets, the whole
        // name is returned.
        int depth = 0;
        for (int i = name.Length - 1; i >= 0; i--)
        {
            if (name[i] == '>') depth++;
            else if (name[i] == '<') depth--;
            else if (name[i] == '.' && depth == 0) return name.Substring(i + 1);
        }
        return name;
    }

    /// <summary>
    /// A type name without namespace, generic arguments and array brackets.
    /// </summary>
    internal static string GetRootName(string typeName)
    {
        // Cuts at the first '<' and then at the first '[', removes trailing '?', and keeps the
        // last dotted part. "System.Collections.Generic.List<int>" gives "List", "int?" gives
        // "int", and "Foo[]" gives "Foo".
        string name = typeName.Trim();
        int generic = name.IndexOf('<');
        if (generic > -1) name = name.Substring(0, generic);
        int bracket = name.IndexOf('[');
        if (bracket > -1) name = name.Substring(0, bracket);
        return GetLastSegment(name.TrimEnd('?'));
    }

    /// <summary>
    /// The expression (word path, call, indexer, literal) at the start of the text.
    /// </summary>
    internal static string GetLeadingExpression(string text)
    {
        // nStart -1 makes MonPathTest read from index 0 without assignment mode, so the expression
        // stops at the first operator: "a.b(1) + c" gives "a.b(1)". Empty text gives "".
        string trimmed = text.TrimStart();
        return MonPathTest(trimmed, -1, false).Trim();
    }

    internal static string LeadingExpression(string text)
    {
        return GetLeadingExpression(text);
    }

    /// <summary>
    /// The expression that ends the text.
    /// </summary>
    internal static string GetPrecedingExpression(string text)
    {
        // The trimmed length is passed as nStart, so the expression that ends the text is
        // returned; "a + b.c(1)" gives "b.c(1)".
        string trimmed = text.TrimEnd();
        return RevPathTest(trimmed, trimmed.Length, false).Trim();
    }

    internal static string GetExpressionAfter(string line, int index, bool permitSpace)
    {
        // index is the position just before the expression, for example an '='. That position also
        // selects MonPathTest's assignment mode.
        return MonPathTest(line, index, permitSpace);
    }

    internal static string GetExpressionBefore(string line, int index, bool exactSeek)
    {
        // index is the position just after the expression, and the result ends just before it.
        return RevPathTest(line, index, exactSeek);
    }

    internal static string GetTextAfter(string line, int index, bool permitSpace)
    {
        return MonPathTest(line, index, permitSpace);
    }

    internal static string GetTextBefore(string line, int index, bool exactSeek)
    {
        return RevPathTest(line, index, exactSeek);
    }

    internal static int FindMatchingClose(string line, int open, inputType type)
    {
        // open may point at the opening bracket, or at any position inside the group; in that case
        // the closing bracket of the enclosing group is returned.
        return parenthesisClosing(line, open, type);
    }

    internal static int FindClosingBracket(string line, int open, inputType type)
    {
        return parenthesisClosing(line, open, type);
    }

    internal static int FindMatchingOpen(string line, int close, inputType type)
    {
        // close must point at the closing bracket; the matching opening bracket, or -1, is
        // returned.
        return RevparenthesisClosing(line, close, type);
    }

    internal static int FindOpeningBracket(string line, int close, inputType type)
    {
        return RevparenthesisClosing(line, close, type);
    }

    internal static string GetBracketContents(string line, int open, inputType type)
    {
        // Returns the contents without the brackets, or "" if the group never closes.
        return InputArea(line, open, type);
    }

    /// <summary>
    /// True when index lies between a pair of brackets of the kind.
    /// </summary>
    internal static bool IsInsideBrackets(string line, int index, inputType type)
    {
        // Uses RevOpeningPosition, which ignores string literals, so a bracket inside a literal
        // before index still counts. Only the round, square and curly kinds can give true.
        return RevOpeningPosition(line, index, type) > -1;
    }

    /// <summary>
    /// The position of term outside string literals; wholeWord needs it to stand as a token.
    /// </summary>
    internal static int IndexOfCode(string line, string term, int start)
    {
        // Three-argument form: case ignored, token boundaries required and literals skipped.
        return InStrUnquoted(line, term, start);
    }

    internal static int IndexOfCode(string line, string term, int start, bool exact, bool caseSensitive)
    {
        // caseSensitive is passed as InStrUnquoted's instrRev flag, which selects case-sensitive
        // matching. exact drops the boundary rule.
        return InStrUnquoted(line, term, start, exact, caseSensitive);
    }

    internal static int LastIndexOfCode(string line, string term, int start)
    {
        // Backward search that also skips hits directly after a dot.
        return InStrRevLegal(line, term, start);
    }

    internal static int LastIndexOfCode(string line, string term, int start, bool exact, bool caseSensitive)
    {
        // Backward search that skips hits after '.', '::' or '->'; the flags map as in
        // IndexOfCode.
        return InStrRevLegal(line, term, start, exact, caseSensitive);
    }

    internal static int IndexOfIdentifier(string line, string term, int start, bool exact = false, bool caseSensitive = true)
    {
        // No literal check here: InStr's five-argument form also finds hits inside strings. The
        // defaults require token boundaries and match case.
        return InStr(line, term, start, exact, caseSensitive);
    }

    internal static int IndexOfWord(string line, string term, int start, bool exact = false, bool caseSensitive = true)
    {
        return InStr(line, term, start, exact, caseSensitive);
    }

    internal static int indexOf(string text, string term, int start)
    {
        // Plain ordinal ignore-case search with no token or literal rules. A start at or past the
        // end gives -1 instead of throwing.
        return start >= text.Length ? -1 : text.IndexOf(term, start, StringComparison.OrdinalIgnoreCase);
    }

    internal static int indexOf(string text, string term, int start, bool ignoreCase, bool wholeWord)
    {
        // The flags are inverted into InStr's: wholeWord false sets exact, and ignoreCase false
        // sets case-sensitive matching. String literals are not excluded.
        return start >= text.Length ? -1 : InStr(text, term, start, !wholeWord, !ignoreCase);
    }

    internal static int indexOf(string text, string term)
    {
        // Ordinal ignore-case search over the whole text, with no token or literal rules.
        return text.IndexOf(term, StringComparison.OrdinalIgnoreCase);
    }

    internal static int IndexOfIgnoreCase(string text, string term, int start)
    {
        // exact true with case ignored: a raw case-insensitive search with no token or literal
        // rules.
        return InStr(text, term, start, true, false);
    }

    internal static bool ContainsText(string text, string term, bool exact, bool caseSensitive)
    {
        // True when InStr finds term anywhere from index 0.
        return InStr(text, term, 0, exact, caseSensitive) > -1;
    }

    internal static bool StartsWithText(string text, string term, bool ignoreCase = false, bool wholeWord = false)
    {
        // The defaults give a plain case-sensitive prefix test. wholeWord requires the match to
        // end on a token boundary, and ignoreCase switches to the shared case-insensitive
        // comparison.
        return StartsWith(text, term, !wholeWord, !ignoreCase);
    }

    internal static bool StartsWithIgnoreCase(string text, string term)
    {
        // Plain prefix test with case ignored and no boundary rule.
        return StartsWith(text, term, true, false);
    }

    internal static bool startsWith(string text, string term, bool ignoreCase = false, bool wholeWord = false)
    {
        // Same mapping of the flags as StartsWithText.
        return StartsWith(text, term, !wholeWord, !ignoreCase);
    }

    internal static bool endsWith(string text, string term, bool ignoreCase = false, bool wholeWord = false)
    {
        // Same mapping for suffixes: the defaults give a plain case-sensitive suffix test.
        return EndsWith(text, term, !wholeWord, !ignoreCase);
    }

    internal static bool equalsIgnoreCase(string a, string b)
    {
        // Ordinal comparison with case ignored, not culture-aware; two nulls compare equal.
        return string.Equals(a, b, StringComparison.OrdinalIgnoreCase);
    }

    /// <summary>
    /// The same name in VB, where case does not count ("sum" in "Sum", a member "New").
    /// </summary>
    internal static bool IsSame(string a, string b)
    {
        // Same test as equalsIgnoreCase.
        return string.Equals(a, b, StringComparison.OrdinalIgnoreCase);
    }

    internal static bool IsEndingWith(string text, string ending)
    {
        // Case-sensitive ordinal suffix test.
        return text.EndsWith(ending, StringComparison.Ordinal);
    }

    internal static char CharAt(string text, int index)
    {
        // An index outside the text gives '\0' instead of an exception.
        return index > -1 && index < text.Length ? text[index] : '\0';
    }

    internal static char NextNonSpaceChar(string text, int index)
    {
        // Returns '\0' when only white space follows index.
        return MonmediateChar(text, index);
    }

    internal static char PreviousNonSpaceChar(string text, int index)
    {
        // Returns '\0' when only white space precedes index.
        return RevLastChar(text, index);
    }

    internal static string TrimLeft(string text)
    {
        // Removes every leading white-space character, unlike LTrimCS, which only measures spaces.
        return text.TrimStart();
    }

    /// <summary>
    /// True when the name before index is qualified ("x.Name" or "x?.Name").
    /// </summary>
    internal static bool IsQualified(string line, int index)
    {
        // The last non-space character before index must be a dot. The '?' of "?." lies before
        // that dot, so both forms qualify, and so does a dot separated from the name by spaces.
        return index > 0 && RevLastChar(line, index - 1) == '.';
    }

    internal static int CountOccurrences(string text, string term, bool caseSensitive)
    {
        int count = 0;
        int index = -1;
        // Each search restarts one past the previous hit, so overlapping matches all count: "aaa"
        // contains "aa" twice.
        StringComparison comparison = caseSensitive ? StringComparison.Ordinal : StringComparison.OrdinalIgnoreCase;
        while ((index = text.IndexOf(term, index + 1, comparison)) > -1)
            count++;
        return count;
    }

    internal static bool IsNumericLiteral(string text)
    {
        // Accepts an optional minus sign, then a decimal number, an &H hex literal or a 0x hex
        // literal, an optional exponent and up to two suffix letters. "-1.5e3", "&HFF", ".5" and
        // "10UL" match; "1.2.3" does not.
        return System.Text.RegularExpressions.Regex.IsMatch(text.Trim(), @"^-?(\d+(\.\d*)?|\.\d+|&H[0-9A-Fa-f]+|0x[0-9A-Fa-f]+)([eE][-+]?\d+)?[A-Za-z]{0,2}$");
    }

    internal static bool IsInteger(string text)
    {
        int value;
        // Default int parsing in the current culture after trimming; the parsed value is
        // discarded.
        return int.TryParse(text.Trim(), out value);
    }

    internal static int ToInteger(string text)
    {
        // int.Parse throws FormatException for text that is not an integer and OverflowException
        // for values outside the Int32 range.
        return int.Parse(text.Trim());
    }

    internal static double ToDouble(string text)
    {
        // Never throws: unparsable text gives 0 through GetDbl.
        return GetDbl(text);
    }

    internal static bool IsQuotedString(string text)
    {
        // The text is trimmed before the quoted test, so surrounding spaces do not matter.
        return isQuotedCS(text.Trim());
    }

    internal static bool IsInString(string text, int index)
    {
        // The opening quote itself counts as outside the literal and the closing quote as inside.
        return inQuotation(text, index);
    }

    internal static bool IsInsideString(string text, int index)
    {
        return inQuotation(text, index);
    }

    internal static bool IsOutsideString(string text, int index)
    {
        return !inQuotation(text, index);
    }

    /// <summary>
    /// The string literal the text opens with, quotes included.
    /// </summary>
    internal static string LeadingStringLiteral(string text)
    {
        // QuotedStringEndCS searches from index 1, so the text is expected to start with a quote.
        // With no closing quote, the whole text is returned.
        int end = QuotedStringEndCS(text, 0);
        return end > -1 ? text.Substring(0, end + 1) : text;
    }

    /// <summary>
    /// True when every character of the text is one of chars.
    /// </summary>
    internal static bool ConsistsOf(string text, string chars)
    {
        // An empty text is true.
        foreach (char c in text)
            if (chars.IndexOf(c) < 0)
                return false;
        return true;
    }

    /// <summary>
    /// The two steps of Constants' unscrambling. How scrambled literals are decoded is part of
    /// the hidden strings and is not rebuilt: the text is handed on as it is.
    /// </summary>
    internal static string z_a512(string text)
    {
        return text;
    }

    internal static string z_a513(string text)
    {
        return text;
    }

    internal static string replaceSuffix(string text, string suffix, string replacement, bool ignoreCase)
    {
        // Only the occurrence at the very end is replaced, even if the suffix also appears earlier
        // in the text.
        if (text.EndsWith(suffix, ignoreCase ? StringComparison.OrdinalIgnoreCase : StringComparison.Ordinal))
            return text.Substring(0, text.Length - suffix.Length) + replacement;
        return text;
    }

    internal static string ReplaceEnding(string text, string suffix, string replacement, bool caseSensitive)
    {
        // caseSensitive is inverted into replaceSuffix's ignoreCase.
        return replaceSuffix(text, suffix, replacement, !caseSensitive);
    }

    internal static void ReplaceAt(ref string text, int index, int length, string replacement)
    {
        // ReplaceAt, ReplaceRange and replaceTextBetweenIndices all replace length characters at
        // index through the positional InsertCS.
        InsertCS(ref text, index, length, replacement);
    }

    internal static void ReplaceRange(ref string text, int index, int length, string replacement)
    {
        InsertCS(ref text, index, length, replacement);
    }

    internal static void replaceTextBetweenIndices(ref string text, int index, int length, string replacement)
    {
        InsertCS(ref text, index, length, replacement);
    }

    internal static void ReplaceOccurrences(ref string text, string find, string replacement, bool all, bool exact, bool caseSensitive)
    {
        // Matches are replaced only outside literals. exact drops the boundary rule, and
        // caseSensitive selects case-sensitive matching.
        InsertUnquoted(ref text, find, replacement, all, exact, caseSensitive);
    }

    internal static void ReplaceWholeWord(ref string text, string find, string replacement, bool all, bool exact = false, bool caseSensitive = true)
    {
        InsertUnquoted(ref text, find, replacement, all, exact, caseSensitive);
    }

    internal static void ReplaceWord(ref string text, string find, string replacement, bool all)
    {
        // Replaces whole tokens outside literals, with case ignored.
        InsertUnquoted(ref text, find, replacement, all);
    }

    internal static void replaceText(ref string text, string find, string replacement, bool all)
    {
        // Passes true for both InsertCS flags: a raw, case-sensitive replacement with no boundary
        // or literal rules.
        InsertCS(ref text, find, replacement, all, true, true);
    }

    internal static void replaceValue(ref string text, string find, string replacement, bool all)
    {
        InsertCS(ref text, find, replacement, all, true, true);
    }

    internal static void CollapseSpaces(ref string text)
    {
        CondenseSpace(ref text);
    }

    internal static string[] SplitTopLevel(string text, char separator)
    {
        // Splits outside quotes and round, square and curly brackets. Angle brackets are not
        // respected here; splitGeneric adds them.
        return split(text, separator);
    }

    internal static string[] SplitOutsideBrackets(string text, char separator)
    {
        return split(text, separator);
    }

    internal static string[] splitByNewlines(string text)
    {
        // Uses Split: line feeds first, and carriage returns only when there are no line feeds.
        return Split(text);
    }

    internal static string combinePaths(string first, string second)
    {
        // Path.Combine returns the second path alone when it is rooted.
        return Path.Combine(first, second);
    }

    /// <summary>
    /// The last word of the text before an index (the word before a '=' or a bracket).
    /// </summary>
    internal static string getTextBeforeIndex(string text)
    {
        // Trailing spaces, '=', quotes and '<' are stripped before the last word is taken: "Dim
        // total =" gives "total".
        return GetLastWord(text.TrimEnd(' ', '=', '"', '<'));
    }

    /// <summary>
    /// Matched exactly and case-sensitively after trimming, so "Int32" or "String" are not found in
    /// the list.
    /// </summary>
    private static readonly string[] builtInTypes = { "bool", "byte", "sbyte", "char", "decimal", "double", "float", "int", "uint", "long", "ulong", "object", "short", "ushort", "string", "void" };

    internal static bool IsBuiltInType(string typeName)
    {
        return Array.IndexOf(builtInTypes, typeName.Trim()) > -1;
    }

    internal static bool IsSystemType(string typeName)
    {
        // Ordinal prefix test on "System.", so "System" alone or "SystemX.Foo" give false.
        return typeName.Trim().StartsWith("System.", StringComparison.Ordinal);
    }

    internal static bool IsFrameworkType(string typeName)
    {
        // The decision is delegated to Conversion.IsKnownType, with the name passed untrimmed.
        return Conversion.IsKnownType(typeName);
    }
}
