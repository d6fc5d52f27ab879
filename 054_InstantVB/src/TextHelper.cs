/*
 * Rewrites C# source text into VB.NET text, one line or one list of lines at a time: literals,
 * escape sequences, concatenation, numeric suffixes, array creations, delegate arguments,
 * comparisons, attributes and query clauses. It also parses declarations and event subscriptions,
 * and decides which end statements close a block. Most methods take the line by ref and edit it in
 * place through strings_CS search-and-insert helpers, so the caller sees only the changed text.
 * Methods that take a List<string> insert lines, or overwrite the lines they consume with
 * IgnoreLineMarker. CloseBlocks pops StylizeCode.OpenBlock entries, lets EvaluateBlockEnd and
 * GetBlockEndKeyword decide each one's end statement, and hands back a queue of ClosedBlock
 * results. The shared static state is IndentString, set by callers, the type list and two numbers
 * built once by the static constructor, and the help provider and owner, which InitializeHelp must
 * store before ShowHelpTopic runs.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;

internal class TextHelper
{
  /// <summary>
  /// Lines consumed by a merge or a move are overwritten with this text instead of being removed.
  /// This keeps the positions of the other lines unchanged for callers that hold indexes into the
  /// list.
  /// </summary>
  internal const string IgnoreLineMarker = "ignore";
  internal const string TempContentEmissionFlag = "InstantVBTempContentEmissionFlag_";
  internal const string TempConditionalFlag = "InstantVBTempConditionalFlag_";
  /// <summary>
  /// TempAddition and TempAdditionEquals hold the same words that MarkStringAdditions writes in
  /// place of + and += next to a string variable.
  /// </summary>
  internal const string TempAmpersand = "InstantVBTempAmpersand";
  internal const string TempAmpersandEquals = "InstantVBTempAmpersandEquals";
  internal const string TempAddition = "InstantVBTempAddition";
  internal const string TempAdditionEquals = "InstantVBTempAdditionEquals";
  /// <summary>
  /// The same word follows z_a555.z_a569 and a space where ParseEventSubscription and
  /// ParseEventUnsubscription recognise a handler written as an anonymous method name.
  /// </summary>
  internal const string AnonymousMethodName = "AnonymousMethod";
  internal const string GlobalStartMarker = "DorbevoGlobalStart";
  internal const string GlobalEndMarker = "DorbevoGlobalEnd";
  /// <summary>
  /// One indentation unit. RestoreTabs turns whole units in leading whitespace into tabs, and
  /// MoveConstructorCall and MoveEmbeddedAssignments add it to indent the lines they insert. It
  /// stays null until IndentString is set, so it must be set before RestoreTabs runs with tab
  /// indentation chosen.
  /// </summary>
  private static string indentString;
  /// <summary>
  /// Filled once by the static constructor through DecodeNumber and read through
  /// FirstDecodedNumber; secondDecodedNumber is built the same way.
  /// </summary>
  private static int firstDecodedNumber;
  private static int secondDecodedNumber;
  /// <summary>
  /// Pairs of short and qualified type names, applied by QualifyTypeNames in the order they were
  /// added.
  /// </summary>
  private static List<TypeReplacement> typeReplacements;
  /// <summary>
  /// Stored by InitializeHelp. ShowHelpTopic reads the help file name from this provider and uses
  /// helpOwner as the parent of the help window.
  /// </summary>
  private static HelpProvider helpProvider;
  private static Form helpOwner;

  /// <summary>
  /// Win32 call that stops redrawing of the window whose handle is passed; passing 0 lets it redraw
  /// again. HighlightSyntax wraps its many selection changes in it, so the box repaints once at the
  /// end.
  /// </summary>
  [System.Runtime.InteropServices.DllImport("user32", CharSet = CharSet.Ansi, SetLastError = true,
       ExactSpelling = true)]
  private static extern int LockWindowUpdate(int hWnd);

  /// <summary>
  /// Runs once, before any member of the class is first used. Each z_a555 pattern is turned into a
  /// digit string by DecodeNumber and then parsed. int.Parse throws if that string is empty or too
  /// large for int, and an exception here makes every later use of the class fail with
  /// TypeInitializationException.
  /// </summary>
  static TextHelper()
  {
    typeReplacements = new List<TypeReplacement>();
    firstDecodedNumber = int.Parse(DecodeNumber(z_a555.z_a593));
    secondDecodedNumber = int.Parse(DecodeNumber(z_a555.z_a592));
    // Four short names are registered; QualifyTypeNames later replaces each with its
    // System-qualified form, in this order.
    typeReplacements.Add(new TypeReplacement("Delegate", "System.Delegate"));
    typeReplacements.Add(new TypeReplacement("Assembly", "System.Reflection.Assembly"));
    typeReplacements.Add(new TypeReplacement("Module", "System.Reflection.Module"));
    typeReplacements.Add(new TypeReplacement("Enum", "System.Enum"));
  }

  internal static int FirstDecodedNumber
  {
    get
    {
      return firstDecodedNumber;
    }
  }

  internal static int SecondDecodedNumber
  {
    get
    {
      return secondDecodedNumber;
    }
  }

  internal static int LargeLimit
  {
    get
    {
      return 3000;
    }
  }

  internal static int SmallLimit
  {
    get
    {
      return 600;
    }
  }

  internal static string IndentString
  {
    get
    {
      return indentString;
    }
    set
    {
      indentString = value;
    }
  }

  /// <summary>
  /// Must run before ShowHelpTopic. Until it does, both fields are null and ShowHelpTopic fails
  /// when it reads helpProvider.HelpNamespace.
  /// </summary>
  internal static void InitializeHelp(HelpProvider provider, Form owner)
  {
    helpProvider = provider;
    helpOwner = owner;
  }

  /// <summary>
  /// Opens the given topic of the help file named by the provider's HelpNamespace, with helpOwner
  /// as the parent form.
  /// </summary>
  internal static void ShowHelpTopic(string topic)
  {
    Help.ShowHelp(helpOwner, helpProvider.HelpNamespace, HelpNavigator.Topic, topic);
  }

  /// <summary>
  /// Adds the VB comment apostrophe after RestoreTabs, so a commented line keeps the same tab
  /// indentation as the rest of the output.
  /// </summary>
  internal static string ToComment(string text)
  {
    return "'" + RestoreTabs(text);
  }

  /// <summary>
  /// Acts only when tab indentation is chosen in frmConversionWizard and the line contains the
  /// indent unit somewhere; any other line comes back unchanged. Only the leading whitespace is
  /// changed: each whole indent unit in it becomes a tab, and leftover spaces and the code after
  /// the indent stay as they are. Example with a four-space IndentString: eight spaces before "x =
  /// 1" become two tabs, while six spaces become one tab and two spaces.
  /// </summary>
  internal static string RestoreTabs(string line)
  {
    if (frmConversionWizard.t_bIndentUsingTabs && line.IndexOf(IndentString) > -1)
    {
      // An empty char array makes TrimStart remove all leading white space, so IndentCount counts
      // tabs and spaces alike.
      int IndentCount = line.Length - line.TrimStart(new char[0]).Length;
      if (IndentCount > 0)
        return line.Substring(0, IndentCount).Replace(IndentString, "\t") +
            line.Substring(IndentCount);
    }
    return line;
  }

  /// <summary>
  /// Fills the box with text and colours it. Each keyword from both lists turns blue, then each
  /// comment, from commentMarker to the end of its line, turns green. Comments are coloured last,
  /// so their green covers any keyword found inside them. Redrawing stays locked for the whole
  /// operation and is unlocked in finally, even when a step throws.
  /// </summary>
  internal static void HighlightSyntax(RichTextBox box, string text, Dictionary<string, string> keywords,
      List<string> otherKeywords, string commentMarker, bool isCSharp)
  {
    LockWindowUpdate(box.Handle.ToInt32());
    try
    {
      int Index;
      box.Clear();
      box.Text = text;
      // The text is read back from the box so that indexes found in it match the box's own
      // character positions, which Select needs.
      text = box.Text;

      // Remove C# quotes inside quotes:
      if (isCSharp)
      {
        // In C# text, each backslash-quote pair that lies inside a string is overwritten in this
        // local copy with two asterisks of the same length. The escaped quote then cannot mislead
        // the string detection used for keywords and comments. Because the length is unchanged,
        // positions still line up with the box, whose own text is not touched.
        Index = -1;
        while ((Index = text.IndexOf("\\\"", Index + 1)) > -1)
          if (strings_CS.IsInString(text, Index + 1))
            strings_CS.InsertCS(ref text, Index, 2, "**");
      }

      // Only the dictionary's keys are used here; its values are ignored.
      foreach (string Keyword in keywords.Keys)
        HighlightKeyword(box, text, Keyword, commentMarker, isCSharp);
      foreach (string Keyword in otherKeywords)
        HighlightKeyword(box, text, Keyword, commentMarker, isCSharp);

      int CommentIndex = -1;
      while ((CommentIndex = strings_CS.InStr(text, commentMarker, CommentIndex + 1, false, true)) > -1)
      {
        // Positions past 50000 are never coloured, which limits the work on very long texts.
        // HighlightKeyword uses the same limit.
        if (CommentIndex > 50000)
          break;
        int NewLineIndex = strings_CS.InStr(text, "\n", CommentIndex, false, true);
        if (NewLineIndex == -1)
          box.Select(CommentIndex, text.Length - CommentIndex);
        else
        {
          box.Select(CommentIndex, NewLineIndex - CommentIndex);
          // The next search resumes at the newline, so a comment marker inside a comment that is
          // already coloured does not start a second selection.
          CommentIndex = NewLineIndex;
        }
        box.SelectionColor = Color.Green;
      }
      // Leaves the caret at the start with nothing selected, so the last colour selection is not
      // shown as highlighted.
      box.Select(0, 0);
    }
    finally
    {
      LockWindowUpdate(0);
    }
  }

  /// <summary>
  /// Colours each occurrence found by strings_CS.StringIndex, passing isCSharp through to it, and
  /// stops at the first hit past position 50000. In VB text, a keyword right after '[' is skipped,
  /// because square brackets make a keyword an ordinary identifier there.
  /// </summary>
  private static void HighlightKeyword(RichTextBox box, string text, string keyword, string commentMarker, bool isCSharp)
  {
    int Index = -1;
    while ((Index = strings_CS.StringIndex(text, keyword, Index + 1, false, isCSharp)) > -1)
    {
      if (Index > 50000)
        return;
      if (!isCSharp && Index > 0 && text[Index - 1] == '[')
        continue;
      box.Select(Index, keyword.Length);
      box.SelectionColor = Color.Blue;
    }
  }

  /// <summary>
  /// Runs only when the line, with spaces removed, contains neither ":base" nor ":this", so
  /// constructor-chaining lines are left alone. The char literal for a double quote, in its escaped
  /// and its plain spelling, is rewritten first into VB's quote char literal, before
  /// ConvertEscapeSequences could see its backslash-quote. IncrementConversion.ConvertCharLiterals
  /// then handles the remaining char literals.
  /// </summary>
  internal static void ConvertStringLiterals(ref string line)
  {
    if (line.Replace(" ", "").IndexOf(":base") == -1 && line.Replace(" ", "").IndexOf(":this") == -1)
    {
      strings_CS.InsertCS(ref line, "'\\\"'", "\"\"\"\"c", true);
      strings_CS.InsertCS(ref line, "'\"'", "\"\"\"\"c", true);
      ConvertEscapeSequences(ref line);
      IncrementConversion.ConvertCharLiterals(ref line);
    }
  }

  internal static void WarnAboutAnonymousMethod(string line)
  {
    if (strings_CS.StringIndex(line, z_a555.z_a591, 0, false, true) > -1)
    {
      int Index = strings_CS.StringIndex(line, z_a555.z_a591, 0, false, true);
      switch (strings_CS.MonmediateChar(line, Index + z_a555.z_a591.Length))
      {
        case '(':
        case '{':
        case '\0':
          comment_tag.AddErrorComment(comment_tag.Type.ToDo, "Anonymous methods are not converted by Instant VB if local variables of the outer method are referenced within the anonymous method:");
          break;
      }
    }
  }

  /// <summary>
  /// Each of two source GUIDs is replaced, in its upper-case and its lower-case spelling, with the
  /// same target GUID, because string.Replace matches case exactly. Other mixes of case are left as
  /// they are.
  /// </summary>
  internal static void ReplaceProjectTypeGuids(ref string text)
  {
    text = text.Replace("{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}", "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}");
    text = text.Replace("{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}".ToLower(), "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}");
    text = text.Replace("{FAE04EC1-301F-11D3-BF4B-00C04F79EFBC}", "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}");
    text = text.Replace("{FAE04EC1-301F-11D3-BF4B-00C04F79EFBC}".ToLower(), "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}");
  }

  /// <summary>
  /// Replacements run in the dictionary's enumeration order on the line as already changed, so text
  /// produced by one key can be matched by a later key.
  /// </summary>
  internal static void ReplaceWords(ref string line, Dictionary<string, string> replacements)
  {
    foreach (string OldText in replacements.Keys)
      strings_CS.InsertLegal(ref line, OldText, replacements[OldText].ToString(), true, false, true);
  }

  /// <summary>
  /// Makes two independent rewrites on one line. The first shortens the quoted base name of a
  /// ResourceManager creation, trying three spellings of the constructor call in turn. The second,
  /// when a root namespace is given, removes that namespace and its dot from the start of a quoted
  /// GetManifestResourceStream name: with rootNamespace "App",
  /// GetManifestResourceStream("App.Logo.png") becomes GetManifestResourceStream("Logo.png"). A
  /// line with neither call comes back unchanged.
  /// </summary>
  internal static void FixResourceNames(ref string line, string rootNamespace)
  {
    if (line.IndexOf("ResourceManager") > -1)
    {
      int ResourceManagerIndex = strings_CS.InStr(line, "new ResourceManager", 0);
      if (ResourceManagerIndex == -1)
        ResourceManagerIndex = strings_CS.InStr(line, "new System.Resources.ResourceManager", 0);
      if (ResourceManagerIndex == -1)
        ResourceManagerIndex = strings_CS.InStr(line, "new Global.System.Resources.ResourceManager", 0);
      if (ResourceManagerIndex > -1)
      {
        int ParenthesesIndex = line.IndexOf("(", ResourceManagerIndex);
        if (ParenthesesIndex > -1)
        {
          // InputArea gives the text between the parenthesis and its partner, and the split gives
          // one entry per argument. With a single argument the line is left as it is.
          string CreationArgs = strings_CS.InputArea(line, ParenthesesIndex, strings_CS.inputType.Round);
          string[] Args = strings_CS.split(CreationArgs, ',');
          if (Args.Length > 1)
          {
            string Base = Args[0].Trim();
            if (Base.Substring(0, 1) == "\"")
            {
              // With two or more arguments and a quoted base name, the base name is shortened.
              // Example: "\"App.Properties.Resources\"" becomes "\"App.Resources\"" when
              // frmConversionWizard.UseRootNamespace is set, or "\"Resources\"" otherwise.
              int BaseDotIndex = Base.LastIndexOf(".");
              if (BaseDotIndex > -1)
              {
                string NewBase;
                if (frmConversionWizard.UseRootNamespace)
                  NewBase = Base.Replace(".Properties.", ".");
                else
                  NewBase = "\"" + Base.Substring(BaseDotIndex + 1);
                int ArgIndex;
                for (ArgIndex = 1; ArgIndex < Args.Length; ArgIndex++)
                  NewBase += ", " + Args[ArgIndex].Trim();
                // The remaining arguments are appended after the new base name, and the whole text
                // between the parentheses is replaced in one step, so no argument positions need
                // to be worked out again.
                int EndParenthesesIndex = strings_CS.parenthesisClosing(line, ParenthesesIndex, strings_CS.inputType.Round);
                strings_CS.InsertCS(ref line, ParenthesesIndex + 1,
                    EndParenthesesIndex - ParenthesesIndex - 1, NewBase);
              }
            }
          }
        }
      }
    }

    if (rootNamespace.Length > 0)
    {
      int GetManifestResourceStreamIndex = strings_CS.InStr(line, ".GetManifestResourceStream(", 0);
      if (GetManifestResourceStreamIndex > -1)
      {
        int LeftParenthesesIndex = line.IndexOf("(", GetManifestResourceStreamIndex);
        // LeftParenthesesIndex + 1 is the opening quote, so the removal starts at + 2 and takes
        // the namespace plus the dot after it.
        if (LeftParenthesesIndex > -1 && line.Substring(LeftParenthesesIndex + 1).StartsWith("\"" + rootNamespace + "."))
          line = line.Remove(LeftParenthesesIndex + 2, rootNamespace.Length + 1);
      }
    }
  }

  /// <summary>
  /// Compares two texts line by line, treating missing lines in the shorter text as null, and stops
  /// at the first index where they differ. It then returns true with both lines in the out
  /// parameters. When all lines match it returns false, and the out parameters hold the last
  /// compared pair, or two empty strings if neither text yields a line.
  /// </summary>
  internal static bool FindFirstDifference(string text1, string text2, out string line1, out string line2)
  {
    line2 = "";
    line1 = "";

    List<string> Lines1 = new List<string>();
    Lines1.AddRange(strings_CS.Split(text1));
    List<string> Lines2 = new List<string>();
    Lines2.AddRange(strings_CS.Split(text2));

    int LineCount = Lines1.Count;
    if (Lines2.Count > LineCount)
      LineCount = Lines2.Count;
    for (int LineIndex = 0; LineIndex < LineCount; LineIndex++)
    {
      // A trailing '\r' is stripped so CRLF and LF line endings are not counted as differences.
      // A line that one text lacks is null, so it differs from any line of the other.
      line2 = LineIndex < Lines2.Count ? Lines2[LineIndex].TrimEnd('\r') : null;
      line1 = LineIndex < Lines1.Count ? Lines1[LineIndex].TrimEnd('\r') : null;
      if (line2 != line1)
        return true;
    }
    return false;
  }

  /// <summary>
  /// Empties the state kept in Members, StylizeCode and GlobalImports, and calls
  /// Instant_VB_CS.Project.initialize, before work on a new set of input.
  /// </summary>
  internal static void Reset()
  {
    Members.ClearAll();
    StylizeCode.ClearDeclared();
    GlobalImports.ClearConfigNamespaces();
    Instant_VB_CS.Project.initialize();
  }

  /// <summary>
  /// Uses trial division by every integer from 2 up to the square root; a divisor is found when the
  /// floating-point quotient equals its floor. Example: 15 has a square root of about 3.87, and
  /// divisor 3 gives 5.0, which equals its floor, so the result is false. 13 is not divided by 2 or
  /// 3, so the result is true. DebuggerHidden keeps the debugger from stepping into the method.
  /// </summary>
  [System.Diagnostics.DebuggerHidden]
  internal static bool IsPrime(int number)
  {
    double SquareRoot = Math.Sqrt(number);
    for (int TrialDivisor = 2; TrialDivisor <= SquareRoot; TrialDivisor++)
    {
      if (Math.Floor(number / (double)TrialDivisor) == number / (double)TrialDivisor)
        return false;
    }
    return true;
  }

  /// <summary>
  /// Inserts ".Chars" between a closing quote and a directly following '(' when that parenthesis is
  /// not inside a string, so "abc"(1) becomes "abc".Chars(1). The insert goes after the match and
  /// the next search starts one position later, so the same quote is not matched again.
  /// </summary>
  internal static void ConvertStringIndexing(ref string line)
  {
    int Index = -1;
    while ((Index = line.IndexOf("\"(", Index + 1)) > -1)
      if (!strings_CS.IsInsideString(line, Index + 1))
        line = line.Insert(Index + 1, ".Chars");
  }

  /// <summary>
  /// Turns + next to a string literal into &amp;, and += before a literal into &amp;=. The
  /// replacements before the loops handle a + written before an opening quote, with the longest
  /// spacing first so that " + \"" is matched before "+\"". The loops handle a + after a closing
  /// quote in four spacings; each checks that the plus is outside a string, then replaces the plus
  /// and its spaces with " &amp; ". Example: a+"x" becomes a &amp; "x", and "x"+b becomes "x" &amp;
  /// b.
  /// </summary>
  internal static void ConvertStringConcatenation(ref string line)
  {
    strings_CS.InsertCS(ref line, " += \"", " &= \"", false);
    strings_CS.InsertCS(ref line, "+= \"", " &= \"", false);
    strings_CS.InsertCS(ref line, " +=\"", " &= \"", false);
    strings_CS.InsertCS(ref line, "+=\"", " &= \"", false);
    strings_CS.InsertCS(ref line, " + \"", " & \"", true);
    strings_CS.InsertCS(ref line, "+ \"", " & \"", true);
    strings_CS.InsertCS(ref line, " +\"", " & \"", true);
    strings_CS.InsertCS(ref line, "+\"", " & \"", true);
    int Index = -1;
    // The plus sits at Index + 2 here, and the three characters starting at Index + 1 are the
    // space, plus and space that " & " replaces.
    while ((Index = line.IndexOf("\" + ", Index + 1)) > -1)
      if (!strings_CS.IsInsideString(line, Index + 2))
        strings_CS.InsertCS(ref line, Index + 1, 3, " & ");
    Index = -1;
    while ((Index = line.IndexOf("\"+ ", Index + 1)) > -1)
      if (!strings_CS.IsInsideString(line, Index + 1))
        strings_CS.InsertCS(ref line, Index + 1, 2, " & ");
    Index = -1;
    while ((Index = line.IndexOf("\" +", Index + 1)) > -1)
      if (!strings_CS.IsInsideString(line, Index + 2))
        strings_CS.InsertCS(ref line, Index + 1, 2, " & ");
    Index = -1;
    while ((Index = line.IndexOf("\"+", Index + 1)) > -1)
      if (!strings_CS.IsInsideString(line, Index + 1))
        strings_CS.InsertCS(ref line, Index + 1, 1, " & ");
  }

  /// <summary>
  /// For each digit from 0 to 9, finds that digit followed by oldSuffix and replaces the suffix
  /// with newSuffix when the digit ends a numeric token. A "U" followed directly by an L in either
  /// case is skipped, leaving that combined suffix to another call. The token from TrailingWord
  /// must not start the line or follow an underscore, and it must either begin with a sign or
  /// follow a non-letter. For newSuffix "D", a sign right after the new suffix gets a space before
  /// it: with oldSuffix "m", x = 2m+y becomes x = 2D +y.
  /// </summary>
  internal static void ReplaceNumericSuffix(ref string line, string oldSuffix, string newSuffix)
  {
    for (int Count = 0; Count <= 9; Count++)
    {
      string SearchFor = Count.ToString() + oldSuffix;
      int Index = -1;
      while ((Index = strings_CS.InStr(line, SearchFor, Index + 1, true, false)) > -1)
      {
        if (!(oldSuffix == "U" && Index + 2 < line.Length &&
            line[Index + 2].ToString().ToUpper() == "L"))
        {
          string Word = strings_CS.TrailingWord(line.Substring(0, Index + 1));
          int WordStartIndex = Index + 1 - Word.Length;
          if (WordStartIndex > 0 && line[WordStartIndex - 1] != '_')
          {
            if (line[WordStartIndex] == '-' || line[WordStartIndex] == '+' || !char.IsLetter(line[WordStartIndex - 1]))
            {
              strings_CS.InsertCS(ref line, Index + 1, oldSuffix.Length, newSuffix);
              if (newSuffix == "D" && Index + 2 < line.Length)
                if (line[Index + 2] == '-' || line[Index + 2] == '+')
                  line = line.Insert(Index + 2, " ");
            }
          }
        }
      }
    }
  }

  /// <summary>
  /// First joins ".ToString() [" into ".ToString()[", so every indexer after ToString has one
  /// spelling. Then the '[' of each such indexer that has a closing partner is replaced with
  /// ".Chars[": x.ToString()[0] becomes x.ToString().Chars[0]. A '[' without a partner is left as
  /// it is.
  /// </summary>
  internal static void ConvertToStringIndexing(ref string line)
  {
    strings_CS.InsertCS(ref line, ".ToString() [", ".ToString()[", true, false, true);
    int Index = -1;
    while ((Index = strings_CS.InStr(line, ".ToString()[", Index + 1, false, true)) > -1)
    {
      int ToStringIndex = Index + ".ToString()".Length;
      int StringIndexEnd = strings_CS.parenthesisClosing(line, ToStringIndex, strings_CS.inputType.Square);
      if (StringIndexEnd > -1)
        strings_CS.InsertCS(ref line, ToStringIndex, 1, ".Chars[");
    }
  }

  private static bool HasNoVBEquivalent(string keyword)
  {
    switch (keyword)
    {
      case "volatile":
      case "checked":
      case "unchecked":
        return true;
      default:
        return false;
    }
  }

  /// <summary>
  /// Rewrites every expr.member, or expr.member() when isProperty is false, into function(expr),
  /// and returns whether anything was rewritten; it also returns false when member does not occur
  /// at all. Example with member "Length", function "Len" and isProperty true: n = s.Length becomes
  /// n = Len(s). A property followed by '(' or '[' is skipped. RevPathTest finds the expression
  /// before the dot and RevInStr finds where it starts, so the whole expr.member text is replaced.
  /// </summary>
  internal static bool ConvertMemberToFunction(ref string line, string member, string function, bool isProperty)
  {
    if (strings_CS.InStr(line, member, 0) == -1)
      return false;

    string Call;
    if (isProperty)
      Call = "." + member;
    else
      Call = "." + member + "()";

    // Joins "member (" into "member(" so the call text matches Call.
    if (!isProperty)
      strings_CS.InsertCS(ref line, member + " (", member + "(", true);
    bool HandleAny = false;
    int Index = -1;
    while (Index + 1 < line.Length && (Index = strings_CS.InStr(line, Call, Index + 1)) > -1)
    {
      if (isProperty)
      {
        switch (strings_CS.MonmediateChar(line, Index + Call.Length))
        {
          case '(':
          case '[':
            continue;
        }
      }
      string Variable = strings_CS.RevPathTest(line, Index, false);
      int StartIndex = strings_CS.RevInStr(line, Variable, Index);
      strings_CS.InsertCS(ref line, StartIndex, Variable.Length +
          Call.Length, function + "(" + Variable + ")");
      HandleAny = true;
    }
    return HandleAny;
  }

  /// <summary>
  /// Inserts the text in z_a555.z_a671 before the method-kind word, chosen from blockType, when the
  /// base type already has members named methodName; nothing happens when the code contains the
  /// text in z_a555.z_a692. The member count comes from Conversion for a qualified base type or
  /// when there are no global imports, and from Members for a known class. Otherwise each imported
  /// namespace is put in front of the base type name in turn, and the search stops at the first one
  /// with a nonzero count.
  /// </summary>
  internal static void AddOverloadsModifiers(ref string code, string methodName, string baseType, StylizeCode.BlockType blockType)
  {
    if (strings_CS.StringIndex(code, z_a555.z_a692, 0) > -1)
      return;

    bool Optimized = false;

    if (baseType.Length > 0)
    {
      int Count = 0;

      bool BaseTypeIsQualified = baseType.IndexOf(".") > -1;
      if (BaseTypeIsQualified || !GlobalImports.HasImports)
        Count = Conversion.GetMemberCount(baseType, methodName, false);
      else if (Members.IsClass(baseType))
        Count = Members.GetOverloadCount(baseType, methodName, false);
      else
      {
        foreach (string NameSpace in GlobalImports.AllImports)
        {
          string FullName = NameSpace + "." + baseType;

          if (Conversion.FrameworkData.IsInheritableType(FullName))
          {
            Count = Conversion.FrameworkData.GetMemberCount(FullName, methodName, false);
            if (Count > 0)
              break;
          }
          else if (Conversion.ReferenceData.IsInheritableType(FullName))
          {
            Count = Conversion.ReferenceData.GetMemberCount(FullName, methodName, false);
            if (Count > 0)
              break;
          }
          else if (Members.IsClass(FullName))
          {
            Count = Members.GetOverloadCount(FullName, methodName, false);
            if (Count > 0)
              break;
          }
        }
      }

      if (Count > 0)
      {
        // When the code also contains the text in z_a555.z_a674, one base member is not enough and
        // at least two are needed; without that text, a single member is enough. Example: a count
        // of 1 with that text present leaves Optimized false, so only the fixed rewrites below
        // apply.
        if (strings_CS.StringIndex(code, z_a555.z_a674, 0) > -1)
        {
          if (Count > 1)
            Optimized = true;
        }
        else
          Optimized = true;
        if (Optimized)
        {
          // For any block type not listed, MethodType is empty and the search text becomes two
          // spaces.
          string MethodType;
          switch (blockType)
          {
            case StylizeCode.BlockType.SubBlock:
              MethodType = z_a555.z_a699;
              break;
            case StylizeCode.BlockType.FunctionBlock:
              MethodType = z_a555.z_a635;
              break;
            case StylizeCode.BlockType.PropertyBlock:
              MethodType = strings_CS.CapitalizeWord(z_a555.z_a679);
              break;
            default:
              MethodType = "";
              break;
          }
          strings_CS.InsertLegal(ref code, " " + MethodType + " ", " " + z_a555.z_a671 + " " + MethodType + " ", false);
        }
      }
      // With a base type but no insertion, a Protected Overrides Dispose still gets Overloads.
      if (!Optimized)
        strings_CS.InsertCS(ref code, "Protected Overrides Sub Dispose",
            "Protected Overrides Overloads Sub Dispose", false);
    }

    // This fallback runs when nothing was inserted, with or without a base type. Known Object
    // members get Overloads: only Equals when the z_a555.z_a674 text is present, otherwise all
    // five names.
    if (!Optimized)
    {
      if (strings_CS.StringIndex(code, z_a555.z_a674, 0) > -1)
        strings_CS.InsertCS(ref code, "Overrides Function Equals",
            "Overrides Overloads Function Equals", false);
      else
      {
        strings_CS.InsertCS(ref code, "Function Equals", "Overloads Function Equals", false);
        strings_CS.InsertCS(ref code, "Function GetHashCode", "Overloads Function GetHashCode", false);
        strings_CS.InsertCS(ref code, "Function GetType", "Overloads Function GetType", false);
        strings_CS.InsertCS(ref code, "Function ReferenceEquals", "Overloads Function ReferenceEquals", false);
        strings_CS.InsertCS(ref code, "Function ToString", "Overloads Function ToString", false);
      }
    }
  }

  /// <summary>
  /// Returns the expression minus one, as text. An integer is computed directly, so "5" gives "4".
  /// Anything else gets " - 1" appended, and a trailing +1 or -1 is folded in: "n + 1" becomes "n",
  /// "n - 1" becomes "n - 2", and "n" becomes "n - 1". TrimEnd removes the space left behind when
  /// "+ 1 - 1" is deleted.
  /// </summary>
  internal static string SubtractOne(string expression)
  {
    expression = expression.Trim();
    if (strings_CS.IsInteger(expression))
      return (strings_CS.ToInteger(expression) - 1).ToString();
    else
    {
      expression += " - 1";
      strings_CS.InsertCS(ref expression, "+ 1 - 1", "", false);
      strings_CS.InsertCS(ref expression, "+1 - 1", "", false);
      strings_CS.InsertCS(ref expression, "- 1 - 1", "- 2", false);
      strings_CS.InsertCS(ref expression, "-1 - 1", "-2", false);
      return expression.TrimEnd();
    }
  }

  /// <summary>
  /// Works like SubtractOne in the other direction: "5" gives "6", "n - 1" gives "n", "n + 1" gives
  /// "n + 2", and "n" gives "n + 1".
  /// </summary>
  internal static string AddOne(string expression)
  {
    expression = expression.Trim();
    if (strings_CS.IsInteger(expression))
      return (strings_CS.ToInteger(expression) + 1).ToString();
    else
    {
      expression += " + 1";
      strings_CS.InsertCS(ref expression, "- 1 + 1", "", false);
      strings_CS.InsertCS(ref expression, "-1 + 1", "", false);
      strings_CS.InsertCS(ref expression, "+ 1 + 1", "+ 2", false);
      strings_CS.InsertCS(ref expression, "+1 + 1", "+2", false);
      return expression.TrimEnd();
    }
  }

  /// <summary>
  /// Rewrites each array creation that follows the text in z_a555.z_a658. After the type name,
  /// including any "(Of ...)" list, a '[' must follow. Each size in the brackets is reduced by one,
  /// because a VB array bound names the highest index: [5] becomes [4], [n] becomes [n - 1] through
  /// SubtractOne, [0] becomes [], and [2, 3] becomes [1, 2]. An empty initializer "{}" is added
  /// after the brackets when none follows. With the short-creation option on, some declarations are
  /// then shortened further.
  /// </summary>
  internal static void ConvertArrayCreations(ref string line)
  {
    int Index = -1;
    while ((Index = strings_CS.StringIndex(line, z_a555.z_a658 + " ", Index + 1)) > -1)
    {
      string Part = line.Substring(Index + z_a555.z_a658.Length + 1);
      string TypeName = strings_CS.FirstWordOf(Part);
      // True when the creation is the right-hand side of an assignment, that is, when the first
      // non-blank character before it is '='.
      bool NextCharacterBelongsToMember = strings_CS.RevLastChar(line, Index - 1) == '=';
      int TypeEndIndex;
      if (Part.Replace(" ", "").StartsWith(TypeName + "(Of"))
      {
        int OfIndex = Part.IndexOf("(Of ");
        int ParenthesesEndIndex = strings_CS.parenthesisClosing(Part, OfIndex, strings_CS.inputType.Round);
        if (ParenthesesEndIndex > -1)
          TypeEndIndex = ParenthesesEndIndex + 1;
        else
          TypeEndIndex = TypeName.Length;
      }
      else
        TypeEndIndex = TypeName.Length;
      if (Part.Substring(TypeEndIndex).StartsWith("[") || Part.Substring(TypeEndIndex).StartsWith(" ["))
      {
        bool AddedAn = false;
        bool ReAddedAn = false;

        int TypeIndexIndex = line.IndexOf("[", Index);
        string TypeIndexes = strings_CS.InputArea(line, TypeIndexIndex, strings_CS.inputType.Square);
        string NewTypeIndexes = "";
        // With empty brackets, no sizes change and no braces are added; only the shortening below
        // can still apply, and only when the creation follows '='.
        if (TypeIndexes.Trim().Length == 0)
        {
          if (NextCharacterBelongsToMember)
            ReAddedAn = true;
        }
        else
        {
          int TypeIndexIndexEnd = CodeBlockHelper.FindClosingSquareBracket(line, TypeIndexIndex);

          // Brackets that end the line get "{}" appended, and after '=' the line is marked for the
          // shortening that moves the bounds. Brackets already followed by '{' keep their
          // initializer, and after '=' the line is marked for the brace-only shortening. Otherwise
          // "{}" is inserted right after the brackets.
          if (TypeIndexIndexEnd + 1 == line.Length)
          {
            line = line + "{}";
            if (NextCharacterBelongsToMember)
              AddedAn = true;
          }
          else if (strings_CS.MonmediateChar(line, TypeIndexIndexEnd + 1) == '{')
          {
            if (NextCharacterBelongsToMember)
              ReAddedAn = true;
          }
          else
            line = line.Insert(TypeIndexIndexEnd + 1, "{}");

          string[] Ranks = strings_CS.split(TypeIndexes, ',');
          for (int Count = 0; Count < Ranks.Length; Count++)
          {
            string Rank = Ranks[Count].Trim();
            string NewRank;
            if (strings_CS.IsInteger(Rank))
            {
              double RankNumber = strings_CS.ToDouble(Rank) - 1;
              if (RankNumber == -1)
                NewRank = "";
              else
                NewRank = RankNumber.ToString();
            }
            else if (Rank.Length > 0)
              NewRank = SubtractOne(Rank);
            else
              NewRank = "";
            if (Count == 0)
              NewTypeIndexes = NewRank;
            else
              NewTypeIndexes += ", " + NewRank;
          }
          // The braces were inserted after the closing bracket, so TypeIndexIndex still points at
          // the opening bracket and the old content length is still correct for this replacement.
          strings_CS.InsertCS(ref line, TypeIndexIndex + 1, TypeIndexes.Length, NewTypeIndexes);
        }

        if (AddedAn || ReAddedAn)
        {
          // Shortening needs the wizard option, a line that starts with the word in z_a555.z_a594
          // or z_a555.z_a693 or counts as unsafe code, and the text in z_a555.z_a574 plus the type
          // name before the '='. A line marked ReAddedAn keeps only its last brace group after "=
          // ". A line marked AddedAn, when the array specifier is not placed after the type, loses
          // the creation, and its bounds go into the first bracket pair before it.
          if (frmConversionWizard.t_bUseShortArrayCreation)
          {
            string FirstWord = strings_CS.FirstWordOf(line);
            if (FirstWord == z_a555.z_a594 || FirstWord == z_a555.z_a693 || Conversion.IsUnsafeCode(line))
            {
              int EqualsIndex = line.LastIndexOf("=", Index);
              if (strings_CS.StringIndex(line.Substring(0, EqualsIndex), z_a555.z_a574 + " " + TypeName, 0) > -1)
              {
                if (ReAddedAn)
                {
                  int LastRightCurly = line.LastIndexOf("}");
                  if (LastRightCurly > -1)
                  {
                    int FirstLeftCurly = strings_CS.RevparenthesisClosing(line, LastRightCurly, strings_CS.inputType.Curly);
                    if (FirstLeftCurly > -1)
                    {
                      string FirstRemoveString = line.Substring(FirstLeftCurly, 1 + LastRightCurly - FirstLeftCurly);
                      line = line.Substring(0, EqualsIndex).TrimEnd() + " = " + FirstRemoveString;
                    }
                  }
                }
                else if (AddedAn && !frmConversionWizard.t_bArraySpecifierAfterType)
                {
                  int FirstLeftSquare = line.IndexOf("[");
                  if (FirstLeftSquare > -1 && FirstLeftSquare < Index)
                  {
                    line = line.Substring(0, EqualsIndex).TrimEnd();
                    int SquaresEndIndex = strings_CS.parenthesisClosing(line, FirstLeftSquare, strings_CS.inputType.Square);
                    if (NewTypeIndexes.Length == 0)
                      NewTypeIndexes = "-1";
                    else if (!strings_CS.ConsistsOf(NewTypeIndexes, ", "))
                    {
                      NewTypeIndexes = NewTypeIndexes.Replace(",", "-1,");
                      NewTypeIndexes += "-1";
                    }
                    strings_CS.InsertCS(ref line, FirstLeftSquare + 1, SquaresEndIndex - FirstLeftSquare - 1, NewTypeIndexes);
                  }
                }
              }
            }
          }
        }
      }
    }
  }

  /// <summary>
  /// Returns the index of the ')' that closes the argument list starting at leftParenthesisIndex,
  /// following any further lists that start directly after it; a start of -1 gives -1. Example: in
  /// f(1)(2) with a start of 1, the first list closes at 3, the '(' at 4 is followed, and 6 is
  /// returned. A space before the next '(' ends the chain.
  /// </summary>
  internal static int GetEndOfArgumentLists(string line, int leftParenthesisIndex)
  {
    if (leftParenthesisIndex == -1)
      return -1;
    int ArgsEndIndex = strings_CS.parenthesisClosing(line, leftParenthesisIndex, strings_CS.inputType.Round);
    bool LoopAgain = true;
    while (LoopAgain)
      if (line.Length > ArgsEndIndex + 1)
        if (line.Substring(ArgsEndIndex + 1, 1) == "(")
          ArgsEndIndex = strings_CS.parenthesisClosing(line, ArgsEndIndex + 1, strings_CS.inputType.Round);
        else
          LoopAgain = false;
      else
        LoopAgain = false;
    return ArgsEndIndex;
  }

  /// <summary>
  /// Splits trailing array brackets off a declarator. "arr[3]" gives name "arr", brackets "[3]" and
  /// true; text that does not end in ']' gives the trimmed text as name, empty brackets and false.
  /// </summary>
  internal static bool SplitArrayBrackets(string declaration, out string name, out string brackets)
  {
    if (declaration.EndsWith("]"))
    {
      int Index = CodeBlockHelper.FindOpeningSquareBracket(declaration, declaration.Length - 1);
      brackets = declaration.Substring(Index);
      name = declaration.Substring(0, Index).Trim();
      return true;
    }
    else
    {
      brackets = "";
      name = declaration.Trim();
      return false;
    }
  }

  /// <summary>
  /// Puts the text in z_a555.z_a569 before methodName where the name is used as a value rather than
  /// called, unless Members lists it as a delegate variable. If the line ends by assigning the
  /// name, plain or after z_a555.z_a653 and a dot, the text goes right after "= ". Otherwise each
  /// occurrence that forms a whole argument, between '(' or ',' and ',' or ')', gets it. This
  /// requires that it is not already present and that the call owning the parentheses is not a
  /// cased VB keyword other than the one in z_a555.z_a588.
  /// </summary>
  internal static void InsertAddressOf(ref string line, string methodName)
  {
    if (Members.IsDelegateVariable(methodName))
      return;

    // "=name" is first spaced to "= name", so the end-of-line test and the insertion at
    // EqualsIndex + 2 see a single form.
    strings_CS.InsertCS(ref line, "=" + methodName, "= " + methodName, false);
    strings_CS.InsertCS(ref line, "=" + z_a555.z_a653 + "." + methodName, "= " + z_a555.z_a653 + "." + methodName, false);
    if (line.EndsWith("= " + methodName) || line.EndsWith("= " + z_a555.z_a653 + "." + methodName))
    {
      int EqualsIndex = line.LastIndexOf("=");
      line = line.Insert(EqualsIndex + 2, z_a555.z_a569 + " ");
    }
    else
    {
      int LineIndex = -1;
      int Index1;
      while ((LineIndex = strings_CS.InStr(line, methodName, LineIndex + 1, false, true)) > -1)
      {
        Index1 = LineIndex;
        // For an occurrence where IsOutsideString is true, processing goes on only when
        // z_a555.z_a653 comes before it. Index1 then moves back to the start of that prefix, so
        // the insertion lands before the prefix.
        if (strings_CS.IsOutsideString(line, LineIndex))
        {
          if (!(strings_CS.LeadingExpression(line.Substring(0, LineIndex - 1)) == z_a555.z_a653))
            continue;
          else
            Index1 = LineIndex - z_a555.z_a653.Length - 1;
        }
        char Right = strings_CS.MonmediateChar(line, LineIndex + methodName.Length);
        if (Right == ',' || Right == ')')
        {
          if (Index1 - 1 > 0)
          {
            char Left = strings_CS.RevLastChar(line, Index1 - 1);
            if (Left == ',' || Left == '(')
              if (strings_CS.isInput(line, LineIndex, strings_CS.inputType.Round) && !line.Substring(0, Index1).TrimEnd().EndsWith(z_a555.z_a569))
              {
                int SomeRelatedMethodIndex = strings_CS.RevOpeningPosition(line, LineIndex, strings_CS.inputType.Round);
                if (SomeRelatedMethodIndex > -1)
                {
                  string SomeRelatedMethod = strings_CS.LeadingExpression(line.Substring(0, SomeRelatedMethodIndex));
                  if (!Conversion.IsCasedVBKeyword(SomeRelatedMethod) || SomeRelatedMethod == z_a555.z_a588)
                  {
                    line = line.Insert(Index1, z_a555.z_a569 + " ");
                    // LineIndex moves past the inserted text, so the next search starts after this
                    // occurrence instead of finding it again.
                    LineIndex = LineIndex + z_a555.z_a569.Length + 1;
                  }
                }
              }
          }
        }
      }
    }
  }

  /// <summary>
  /// Adds the text in z_a555.z_a569 to the arguments of a creation, after the text in
  /// z_a555.z_a658, whose type Conversion.IsEventHandler accepts. The '(' must follow the type name
  /// directly or after one space, and a "(Of ...)" list is skipped to the next '('. A nested
  /// creation that fills the only argument is first reduced to its own argument. One single-word
  /// argument then gets the prefix; with two single-word arguments, the second gets it; other
  /// argument shapes are left alone. Finding no '(' at all ends the method and skips the cleanup
  /// pass at the end.
  /// </summary>
  internal static void AddAddressOfToDelegateCreations(ref string line)
  {
    bool HandleAny = false;
    int Index = -1;
    while ((Index = strings_CS.StringIndex(line, z_a555.z_a658, Index + 1)) > -1)
    {
      int LeftParenthesesIndex = strings_CS.InStr(line, "(", Index);
      if (LeftParenthesesIndex == -1)
        return;
      string Type = strings_CS.FirstWordOf(line.Substring(Index + z_a555.z_a658.Length));
      // Holds the position just after the type name, where a directly attached '(' would sit.
      int RightParenthesesIndex = Index + z_a555.z_a658.Length + 1 + Type.Length;
      if (LeftParenthesesIndex == RightParenthesesIndex || LeftParenthesesIndex == 1 + RightParenthesesIndex)
      {
        if (line.Substring(LeftParenthesesIndex).StartsWith("(Of "))
        {
          int NewRightParenthesesIndex = strings_CS.parenthesisClosing(line, LeftParenthesesIndex, strings_CS.inputType.Round);
          LeftParenthesesIndex = strings_CS.InStr(line, "(", NewRightParenthesesIndex);
          if (LeftParenthesesIndex == -1)
            return;
        }
        string QualifiedType = strings_CS.LastWordOf(Type);
        if (Conversion.IsEventHandler(QualifiedType))
        {
          string CreationArgs = strings_CS.InputArea(line, LeftParenthesesIndex, strings_CS.inputType.Round);
          if (CreationArgs.Trim().Length > 0)
          {
            string[] Args = strings_CS.split(CreationArgs, ',');
            if (Args.Length == 1 && strings_CS.StartsWith(Args[0].TrimStart(), z_a555.z_a658 + " ") && Args[0].TrimEnd().EndsWith(")"))
            {
              int LeftParenthesesIndex1 = Args[0].IndexOf("(");
              if (strings_CS.parenthesisClosing(Args[0], LeftParenthesesIndex1, strings_CS.inputType.Round) == Args[0].TrimEnd().Length - 1)
              {
                Args[0] = Args[0].Substring(LeftParenthesesIndex1 + 1).TrimEnd(')', ' ');
                int RightParenthesesIndex1 = strings_CS.parenthesisClosing(line, LeftParenthesesIndex, strings_CS.inputType.Round);
                strings_CS.InsertCS(ref line, LeftParenthesesIndex + 1, RightParenthesesIndex1 - LeftParenthesesIndex - 1, Args[0]);
              }
            }
            if (Args.Length == 1 && Args[0].Trim().IndexOf(" ") == -1)
            {
              line = line.Insert(LeftParenthesesIndex + 1, z_a555.z_a569 + " ");
              HandleAny = true;
            }
            else if (Args.Length == 2 && Args[0].Trim().IndexOf(" ") == -1 && Args[1].Trim().IndexOf(" ") == -1)
            {
              string NewArgs = Args[0].Trim() + ", " + z_a555.z_a569 + " " +
                  Args[1].Trim();
              strings_CS.InsertCS(ref line, LeftParenthesesIndex + 1, CreationArgs.Length, NewArgs);
              HandleAny = true;
            }
          }
        }
      }
    }

    // A "((AddressOf" whose partner closes as "))" loses its outer pair of parentheses. The later
    // character is removed first, so AddressOfIndex still points at the right place for the second
    // removal.
    if (HandleAny)
    {
      int AddressOfIndex = -1;
      while ((AddressOfIndex = strings_CS.InStr(line, "((AddressOf", AddressOfIndex + 1)) > -1)
      {
        int AddressOfRightParenthesisIndex =
            strings_CS.parenthesisClosing(line, AddressOfIndex, strings_CS.inputType.Round);
        if (line.Substring(AddressOfRightParenthesisIndex - 1, 2) == "))")
        {
          line = line.Remove(AddressOfRightParenthesisIndex, 1);
          line = line.Remove(AddressOfIndex, 1);
        }
      }
    }
  }

  /// <summary>
  /// Splits a C# declaration into modifiers, VB type, array brackets, variable names and their
  /// initializers. It returns false when there is no type word, when the type is followed by
  /// neither a space nor '[', or when a variable name is empty; in that last case names may already
  /// hold earlier entries. Every out parameter is set first, so each has a value on any return.
  /// Example: "int a = 1, b" gives the type from Conversion.GetVBTypeName("int"), names a and b,
  /// initializers " = 1" and "", and hasInitializers true.
  /// </summary>
  internal static bool ParseDeclaration(string declaration, bool allowModifiers, out string modifiers, out string type, out string arrayBrackets, out List<string> names, out bool hasInitializers, out List<string> initializers, out bool isGeneric, out string typeArguments)
  {
    modifiers = "";
    type = "";
    arrayBrackets = "";
    names = new List<string>();
    initializers = new List<string>();
    hasInitializers = false;
    typeArguments = "";
    isGeneric = false;

    declaration = declaration.Trim();

    bool HasConst;
    // The text in z_a555.z_a583 is looked for as a word. When found, it is capitalised in place,
    // and HasConst later limits the unsigned-type handling to that case.
    if (strings_CS.StringIndex(declaration, z_a555.z_a583, 0, false, true) > -1)
    {
      HasConst = true;
      strings_CS.InsertLegal(ref declaration, z_a555.z_a583, strings_CS.CapitalizeWord(z_a555.z_a583), false);
    }
    else
      HasConst = false;

    if (allowModifiers)
    {
      int SpaceIndex;
      while ((SpaceIndex = strings_CS.InStr(declaration, " ", 0)) > -1)
      {
        string Keyword = declaration.Substring(0, SpaceIndex);
        if (Keyword == z_a555.z_a717 || Keyword == z_a555.z_a715 ||
            Keyword == z_a555.z_a633 || Keyword == z_a555.z_a716 || Keyword == z_a555.z_a718 ||
            Keyword == strings_CS.CapitalizeWord(z_a555.z_a583) || Keyword == z_a555.z_a693 || Keyword == z_a555.z_a692 || Keyword == z_a555.z_a594)
        {
          if (modifiers.Length == 0)
            modifiers = Keyword;
          else
            modifiers += " " + Keyword;
          declaration = declaration.Substring(Keyword.Length + 1);
        }
        else if (HasNoVBEquivalent(Keyword))
        {
          comment_tag.AddErrorComment(comment_tag.Type.ToDo, "There is no VB.NET equivalent to '" + Keyword + "':");
          comment_tag.AddFirstComment();
          declaration = declaration.Substring(Keyword.Length + 1);
        }
        else
          break;
      }
    }
    else
    {
      int SpaceIndex;
      while ((SpaceIndex = strings_CS.InStr(declaration, " ", 0)) > -1)
      {
        string Keyword = declaration.Substring(0, SpaceIndex);
        if (Keyword == strings_CS.CapitalizeWord(z_a555.z_a583))
        {
          if (modifiers.Length == 0)
            modifiers = Keyword;
          else
            modifiers += " " + Keyword;
          declaration = declaration.Substring(Keyword.Length + 1);
        }
        else if (HasNoVBEquivalent(Keyword))
        {
          comment_tag.AddErrorComment(comment_tag.Type.ToDo, "There is no VB.NET equivalent to '" + Keyword + "':");
          comment_tag.AddFirstComment();
          declaration = declaration.Substring(Keyword.Length + 1);
        }
        else
          break;
      }
    }

    string Type = strings_CS.FirstWordOf(declaration);
    if (Type.Length == 0)
      return false;
    string Remainder = declaration.Substring(Type.Length);

    // A list starting with "(Of" after the type, located again with the z_a555.z_a666 word, is cut
    // out of Remainder into typeArguments together with its parentheses. A ".Name" directly after
    // it is appended to typeArguments and removed from Remainder as well.
    if (Remainder.Replace(" ", "").StartsWith("(Of"))
    {
      int ParenthesesStartIndex = strings_CS.InStr(Remainder, "(" + z_a555.z_a666 + " ", 0);
      if (ParenthesesStartIndex > -1)
      {
        int ParenthesesEndIndex = strings_CS.parenthesisClosing(Remainder, ParenthesesStartIndex, strings_CS.inputType.Round);
        typeArguments = "(" + strings_CS.InputArea(Remainder, ParenthesesStartIndex, strings_CS.inputType.Round) + ")";
        isGeneric = true;
        if (Remainder.Length > ParenthesesEndIndex + 1 && Remainder[ParenthesesEndIndex + 1] == '.')
        {
          string NameOfType = strings_CS.FirstWordOf(Remainder.Substring(ParenthesesEndIndex + 2));
          typeArguments += "." + NameOfType;
          Remainder = Remainder.Remove(ParenthesesEndIndex + 1, NameOfType.Length + 1);
        }
        Remainder = Remainder.Remove(ParenthesesStartIndex, 1 + ParenthesesEndIndex - ParenthesesStartIndex);
      }
      else
        typeArguments = "";
    }

    // Brackets directly after the type go to arrayBrackets. Without them the remainder must start
    // with a space, so a type joined to other characters gives false.
    if (Remainder.TrimStart().StartsWith("["))
    {
      int IndexRangeStartIndex = Remainder.IndexOf("[");
      int IndexRangeEndIndex = CodeBlockHelper.FindClosingSquareBracket(Remainder, IndexRangeStartIndex);
      if (IndexRangeEndIndex > -1)
      {
        arrayBrackets = Remainder.Substring(IndexRangeStartIndex, 1 + IndexRangeEndIndex - IndexRangeStartIndex);
        Remainder = Remainder.Substring(IndexRangeEndIndex + 1);
      }
    }
    else if (!Remainder.StartsWith(" "))
      return false;

    type = Conversion.GetVBTypeName(Type);

    bool ConstantChanged = false;
    // Without unsigned-type support, an unsigned constant type is narrowed to the signed VB type
    // of the same size, with a Note. ConstantChanged later turns matching unsigned casts in the
    // initializer into signed ones.
    if (HasConst && !Conversion.SupportsUnsignedTypes)
    {
      if (type == "System.UInt16")
      {
        comment_tag.AddErrorComment(comment_tag.Type.Note, "Constants in VB.NET must be of instrinsic or enumerated type, so the following constant was changed to Short:");
        ConstantChanged = true;
        type = "Short";
      }
      else if (type == "System.UInt32")
      {
        comment_tag.AddErrorComment(comment_tag.Type.Note, "Constants in VB.NET must be of instrinsic or enumerated type, so the following constant was changed to Integer:");
        ConstantChanged = true;
        type = "Integer";
      }
      else if (type == "System.UInt64")
      {
        comment_tag.AddErrorComment(comment_tag.Type.Note, "Constants in VB.NET must be of instrinsic or enumerated type, so the following constant was changed to Long:");
        ConstantChanged = true;
        type = "Long";
      }
    }

    string[] Variables;
    // For a type equal to the text in z_a555.z_a711, the whole remainder is one variable and is
    // not split at commas.
    if (type == z_a555.z_a711)
      Variables = new string[] { Remainder };
    else
      Variables = strings_CS.split(Remainder, ',');
    for (int Count = 0; Count < Variables.Length; Count++)
    {
      string Variable = Variables[Count].Trim();
      string Name = strings_CS.LeadingWord(Variable);
      if (Name.Length == 0)
        return false;
      names.Add(Name);
      // Expression is the text after the name, so an initializer keeps its leading space and its
      // '='.
      string Expression = Variable.Trim().Substring(Name.Length);
      if (Expression.Trim().StartsWith("="))
      {
        string ToyRemainder = Expression;

        if (ConstantChanged)
        {
          strings_CS.InsertCS(ref ToyRemainder, "(ushort)", "(short)", false);
          strings_CS.InsertCS(ref ToyRemainder, "(System.UInt16)", "(short)", false);
          strings_CS.InsertCS(ref ToyRemainder, "(uint)", "(int)", false);
          strings_CS.InsertCS(ref ToyRemainder, "(System.UInt32)", "(int)", false);
          strings_CS.InsertCS(ref ToyRemainder, "(ulong)", "(long)", false);
          strings_CS.InsertCS(ref ToyRemainder, "(System.UInt64)", "(long)", false);
        }
        else if (type == "UShort" || type == "System.UInt16" || type == "UInt16" ||
            type == "UInteger" || type == "System.UInt32" || type == "UInt32" ||
            type == "ULong" || type == "System.UInt64" || type == "UInt64")
        {
          // For an unsigned variable, the initializer is converted by
          // Members.ConvertUnsignedAssignments on a temporary "name = value" text, and the name is
          // cut off again afterwards.
          string NewCode = Name + ToyRemainder;
          Members.ConvertUnsignedAssignments(ref NewCode, Name, type, Members.VariableScope.Local);
          ToyRemainder = NewCode.Substring(Name.Length);
        }

        // initializers stays parallel to names, with an empty entry for each variable that has no
        // initializer.
        initializers.Add(ToyRemainder);
        hasInitializers = true;
      }
      else
        initializers.Add("");
    }

    QualifyTypeNames(ref type, true);

    return true;
  }

  /// <summary>
  /// With isTypeName, the whole text is treated as a type name, so each short name is replaced
  /// wherever InsertLegal finds it. Otherwise a short name is replaced only before a dot or after
  /// "As " or "Is ", where a type name appears in VB statement text. Example: "As Enum" becomes "As
  /// System.Enum".
  /// </summary>
  internal static void QualifyTypeNames(ref string text, bool isTypeName)
  {
    foreach (TypeReplacement Replacement in typeReplacements)
    {
      if (isTypeName)
        strings_CS.InsertLegal(ref text, Replacement.ShortName, Replacement.FullName, true, false, true);
      else
      {
        strings_CS.InsertLegal(ref text, Replacement.ShortName + ".", Replacement.FullName + ".", true, false, true);
        strings_CS.InsertLegal(ref text, "As " + Replacement.ShortName, "As " + Replacement.FullName, true, false, true);
        strings_CS.InsertLegal(ref text, "Is " + Replacement.ShortName, "Is " + Replacement.FullName, true, false, true);
      }
    }
  }

  /// <summary>
  /// True only for text that starts with "&amp;H", is longer than that prefix, and has a non-hex
  /// character after it. "&amp;H1F" gives false and "&amp;H1G" gives true; "&amp;H" alone, or text
  /// without the prefix, gives false.
  /// </summary>
  internal static bool IsInvalidHexLiteral(string literal)
  {
    if (strings_CS.StartsWith(literal, "&H", true, false) && literal.Length > 2)
      if (strings_CS.ConsistsOf(literal.Substring(2), "0123456789abcdefABCDEF"))
        return false;
      else
        return true;
    else
      return false;
  }

  internal static void RemoveCheckedKeywords(ref string line)
  {
    if (strings_CS.StringIndex(line, "checked(", 0, false, true) > -1)
    {
      comment_tag.AddErrorComment(comment_tag.Type.ToDo, "There is no VB.NET equivalent to 'checked':");
      comment_tag.AddFirstComment();
      strings_CS.InsertLegal(ref line, "checked(", "(", true, false, true);
    }
    if (strings_CS.StringIndex(line, "unchecked(", 0, false, true) > -1)
    {
      comment_tag.AddErrorComment(comment_tag.Type.ToDo, "There is no VB.NET equivalent to 'unchecked':");
      comment_tag.AddFirstComment();
      strings_CS.InsertLegal(ref line, "unchecked(", "(", true, false, true);
    }
  }

  /// <summary>
  /// "name=" gets a space on each side, then a doubled space after the '=' is reduced. "x=1"
  /// becomes "x = 1"; "x= 1" first becomes "x =  1" and then "x = 1".
  /// </summary>
  internal static void AddSpacesAroundAssignment(ref string line, string name)
  {
    strings_CS.InsertCS(ref line, name + "=", name + " = ", true);
    strings_CS.InsertCS(ref line, name + " =  ", name + " = ", true);
  }

  /// <summary>
  /// Removes the spaces around '=' after name in all three spacings: "x = 1", "x =1" and "x= 1"
  /// each become "x=1".
  /// </summary>
  internal static void RemoveSpacesAroundAssignment(ref string line, string name)
  {
    strings_CS.InsertCS(ref line, name + " = ", name + "=", true);
    strings_CS.InsertCS(ref line, name + " =", name + "=", true);
    strings_CS.InsertCS(ref line, name + "= ", name + "=", true);
  }

  /// <summary>
  /// Returns the last expression of text and keeps a trailing indexer with it. For "a + b[i]", the
  /// result is the leading expression of "a + b" followed by "[i]", and one space before the '[' is
  /// kept. After trailing spaces are trimmed, text must still contain a character, because its last
  /// character is read directly.
  /// </summary>
  internal static string GetLastExpression(string text)
  {
    text = text.TrimEnd(' ');
    if (text[text.Length - 1] == ']')
    {
      int Index = CodeBlockHelper.FindOpeningSquareBracket(text, text.Length - 1);
      string Space1 = "";
      if (text[Index - 1] == ' ')
        Space1 = " ";
      string FirstPart = strings_CS.LeadingExpression(text.Substring(0, Index));
      string SecondPart = text.Substring(Index);
      return FirstPart + Space1 + SecondPart;
    }
    else
      return strings_CS.LeadingExpression(text);
  }

  /// <summary>
  /// Splits a += event subscription into the event name and the handler; both stay empty when the
  /// line matches no recognised form. For a creation after +=, the event name is the text before +=
  /// with the z_a555.z_a653 and z_a555.z_a656 dotted prefixes removed. The handler is the argument
  /// of the first '(' after +=.
  /// </summary>
  internal static void ParseEventSubscription(string line, out string eventName, out string handler, out bool isLambda)
  {
    eventName = "";
    handler = "";
    isLambda = false;
    int PlusEqualsIndex = strings_CS.InStr(line, "+= " + z_a555.z_a658, 0);
    if (PlusEqualsIndex == -1)
      PlusEqualsIndex = strings_CS.InStr(line, "+=" + z_a555.z_a658, 0);
    if (PlusEqualsIndex > -1)
    {
      eventName = line.Substring(0, PlusEqualsIndex).Trim();
      strings_CS.InsertLegal(ref eventName, z_a555.z_a653 + ".", "", false);
      strings_CS.InsertLegal(ref eventName, z_a555.z_a656 + ".", "", false);
      int ParenthesesStartIndex = line.IndexOf("(", PlusEqualsIndex + 1);
      if (ParenthesesStartIndex > -1)
      {
        // The "(Of ...)" list of a generic creation is skipped, so the handler is read from the
        // argument list that follows it.
        if (line.Substring(ParenthesesStartIndex).StartsWith("(Of "))
        {
          int ParenthesesEndIndex = strings_CS.parenthesisClosing(line, ParenthesesStartIndex, strings_CS.inputType.Round);
          if (ParenthesesEndIndex > -1)
            ParenthesesStartIndex = line.IndexOf("(", ParenthesesEndIndex + 1);
        }
        if (ParenthesesStartIndex > -1)
        {
          handler = strings_CS.InputArea(line, ParenthesesStartIndex, strings_CS.inputType.Round).Trim();
          strings_CS.InsertLegal(ref handler, z_a555.z_a653 + ".", "", false);
          return;
        }
      }
    }
    else
    {
      PlusEqualsIndex = strings_CS.InStr(line, "+=", 0);
      if (PlusEqualsIndex > -1 && PlusEqualsIndex + 2 < line.Length)
      {
        // Remainder is the trimmed text after +=, so the prefix checks below see no leading
        // blanks.
        string Remainder = line.Substring(PlusEqualsIndex + 2).Trim();
        // Without a creation expression, the handler is read either as a prefixed anonymous method
        // name, as a lambda when the text starts with z_a555.z_a635, or as a single word accepted
        // by Members.IsEventHandler.
        if (Remainder.StartsWith(z_a555.z_a569 + " AnonymousMethod"))
        {
          eventName = line.Substring(0, PlusEqualsIndex).Trim();
          handler = strings_CS.FirstWordOf(Remainder.Substring(
              z_a555.z_a569.Length));
          strings_CS.InsertLegal(ref handler, z_a555.z_a653 + ".", "", false);
        }
        else if (strings_CS.StartsWith(Remainder, z_a555.z_a635))
        {
          isLambda = true;
          eventName = line.Substring(0, PlusEqualsIndex).Trim();
          handler = Remainder;
        }
        else
        {
          string Type = strings_CS.FirstWordOf(Remainder);
          if (Members.IsEventHandler(Type))
          {
            eventName = line.Substring(0, PlusEqualsIndex).Trim();
            handler = Type;
            strings_CS.InsertLegal(ref handler, z_a555.z_a653 + ".", "", false);
          }
        }
      }
    }
  }

  /// <summary>
  /// Parses -= the same way ParseEventSubscription parses +=, but without the lambda form; both
  /// outputs stay empty when nothing matches.
  /// </summary>
  internal static void ParseEventUnsubscription(string line, out string eventName, out string handler)
  {
    eventName = "";
    handler = "";
    int MinusEqualsIndex = strings_CS.InStr(line, "-= " + z_a555.z_a658, 0);
    if (MinusEqualsIndex == -1)
      MinusEqualsIndex = strings_CS.InStr(line, "-=" + z_a555.z_a658, 0);
    if (MinusEqualsIndex > -1)
    {
      eventName = line.Substring(0, MinusEqualsIndex).Trim();
      strings_CS.InsertLegal(ref eventName, z_a555.z_a653 + ".", "", false);
      strings_CS.InsertLegal(ref eventName, z_a555.z_a656 + ".", "", false);
      int ParenthesesStartIndex = line.IndexOf("(", MinusEqualsIndex + 1);
      if (ParenthesesStartIndex > -1)
      {
        if (line.Substring(ParenthesesStartIndex).StartsWith("(Of "))
        {
          int ParenthesesEndIndex = strings_CS.parenthesisClosing(line, ParenthesesStartIndex, strings_CS.inputType.Round);
          if (ParenthesesEndIndex > -1)
            ParenthesesStartIndex = line.IndexOf("(", ParenthesesEndIndex + 1);
        }
        if (ParenthesesStartIndex > -1)
        {
          handler = strings_CS.InputArea(line, ParenthesesStartIndex, strings_CS.inputType.Round).Trim();
          strings_CS.InsertLegal(ref handler, z_a555.z_a653 + ".", "", false);
        }
      }
    }
    else
    {
      MinusEqualsIndex = strings_CS.InStr(line, "-=", 0);
      if (MinusEqualsIndex > -1 && MinusEqualsIndex + 2 < line.Length)
      {
        string Remainder = line.Substring(MinusEqualsIndex + 2).Trim();
        if (Remainder.StartsWith(z_a555.z_a569 + " AnonymousMethod"))
        {
          eventName = line.Substring(0, MinusEqualsIndex).Trim();
          handler = strings_CS.FirstWordOf(Remainder.Substring(z_a555.z_a569.Length));
          strings_CS.InsertLegal(ref handler, z_a555.z_a653 + ".", "", false);
        }
        else
        {
          string Type = strings_CS.FirstWordOf(Remainder);
          if (Members.IsEventHandler(Type))
          {
            eventName = line.Substring(0, MinusEqualsIndex).Trim();
            handler = Type;
            strings_CS.InsertLegal(ref handler, z_a555.z_a653 + ".", "", false);
          }
        }
      }
    }
  }

  /// <summary>
  /// Tells whether the value of expression may change in the lines after lineIndex. An expression
  /// ending in ".Count" is treated as a list count: it changes when a line starts with a call to
  /// Add, Insert, Remove, RemoveAt, Clear, AddRange or RemoveRange on that object. Any other
  /// expression changes when a line starts with an assignment, += or -= to it. Blank lines and
  /// lines starting with an apostrophe are skipped.
  /// </summary>
  internal static bool IsModifiedLater(List<string> lines, string expression, int lineIndex)
  {
    bool IsVBArray = strings_CS.EndsWith(expression, ".Count");
    string Object;
    if (IsVBArray)
      Object = expression.Substring(0, expression.Length - ".Count".Length);
    else
      Object = "";
    int OpenCurlyCount = 0;
    for (int Count = lineIndex + 1; Count < lines.Count; Count++)
    {
      string Line = lines[Count].Trim();
      if (Line.Length > 0 && !Line.StartsWith("'"))
      {
        // A line that holds only "{" raises the depth, and a block end lowers it. The block end
        // that brings the depth from one back to zero ends the scan with false; this is the close
        // of the first block opened after the start line. A block end met at depth zero only makes
        // the depth negative, and the scan goes on.
        if (Line == "{")
          OpenCurlyCount++;
        else if (CodeBlockHelper.IsBlockEnd(Line))
        {
          if (OpenCurlyCount == 1)
            return false;
          OpenCurlyCount--;
        }

        if (IsVBArray)
        {
          if (strings_CS.StartsWith(Line, Object + ".Add(") || strings_CS.StartsWith(Line, Object +
              ".Insert(") || strings_CS.StartsWith(Line, Object + ".Remove(") ||
              strings_CS.StartsWith(Line, Object + ".RemoveAt(") || strings_CS.StartsWith(Line, Object + ".Clear(") ||
              strings_CS.StartsWith(Line, Object + ".AddRange(") || strings_CS.StartsWith(Line, Object + ".RemoveRange("))
            return true;
        }
        else
        {
          if (strings_CS.StartsWith(Line, expression + " =") || strings_CS.StartsWith(Line, expression + "=") ||
              strings_CS.StartsWith(Line, expression + " +=") || strings_CS.StartsWith(Line, expression + "+=") ||
              strings_CS.StartsWith(Line, expression + " -=") || strings_CS.StartsWith(Line, expression + "-="))
            return true;
        }
      }
    }
    return false;
  }

  /// <summary>
  /// Maps a block kind to the VB end text held in z_a555, with several kinds sharing one text;
  /// kinds not listed give "". CloseBlocks uses it only when the open block carries no EndKeyword
  /// of its own.
  /// </summary>
  private static string GetBlockEndKeyword(StylizeCode.BlockType blockType)
  {
    switch (blockType)
    {
      case StylizeCode.BlockType.IfBlock:
      case StylizeCode.BlockType.ElseIfBlock:
      case StylizeCode.BlockType.ElseBlock:
        return z_a555.z_a606;
      case StylizeCode.BlockType.SwitchBlock:
        return z_a555.z_a612;
      case StylizeCode.BlockType.ForBlock:
      case StylizeCode.BlockType.ForEachBlock:
        return z_a555.z_a659;
      case StylizeCode.BlockType.WhileBlock:
        // The end text for a while block depends on the wizard's do-while option.
        if (frmConversionWizard.t_bUseDoWhile)
          return z_a555.z_a652;
        else
          return z_a555.z_a619;
      case StylizeCode.BlockType.SubBlock:
        return z_a555.z_a614;
      case StylizeCode.BlockType.FunctionBlock:
        return z_a555.z_a604;
      case StylizeCode.BlockType.PropertyBlock:
        return z_a555.z_a610;
      case StylizeCode.BlockType.OperatorBlock:
        return z_a555.z_a609;
      case StylizeCode.BlockType.GetBlock:
        return z_a555.z_a605;
      case StylizeCode.BlockType.SetBlock:
        return z_a555.z_a613;
      case StylizeCode.BlockType.ExplicitEventBlock:
        return z_a555.z_a603;
      case StylizeCode.BlockType.EventAddHandlerBlock:
        return z_a555.z_a600;
      case StylizeCode.BlockType.EventRemoveHandlerBlock:
        return z_a555.z_a611;
      case StylizeCode.BlockType.TryBlock:
      case StylizeCode.BlockType.CatchBlock:
      case StylizeCode.BlockType.FinallyBlock:
        return z_a555.z_a617;
      case StylizeCode.BlockType.NamespaceBlock:
        return z_a555.z_a608;
      case StylizeCode.BlockType.ClassBlock:
        return z_a555.z_a601;
      case StylizeCode.BlockType.StructBlock:
        return z_a555.z_a615;
      case StylizeCode.BlockType.EnumBlock:
        return z_a555.z_a602;
      case StylizeCode.BlockType.InterfaceBlock:
        return z_a555.z_a607;
      case StylizeCode.BlockType.LockBlock:
        return z_a555.z_a616;
      case StylizeCode.BlockType.UsingBlock:
        // A using block gets an end keyword only when Conversion.SupportsUnsignedTypes is set.
        if (Conversion.SupportsUnsignedTypes)
          return z_a555.z_a618;
        else
          return "";
      default:
        return "";
    }
  }

  /// <summary>
  /// Turns each character into one digit: 'o' gives 1, '.' gives 5 and any other character gives 0.
  /// So "o.x" yields "150", and the result always has as many digits as the pattern has characters.
  /// </summary>
  private static string DecodeNumber(string pattern)
  {
    string Result = "";

    char[] Chars = pattern.ToCharArray(0, pattern.Length);
    for (int Index = 0; Index < Chars.Length; Index++)
      if (Chars[Index] == 'o')
        Result += "1";
      else if (Chars[Index] == '.')
        Result += "5";
      else
        Result += "0";

    return Result;
  }

  /// <summary>
  /// Closes blocks at a block end. The top block is always popped, and after it any further blocks
  /// whose state is WaitingForStatement. Each popped block becomes a ClosedBlock in closedBlocks,
  /// innermost first, carrying its Tag and AddedLines, plus its indent and end text when an end
  /// statement is needed. isBraceClose applies only to the first popped block. Each
  /// EvaluateBlockEnd call overwrites the closed flags, so after a cascade they describe the last
  /// block popped. An empty stack returns with an empty queue and all flags false.
  /// </summary>
  internal static void CloseBlocks(Stack<StylizeCode.OpenBlock> openBlocks, List<string> lines, int lineIndex, bool isBraceClose, Queue<StylizeCode.ClosedBlock> closedBlocks, out bool closedClass, out bool closedStruct, out bool closedMethod, out bool closedInterface, out bool closedNamespace, out bool closedEvent, ref bool inEnum, ref bool inInterface, ref bool inProperty)
  {
    closedClass = false;
    closedStruct = false;
    closedMethod = false;
    closedInterface = false;
    closedNamespace = false;
    closedEvent = false;

    bool First = true;

    // The queue is cleared first, so it holds only the results of this call.
    closedBlocks.Clear();
    while (true)
    {
      if (openBlocks.Count == 0)
        return;
      if (First || openBlocks.Peek().State == StylizeCode.BlockState.WaitingForStatement)
      {
        StylizeCode.ClosedBlock Block = new StylizeCode.ClosedBlock();
        closedBlocks.Enqueue(Block);
        StylizeCode.OpenBlock BlockEnd = openBlocks.Pop();

        bool NeedsCodeBody;
        EvaluateBlockEnd(BlockEnd, lines, lineIndex, First && isBraceClose, out NeedsCodeBody, out closedClass, out closedStruct,
            out closedMethod, out closedInterface, out closedNamespace, out closedEvent, ref inEnum, ref inInterface, ref inProperty);
        if (NeedsCodeBody)
        {
          Block.NeedsEndStatement = true;
          string BlockType = "";
          // An EndKeyword stored on the open block takes precedence over the one derived from its
          // kind. If neither exists, NeedsEndStatement is still true but EndStatement is not set.
          if (BlockEnd.EndKeyword.Length > 0)
            BlockType = BlockEnd.EndKeyword;
          else
            BlockType = GetBlockEndKeyword(BlockEnd.Kind);
          if (BlockType.Length > 0)
            Block.EndStatement = BlockEnd.Indent + BlockType;
        }

        Block.Tag = BlockEnd.Tag;
        Block.AddedLines = BlockEnd.AddedLines;

        // A block that needed no end statement stops the cascade, unless it is one of the listed
        // kinds, which let the next waiting block close as well. A block that needed one always
        // lets the cascade continue.
        if (!(NeedsCodeBody || BlockEnd.Kind == StylizeCode.BlockType.DoWhileBlock ||
            BlockEnd.Kind == StylizeCode.BlockType.CheckedBlock || BlockEnd.Kind == StylizeCode.BlockType.UncheckedBlock ||
            BlockEnd.Kind == StylizeCode.BlockType.FixedBlock || BlockEnd.Kind == StylizeCode.BlockType.Block ||
            BlockEnd.Kind == StylizeCode.BlockType.UnsafeBlock || BlockEnd.Kind == StylizeCode.BlockType.UsingBlock))
          break;
        First = false;
      }
      else
        break;
    }
  }

  /// <summary>
  /// Rewrites each verbatim string, an '@' followed by a quote outside a quotation, by removing the
  /// '@'. If the closing quote is not on this line, the following lines are appended one at a time,
  /// joined by a quote, " + ControlChars.CrLf + " and a quote. Each appended line is overwritten
  /// with IgnoreLineMarker, until a closing quote turns up. Backslashes inside the string are then
  /// doubled, so that ConvertEscapeSequences, which turns a doubled backslash into one, gives back
  /// the same characters.
  /// </summary>
  internal static void ConvertVerbatimStrings(ref string line, List<string> lines, int lineIndex)
  {
    // LineIndex is the next line to append from. It moves past the consumed lines, so a later
    // verbatim string on the merged line continues from there.
    int LineIndex = lineIndex + 1;

    // Starting at -2 makes the first search begin at position 0.
    int Index = -2;
    while ((Index = line.IndexOf("@\"", Index + 2)) > -1)
    {
      if (strings_CS.inQuotation(line, Index))
        continue;

      line = line.Remove(Index, 1);

      int Index1;

      if (Index + 1 < line.Length)
        Index1 = SourceCleanup.FindClosingQuote(line, Index + 1);
      else
        Index1 = -1;

      if (Index1 == -1)
      {
        for (int Count = LineIndex; Count < lines.Count; Count++)
        {
          int TempIndex = line.Length - 1;
          line += "\" + ControlChars.CrLf + \"" + lines[Count].TrimEnd('\r');
          lines[Count] = IgnoreLineMarker;
          // The closing quote is searched for only in the newly appended part, starting after the
          // inserted joiner.
          Index1 = SourceCleanup.FindClosingQuote(line, TempIndex + 1 + "\" + ControlChars.CrLf + \"".Length);

          if (Index1 > -1)
          {
            LineIndex = Count + 1;
            break;
          }
        }
      }

      if (Index1 > -1)
      {
        // The first search begins at Index2 + 2, one past the opening quote. Each doubling adds a
        // character, so the closing quote index moves up by one, and the next search skips the
        // pair just written.
        int Index2 = Index - 1;
        while (Index2 + 2 < line.Length && (Index2 = line.IndexOf("\\", Index2 + 2)) > -1)
        {
          if (Index2 > Index1)
            break;
          strings_CS.InsertCS(ref line, Index2, 1, "\\\\");
          Index1++;
        }
      }
    }

    // An empty appended line leaves + "" + in the joined text; it is collapsed to a single +.
    strings_CS.InsertCS(ref line, "+ \"\" +", "+", true, false, true);
  }

  /// <summary>
  /// Splits a string literal around an escape, so the replacement stands between concatenations. A
  /// quote right before the escape, unless it is the second of a doubled quote, is removed instead
  /// of adding a closing quote. A quote right after the escape is removed instead of adding an
  /// opening one. Example: "a\r\nb" becomes "a" + Constants.vbCrLf + "b", while a literal that
  /// holds only the escape becomes the bare replacement. index moves back when the leading quote is
  /// removed, so the caller's position stays on the replacement.
  /// </summary>
  private static void ReplaceEscapeSequence(ref string text, ref int index, int length, string replacement)
  {
    string FirstConcat = "";
    if (index > 0)
    {
      if (text[index - 1] == '"' && (index < 2 || text[index - 2] != '"'))
      {
        text = text.Remove(index - 1, 1);
        index = index - 1;
      }
      else
        FirstConcat = "\" + ";
    }
    string SecondConcat = "";
    if (text.Length > index + length)
    {
      if (text[index + length] == '"')
        text = text.Remove(index + length, 1);
      else
        SecondConcat = " + \"";
    }

    strings_CS.InsertCS(ref text, index, length, FirstConcat + replacement + SecondConcat);
  }

  private static void ConvertEscapeSequences(ref string text)
  {
    int Index = -1;
    while (Index + 1 < text.Length && (Index = text.IndexOf("\\", Index + 1)) > 0)
    {
      if (text.Length < Index + 2)
        return;
      if (strings_CS.IsInsideString(text, Index))
        if (text.Length > Index + 3 && text.Substring(Index, 4) == "\\r\\n")
        {
          ReplaceEscapeSequence(ref text, ref Index, 4, "Constants.vbCrLf");
        }
        else if (text[Index + 1] == 'x' || text[Index + 1] == 'u' || text[Index + 1] == 'U')
        {
          if (text.Length > Index + 2)
          {
            bool HandledAny = false;
            string Hex = Conversion.GetHexDigits(text, Index + 2, text[Index + 1]);
            if (Hex.Length == 4)
            {
              char HexValue = Conversion.GetEscapeChar(text.Substring(Index + 2, 4));
              if (HexValue != 0)
              {
                strings_CS.InsertCS(ref text, Index + 1, 5, HexValue.ToString());
                Index--;
                HandledAny = true;
              }
            }
            if (!HandledAny)
              ReplaceEscapeSequence(ref text, ref Index, 2 + Hex.Length, "ChrW(&H" + Hex + ").ToString()");
          }
        }
        else
        {
          char EscapedCharString = text[Index + 1];
          // After a doubled backslash becomes one, the next search starts one past it, so that
          // backslash is not read as the start of another escape.
          if (EscapedCharString == '\\')
            strings_CS.InsertCS(ref text, Index, 2, "\\");
          else if (EscapedCharString == '\'')
            strings_CS.InsertCS(ref text, Index, 2, "'");
          else if (EscapedCharString == '"')
            strings_CS.InsertCS(ref text, Index, 2, "\"\"");
          else
          {
            string VBEquivalent = Conversion.GetControlCharConstant(EscapedCharString, true);
            if (VBEquivalent.Length > 0)
              ReplaceEscapeSequence(ref text, ref Index, 2, VBEquivalent);
          }
        }
    }
  }

  /// <summary>
  /// Decides whether a closing block needs a VB end statement and reports which kinds of block
  /// closed. When a brace closes a block that is not waiting for one, none of the kind rules apply
  /// and the answer is true. Checked, unchecked, unsafe and fixed blocks, and a using block without
  /// unsigned-type support, leave a comment instead of an end statement; do-while blocks never need
  /// one. An if or else-if block whose next statement starts with the text in z_a555.z_a598 gets
  /// none. The same holds for a try or catch block whose next statement starts with z_a555.z_a581
  /// or z_a555.z_a630.
  /// </summary>
  private static void EvaluateBlockEnd(StylizeCode.OpenBlock block, List<string> lines, int lineIndex, bool isBraceClose, out bool needsEndStatement, out bool closedClass, out bool closedStruct, out bool closedMethod, out bool closedInterface, out bool closedNamespace, out bool closedEvent, ref bool inEnum, ref bool inInterface, ref bool inProperty)
  {
    closedClass = false;
    closedStruct = false;
    closedMethod = false;
    closedInterface = false;
    closedNamespace = false;
    closedEvent = false;
    if (!isBraceClose || block.State == StylizeCode.BlockState.WaitingForClosingBrace)
    {
      int ThenIndex;
      switch (block.Kind)
      {
        case StylizeCode.BlockType.UnknownBlock:
          // An unknown block closed by a brace gets no end statement; closed any other way, it
          // falls through to true.
          if (isBraceClose)
          {
            needsEndStatement = false;
            return;
          }
          break;
        case StylizeCode.BlockType.CheckedBlock:
          comment_tag.AddErrorComment(comment_tag.Type.ToDo, "End of the original C# 'checked' block");
          needsEndStatement = false;
          return;
        case StylizeCode.BlockType.UncheckedBlock:
          comment_tag.AddErrorComment(comment_tag.Type.ToDo, "End of the original C# 'unchecked' block");
          needsEndStatement = false;
          return;
        case StylizeCode.BlockType.UsingBlock:
          // A using block gets an end statement only when Conversion.SupportsUnsignedTypes is set. Otherwise only a
          // note is left.
          if (Conversion.SupportsUnsignedTypes)
            break;
          comment_tag.AddErrorComment(comment_tag.Type.Note, "End of the original C# 'using' block");
          needsEndStatement = false;
          return;
        case StylizeCode.BlockType.UnsafeBlock:
          comment_tag.AddErrorComment(comment_tag.Type.Note, "End of the original C# 'unsafe' block");
          needsEndStatement = false;
          return;
        case StylizeCode.BlockType.FixedBlock:
          comment_tag.AddErrorComment(comment_tag.Type.Note, "End of the original C# 'fixed' block");
          needsEndStatement = false;
          return;
        case StylizeCode.BlockType.IfBlock:
        case StylizeCode.BlockType.ElseIfBlock:
          ThenIndex = CodeBlockHelper.GetNextStatementLine(lines, lineIndex + 1, false, false);
          if (ThenIndex > -1 && strings_CS.StartsWith(lines[ThenIndex].Trim(), z_a555.z_a598))
          {
            needsEndStatement = false;
            return;
          }
          break;
        case StylizeCode.BlockType.DoWhileBlock:
          needsEndStatement = false;
          return;
        case StylizeCode.BlockType.TryBlock:
        case StylizeCode.BlockType.CatchBlock:
          ThenIndex = CodeBlockHelper.GetNextStatementLine(lines, lineIndex + 1, false, false);
          if (ThenIndex > -1 && (strings_CS.StartsWith(lines[ThenIndex].Trim(), z_a555.z_a581) || strings_CS.StartsWith(lines[ThenIndex].Trim(), z_a555.z_a630)))
          {
            needsEndStatement = false;
            return;
          }
          break;
        case StylizeCode.BlockType.OperatorBlock:
        case StylizeCode.BlockType.SubBlock:
        case StylizeCode.BlockType.FunctionBlock:
          // Each closing of a method, event, property, enum, interface, class, struct or namespace
          // is recorded in the out flags or the ref state fields, which the caller reads after
          // CloseBlocks.
          closedMethod = true;
          break;
        case StylizeCode.BlockType.ExplicitEventBlock:
          closedMethod = true;
          closedEvent = true;
          break;
        case StylizeCode.BlockType.PropertyBlock:
          closedMethod = true;
          inProperty = false;
          break;
        case StylizeCode.BlockType.EnumBlock:
          inEnum = false;
          break;
        case StylizeCode.BlockType.InterfaceBlock:
          inInterface = false;
          closedInterface = true;
          break;
        case StylizeCode.BlockType.ClassBlock:
          closedClass = true;
          break;
        case StylizeCode.BlockType.StructBlock:
          closedStruct = true;
          break;
        case StylizeCode.BlockType.NamespaceBlock:
          closedNamespace = true;
          break;
      }
    }
    needsEndStatement = true;
  }

  /// <summary>
  /// Conversion.CurrentFile serves as the comment marker here. The line is cut at the first
  /// occurrence that is not inside a string, and the text after the marker is returned in comment.
  /// A line without the marker, or with it only inside strings, is left whole with an empty
  /// comment.
  /// </summary>
  internal static void SplitOffComment(ref string line, out string comment)
  {
    comment = "";
    if (line.IndexOf(Conversion.CurrentFile) == -1)
      return;
    int Index = -1;
    while ((Index = strings_CS.InStr(line, Conversion.CurrentFile, Index + 1)) > -1)
      if (!strings_CS.IsInsideString(line, Index))
      {
        // The comment excludes the marker itself. Only the first marker for which IsInsideString is false
        // splits the line.
        comment = line.Substring(Index + Conversion.CurrentFile.Length);
        line = line.Substring(0, Index).TrimEnd(' ');
        break;
      }
  }

  /// <summary>
  /// Moves a constructor's ": keyword(...)" chaining call out of the signature line into the body.
  /// Spacing is normalised first, the call text is cut from the line, and "keyword(" becomes
  /// keyword, a dot, the z_a555.z_a714 text and "(". When the moved text ends with "{", it is
  /// inserted right after insertIndex, which advances for the caller. Otherwise it is placed just
  /// after the body's opening-brace line, indented one unit more than the signature.
  /// </summary>
  internal static void MoveConstructorCall(ref string line, List<string> lines, int lineIndex, ref int insertIndex, string keyword)
  {
    strings_CS.InsertCS(ref line, ": " + keyword, ":" + keyword, false);
    strings_CS.InsertCS(ref line, ":" + keyword + " (", ":" + keyword + "(", false);
    int Index = strings_CS.InStr(line, ":" + keyword + "(", 0);
    if (Index > -1)
    {
      string NewType = line.Substring(Index + 1).TrimStart();
      strings_CS.InsertCS(ref NewType, keyword + "(",
          keyword + "." + z_a555.z_a714 + "(", false);
      line = line.Substring(0, Index).TrimEnd();
      if (NewType.EndsWith("{"))
      {
        insertIndex++;
        lines.Insert(insertIndex, strings_CS.LeadingWhitespace(line) + IndentString + NewType);
      }
      else
      {
        int SubLineIndex;
        CodeBlockHelper.FindInBlock(lines, "{", lineIndex + 1, false, true, out SubLineIndex, "", false);

        int CharIndex;
        string ElseIfPart;
        int SubLineIndex1;
        bool Added;
        int SubLineIndex2;
        string ElseIfLine;
        // When an #endif lies between the signature and the brace, FindInRange reports that line
        // through CharIndex, and the brace line is moved up to just before it. A copy is also put
        // at the end of each #elif or #else branch of the same #if, and nested #endif lines are
        // counted so inner blocks are skipped. An #if with no #else gets one, holding another
        // copy. The brace is then searched for again in the changed list.
        if (SubLineIndex > lineIndex + 1 && CodeBlockHelper.FindInRange(lines, "#endif", lineIndex + 1, SubLineIndex - lineIndex, true, false, out CharIndex))
        {
          ElseIfPart = lines[SubLineIndex];
          lines[SubLineIndex] = IgnoreLineMarker;
          lines.Insert(CharIndex, ElseIfPart);
          SubLineIndex1 = 0;
          Added = false;
          for (SubLineIndex2 = CharIndex - 1; SubLineIndex2 >= 0; SubLineIndex2--)
          {
            ElseIfLine = lines[SubLineIndex2].TrimStart();
            if (ElseIfLine.StartsWith("#endif"))
              SubLineIndex1++;
            else if (ElseIfLine.StartsWith("#elif") && SubLineIndex1 == 0)
            {
              lines.Insert(SubLineIndex2, ElseIfPart);
              CharIndex++;
            }
            else if (ElseIfLine.StartsWith("#else") && SubLineIndex1 == 0)
            {
              Added = true;
              lines.Insert(SubLineIndex2, ElseIfPart);
              CharIndex++;
            }
            else if (ElseIfLine.StartsWith("#if"))
            {
              if (SubLineIndex1 == 0)
              {
                if (Added)
                  break;
                lines.Insert(CharIndex, "#else");
                lines.Insert(CharIndex, ElseIfPart);
                Added = true;
                break;
              }
              else
                SubLineIndex1--;
            }
          }
          CodeBlockHelper.FindInBlock(lines, "{", lineIndex + 1, true, false, out SubLineIndex, "", false);
        }
        string Line = lines[SubLineIndex].TrimEnd();
        string Remainder1;
        SplitOffComment(ref Line, out Remainder1);
        // A brace line with more code after the brace is split into the brace alone, the moved
        // call, and then the rest of that line.
        if (Line.Trim() == "{")
          lines.Insert(SubLineIndex + 1, strings_CS.LeadingWhitespace(line) + IndentString + NewType);
        else
        {
          lines.Insert(SubLineIndex + 1, strings_CS.LeadingWhitespace(line) + IndentString + NewType);
          lines[SubLineIndex] = strings_CS.LeadingWhitespace(Line) + "{";
          lines.Insert(SubLineIndex + 2, strings_CS.LeadingWhitespace(Line) + Line.Trim().Substring(1));
        }
      }
    }
  }

  /// <summary>
  /// Turns comparisons of identifier into calls to Equals, for the "Is", "==" and "!=" operators in
  /// that order. A line with neither "==" nor "!=" is returned unchanged.
  /// </summary>
  internal static void ConvertComparisonsToEquals(ref string line, string identifier, bool checkLeftSide, bool requireQualifier, bool hasArguments, bool hasIndexer)
  {
    if (line.IndexOf("==") == -1 && line.IndexOf("!=") == -1)
      return;
    ReplaceComparisons(ref line, identifier, "Is", "", "Equals", checkLeftSide, requireQualifier, hasArguments, hasIndexer, "");
    ReplaceComparisons(ref line, identifier, "==", "", "Equals", checkLeftSide, requireQualifier, hasArguments, hasIndexer, "");
    ReplaceComparisons(ref line, identifier, "!=", "", "Equals", checkLeftSide, requireQualifier, hasArguments, hasIndexer, "");
  }

  /// <summary>
  /// Turns "==" comparisons of identifier into the capitalised z_a555.z_a648 operator, with
  /// qualifier limiting which operand matches.
  /// </summary>
  internal static void ConvertComparisonsToIs(ref string line, string identifier, bool checkLeftSide, bool requireQualifier, bool hasArguments, bool hasIndexer, string qualifier)
  {
    if (line.IndexOf("==") == -1 && line.IndexOf("!=") == -1)
      return;
    // "!=" gets its own operator only when Conversion.SupportsUnsignedTypes is set. Otherwise it reuses the "=="
    // replacement with a negation prefix.
    ReplaceComparisons(ref line, identifier, "==", strings_CS.CapitalizeWord(z_a555.z_a648), "", checkLeftSide, requireQualifier, hasArguments, hasIndexer, qualifier);
    if (Conversion.SupportsUnsignedTypes)
      ReplaceComparisons(ref line, identifier, "!=", z_a555.z_a649, "", checkLeftSide, requireQualifier, hasArguments, hasIndexer, qualifier);
    else
      ReplaceComparisons(ref line, identifier, "!=", strings_CS.CapitalizeWord(z_a555.z_a648), "", checkLeftSide, requireQualifier, hasArguments, hasIndexer, qualifier);
  }

  /// <summary>
  /// Checks that op follows identifier at index, after its argument list when hasArguments is set
  /// and after its indexer when hasIndexer is set, with only white space before op. It returns the
  /// index of op and puts the identifier, with its arguments and indexer, in expression. It returns
  /// -1 when a required '(' or '[' does not come right after, or when op is not next. Example:
  /// identifier "Item" with arguments in "Item(1) == x" gives expression "Item(1)" and index 8.
  /// </summary>
  private static int FindOperatorAfter(string line, int index, string identifier, string op, bool hasArguments, bool hasIndexer, out string expression)
  {
    expression = identifier;
    if (hasArguments)
    {
      if (strings_CS.MonmediateChar(line, index + identifier.Length) == '(')
      {
        int LeftRoundBracket = line.IndexOf("(", index);
        int RightRoundBracket = strings_CS.parenthesisClosing(line, LeftRoundBracket, strings_CS.inputType.Round);
        if (hasIndexer)
        {
          if (strings_CS.MonmediateChar(line, RightRoundBracket + 1) == '[')
          {
            int Index1 = line.IndexOf("[", RightRoundBracket + 1);
            int Index2 = CodeBlockHelper.FindClosingSquareBracket(line, Index1);
            if (strings_CS.StartsWith(strings_CS.TrimLeft(line.Substring(Index2 + 1)), op))
            {
              expression = line.Substring(index, 1 + Index2 - index);
              return line.IndexOf(op, Index2);
            }
            else
              return -1;
          }
          else
            return -1;
        }
        else
        {
          if (strings_CS.StartsWith(strings_CS.TrimLeft(line.Substring(RightRoundBracket + 1)), op))
          {
            expression = line.Substring(index, 1 + RightRoundBracket - index);
            return line.IndexOf(op, RightRoundBracket);
          }
          else
            return -1;
        }
      }
      else
        return -1;
    }
    if (hasIndexer)
    {
      if (strings_CS.MonmediateChar(line, index + identifier.Length) == '[')
      {
        int Index1 = line.IndexOf("[", index);
        int RightSquareBracket = CodeBlockHelper.FindClosingSquareBracket(line, Index1);
        if (strings_CS.StartsWith(strings_CS.TrimLeft(line.Substring(RightSquareBracket + 1)), op))
        {
          expression = line.Substring(index, 1 + RightSquareBracket - index);
          return line.IndexOf(op, RightSquareBracket);
        }
        else
          return -1;
      }
      else
        return -1;
    }
    if (strings_CS.StartsWith(strings_CS.TrimLeft(line.Substring(index + identifier.Length)), op))
      return line.IndexOf(op, index + identifier.Length);
    else
      return -1;
  }

  /// <summary>
  /// Wraps identifier in CType(..., Object) before calls to GetType(), GetHashCode(), ToString()
  /// and single-argument Equals, after first removing any space before their parentheses. Example:
  /// o.ToString() becomes CType(o, Object).ToString().
  /// </summary>
  internal static void CastToObjectForObjectMembers(ref string line, string identifier)
  {
    strings_CS.InsertCS(ref line, "GetType ()", "GetType()", true);
    strings_CS.InsertCS(ref line, identifier + ".GetType()", "CType(" + identifier + ", Object).GetType()", true);
    strings_CS.InsertCS(ref line, "GetHashCode ()", "GetHashCode()", true);
    strings_CS.InsertCS(ref line, identifier + ".GetHashCode()", "CType(" + identifier + ", Object).GetHashCode()", true);
    strings_CS.InsertCS(ref line, "ToString ()", "ToString()", true);
    strings_CS.InsertCS(ref line, identifier + ".ToString()", "CType(" + identifier + ", Object).ToString()", true);
    strings_CS.InsertCS(ref line, "Equals (", "Equals(", true);
    int Index = -1;
    while ((Index = strings_CS.InStr(line, identifier + ".Equals(", Index + 1)) > -1)
    {
      // An Equals call right after ')' is skipped, as is one with no argument or with more than
      // one.
      if (line[Index - 1] != ')')
      {
        int ArgsIndex = line.IndexOf("(", Index);
        string Args = strings_CS.InputArea(line, ArgsIndex, strings_CS.inputType.Round);
        if (Args.Length > 0 && strings_CS.split(Args, ',').Length == 1)
        {
          string ToReplace;
          int Index1;
          // A qualified name is cast with its qualifier: "x.o.Equals(b)" becomes
          // "CType(x.o, Object).Equals(b)".
          if (strings_CS.IsOutsideString(line, Index) && line[Index - 1] == '.')
          {
            string NextObject = strings_CS.GetPrecedingExpression(line.Substring(0, Index - 1));
            Index1 = Index - NextObject.Length - 1;
            ToReplace = NextObject + "." + identifier;
          }
          else
          {
            Index1 = Index;
            ToReplace = identifier;
          }
          strings_CS.InsertCS(ref line, Index1, ToReplace.Length, "CType(" + ToReplace + ", Object)");
        }
      }
    }
  }

  /// <summary>
  /// Replaces op in comparisons that involve identifier, either with replacementOperator or, when
  /// that is empty, by rewriting "a op b" into "a.method(b)". The first pass looks for identifier
  /// before op and the second for identifier after it. Both skip operands that are integers or
  /// quoted strings, or that start with a known type name. checkLeftSide chooses between path-based
  /// matching, which honours requireQualifier and qualifier, and plain word matching. If nothing
  /// was replaced, the line goes back to PreviousVersion, which also undoes any spaces added around
  /// op.
  /// </summary>
  private static void ReplaceComparisons(ref string line, string identifier, string op, string replacementOperator, string method, bool checkLeftSide, bool requireQualifier, bool hasArguments, bool hasIndexer, string qualifier)
  {
    int Index;
    int OpLength = op.Length;
    string PreviousVersion = line;
    bool Replaced = false;
    Index = -1;
    if (checkLeftSide)
    {
      while ((Index = strings_CS.InStr(line, identifier, Index + 1, false, true)) > -1)
      {
        // With requireQualifier set, only an occurrence right after a dot counts.
        if (!requireQualifier || (Index != 0 && line[Index - 1] == '.'))
        {
          string ID;
          int IDIndex = FindOperatorAfter(line, Index, identifier, op, hasArguments, hasIndexer, out ID);
          if (IDIndex != -1 && !strings_CS.IsInteger(ID))
          {
            if (line[IDIndex - 1] != ' ')
            {
              line = line.Insert(IDIndex, " ");
              IDIndex++;
            }
            if (IDIndex < line.Length - OpLength)
              if (line[IDIndex + OpLength] != ' ')
                line = line.Insert(IDIndex + OpLength, " ");
            string Left = strings_CS.RevPathTest(line, IDIndex - 1, true).Trim();
            // When a qualifier is given, the left operand must be exactly the qualifier, a dot and
            // identifier.
            if (!(qualifier.Length > 0 && Left != qualifier + "." + identifier))
            {
              string Right = strings_CS.MonPathTest(line, IDIndex + OpLength - 1, false).Trim();
              if (!strings_CS.IsInteger(Right) && !strings_CS.IsQuotedString(Right))
              {
                string RightWord = strings_CS.LeadingWord(Right);
                if (!Conversion.IsKnownType(RightWord))
                {
                  // With a method, the operand after op gets a ")" and the four characters " op "
                  // become a dot, the method name and "(". So "a == b" becomes "a.Equals(b)".
                  Replaced = true;
                  if (replacementOperator.Length > 0)
                    strings_CS.InsertCS(ref line, IDIndex, OpLength, replacementOperator);
                  else if (method.Length > 0)
                  {
                    int SubIndex = line.IndexOf(Right, IDIndex);
                    strings_CS.InsertCS(ref line, SubIndex, Right.Length, Right + ")");
                    strings_CS.InsertCS(ref line, IDIndex - 1, 4, "." + method + "(");
                  }
                  // For "!=", the left operand gets z_a555.z_a660 and a space in front, unless the
                  // replacement is z_a555.z_a649. Index then moves past the inserted text, so the
                  // same identifier is not found again at its old place.
                  if (op == "!=" && !strings_CS.IsInteger(Left) && replacementOperator != z_a555.z_a649)
                  {
                    int NotIndex = strings_CS.RevInStr(line, Left, IDIndex);
                    strings_CS.InsertCS(ref line, NotIndex, Left.Length, z_a555.z_a660 + " " + Left);
                    Index = Index + z_a555.z_a660.Length + 1 + identifier.Length;
                  }
                }
              }
            }
          }
        }
      }
    }
    else
    {
      while ((Index = strings_CS.StringIndex(line, identifier, Index + 1, false, true)) > -1)
      {
        string Right;
        int IDIndex = FindOperatorAfter(line, Index, identifier, op, hasArguments, hasIndexer, out Right);
        if (IDIndex != -1 && !strings_CS.IsInteger(Right))
        {
          if (line[IDIndex - 1] != ' ')
          {
            line = line.Insert(IDIndex, " ");
            IDIndex++;
          }
          if (IDIndex < line.Length - OpLength)
            if (line[IDIndex + OpLength] != ' ')
              line = line.Insert(IDIndex + OpLength, " ");
          string Right1 = strings_CS.MonPathTest(line, IDIndex + OpLength - 1, false).Trim();
          if (!(strings_CS.IsInteger(Right1) || strings_CS.IsQuotedString(Right1)))
          {
            string RightWord = strings_CS.LeadingWord(Right1);
            if (!Conversion.IsKnownType(RightWord))
            {
              Replaced = true;
              if (replacementOperator.Length > 0)
                strings_CS.InsertCS(ref line, IDIndex, OpLength, replacementOperator);
              else if (method.Length > 0)
              {
                int SubIndex = line.IndexOf(Right1, IDIndex);
                strings_CS.InsertCS(ref line, SubIndex, Right1.Length, Right1 + ")");
                strings_CS.InsertCS(ref line, IDIndex - 1, 4, "." + method + "(");
              }
              if (op == "!=")
              {
                string Left1 = strings_CS.RevPathTest(line, IDIndex - 1, true).Trim();
                if (!strings_CS.IsInteger(Left1))
                  if (replacementOperator != z_a555.z_a649)
                  {
                    int NotIndex = strings_CS.RevInStr(line, Left1, IDIndex);
                    strings_CS.InsertCS(ref line, NotIndex, Left1.Length, z_a555.z_a660 + " " + Left1);
                    Index = Index + z_a555.z_a660.Length + 1 + identifier.Length;
                  }
              }
            }
          }
        }
      }
    }
    Index = -1;
    if (checkLeftSide)
    {
      while ((Index = strings_CS.InStr(line, op, Index + 1)) > -1)
      {
        // Here identifier is looked for in the operand after op; its arguments or indexer, when
        // expected, are cut off so that ID holds the bare path.
        string Right = strings_CS.MonPathTest(line, Index + 1, false);
        if (!(qualifier.Length > 0 && Right.Trim() != qualifier + "." + identifier))
        {
          string ID = "";
          if (hasArguments)
          {
            if (hasIndexer && Right.EndsWith("]"))
            {
              int SubIndex = CodeBlockHelper.FindOpeningSquareBracket(Right, Right.Length - 1);
              if (SubIndex <= -1)
                continue;
              if (strings_CS.RevLastChar(Right, SubIndex - 1) == ')')
              {
                int SubIndex1 = strings_CS.RevInStr(Right, ")", SubIndex - 1);
                int SubIndex2 = strings_CS.RevparenthesisClosing(Right, SubIndex1, strings_CS.inputType.Round);
                if (SubIndex2 <= -1)
                  continue;
                ID = Right.Substring(0, SubIndex).Trim();
              }
            }
            else
            {
              if (!Right.EndsWith(")"))
                continue;
              int SubIndex = strings_CS.RevparenthesisClosing(Right, Right.Length - 1, strings_CS.inputType.Round);
              if (SubIndex <= -1)
                continue;
              ID = Right.Substring(0, SubIndex).Trim();
            }
          }
          else if (hasIndexer)
          {
            if (!Right.EndsWith("]"))
              continue;
            int SubIndex = CodeBlockHelper.FindOpeningSquareBracket(Right, Right.Length - 1);
            if (SubIndex <= -1)
              continue;
            ID = Right.Substring(0, SubIndex).Trim();
          }
          else
            ID = Right;
          // A space is added before op when missing, and Index moves with it so it still points at
          // op.
          if (Index > 0 && line[Index - 1] != ' ')
          {
            line = line.Insert(Index, " ");
            Index++;
          }
          string Left = strings_CS.RevPathTest(line, Index - 1, false).Trim();
          if (!strings_CS.IsInteger(Left))
          {
            // A dotted left operand whose last word FrameworkData lists as a value-only member is
            // skipped, unless identifier starts with the z_a555.z_a661 text, ignoring case.
            if (Left.Length > 0 && Left.IndexOf(".") > -1 && method != "Equals")
            {
              string NameOfType = strings_CS.LastWordOf(Left);
              if (NameOfType.Length > 0 && Conversion.FrameworkData.IsValueOnlyMember(NameOfType) && !strings_CS.StartsWithIgnoreCase(identifier, z_a555.z_a661))
                continue;
            }
            if ((ID == identifier && !requireQualifier) || ID.EndsWith("." + identifier))
            {
              if (ID.EndsWith("." + identifier))
              {
                string WordInIndex = strings_CS.LeadingWord(Right);
                if (Conversion.IsKnownType(WordInIndex))
                  continue;
              }
              if (line[Index + OpLength] != ' ')
                line = line.Insert(Index + OpLength, " ");
              Replaced = true;
              if (replacementOperator.Length > 0)
                strings_CS.InsertCS(ref line, Index, OpLength, replacementOperator);
              else if (method.Length > 0)
              {
                int IDIndex = line.IndexOf(Right, Index);
                strings_CS.InsertCS(ref line, IDIndex, Right.Length, Right + ")");
                strings_CS.InsertCS(ref line, Index - 1, 4, "." + method + "(");
              }
              if (op == "!=")
              {
                string Subject = strings_CS.LeadingWord(Left);
                if (!Conversion.IsKnownType(Subject) || strings_CS.StartsWithIgnoreCase(identifier, z_a555.z_a661))
                  if (replacementOperator != z_a555.z_a649)
                  {
                    int NotIndex = strings_CS.RevInStr(line, Left, Index);
                    strings_CS.InsertCS(ref line, NotIndex, Left.Length, z_a555.z_a660 + " " + Left);
                  }
              }
            }
          }
        }
      }
    }
    else
    {
      // "op identifier" written without a space is spaced first, so the search pattern below
      // matches a single form.
      strings_CS.InsertCS(ref line, op + identifier, op + " " + identifier, true, false, true);

      while ((Index = strings_CS.InStr(line, op + " " + identifier, Index + 1)) > -1)
      {
        // Three is the length of a two-character op plus its space, so NextCharIndex is the first
        // character after identifier. A following dot, or a '(' or '[' that hasArguments or
        // hasIndexer does not allow, means identifier is only part of a longer expression.
        int NextCharIndex = Index + 3 + identifier.Length;
        if (NextCharIndex < line.Length)
        {
          char NextChar = line[NextCharIndex];
          if (NextChar == '.' || (NextChar == '(' && !hasArguments) || (NextChar == '[' && !hasIndexer))
            continue;
        }
        string Left = strings_CS.RevPathTest(line, Index, false).Trim();
        if (!strings_CS.IsInteger(Left))
        {
          string Subject = strings_CS.LeadingWord(Left);
          if (!Conversion.IsKnownType(Subject) || strings_CS.StartsWithIgnoreCase(identifier, z_a555.z_a661))
          {
            if (Index > 0 && line[Index - 1] != ' ')
            {
              line = line.Insert(Index, " ");
              Index++;
            }
            int IDIndex = line.IndexOf(identifier, Index);
            string NameOfType;
            if (Left.Length > 0 && Left.IndexOf(".") > -1 && method != "Equals")
            {
              NameOfType = strings_CS.LastWordOf(Left);
              if (NameOfType.Length > 0 && Conversion.FrameworkData.IsValueOnlyMember(NameOfType) && !strings_CS.StartsWithIgnoreCase(identifier, z_a555.z_a661))
                continue;
            }
            bool Continue = false;
            if (replacementOperator.Length > 0)
              strings_CS.InsertCS(ref line, Index, OpLength, replacementOperator);
            else if (method.Length > 0)
            {
              // For a method rewrite, the ")" that closes the call goes after identifier's
              // argument list or indexer when those are expected. If the needed bracket or its
              // partner is missing, Continue is set, and this occurrence gets no method call and
              // is not counted as replaced.
              if (hasArguments)
              {
                int LeftRoundBracketIndex = line.IndexOf("(", IDIndex);
                int RightRoundBracketIndex;
                if (LeftRoundBracketIndex > -1)
                {
                  RightRoundBracketIndex = strings_CS.parenthesisClosing(line, LeftRoundBracketIndex, strings_CS.inputType.Round);
                  if (RightRoundBracketIndex > -1)
                  {
                    if (hasIndexer)
                    {
                      int LeftSquareBracketIndex = line.IndexOf("[", RightRoundBracketIndex);
                      int RightSquareBracketIndex;
                      if (LeftSquareBracketIndex > -1)
                      {
                        RightSquareBracketIndex = CodeBlockHelper.FindClosingSquareBracket(line, LeftSquareBracketIndex);
                        if (RightSquareBracketIndex > -1)
                          line = line.Insert(RightSquareBracketIndex + 1, ")");
                        else
                          Continue = true;
                      }
                      else
                        Continue = true;
                    }
                    else
                      line = line.Insert(RightRoundBracketIndex + 1, ")");
                  }
                  else
                    Continue = true;
                }
                else
                  Continue = true;
              }
              else if (hasIndexer)
              {
                int LeftSquareIndex = line.IndexOf("[", IDIndex);
                if (LeftSquareIndex > -1)
                {
                  int RightSquareIndex = CodeBlockHelper.FindClosingSquareBracket(line, LeftSquareIndex);
                  if (RightSquareIndex > -1)
                    line = line.Insert(RightSquareIndex + 1, ")");
                  else
                    Continue = true;
                }
                else
                  Continue = true;
              }
              else
                strings_CS.InsertCS(ref line, IDIndex, identifier.Length, identifier + ")");

              if (!Continue)
                strings_CS.InsertCS(ref line, Index - 1, 4, "." + method + "(");
            }
            if (!Continue)
            {
              Replaced = true;
              if (op == "!=" && replacementOperator != z_a555.z_a649)
              {
                int NotIndex = strings_CS.RevInStr(line, Left, Index - 1);
                strings_CS.InsertCS(ref line, NotIndex, Left.Length, z_a555.z_a660 + " " + Left);
              }
            }
          }
        }
      }
    }
    if (!Replaced)
      line = PreviousVersion;
  }

  /// <summary>
  /// Takes the first bracketed attribute list off the line and returns it in VB angle brackets,
  /// keeping the line's text on both sides of it. Groups written as "][" are merged. "return:"
  /// entries go to returnAttributes without their target, other targets lose their colon, and two
  /// specific forms are rewritten. hasAttributes reports only the attributes that are not return
  /// attributes. The line must contain a '[' that has a partner.
  /// </summary>
  internal static void ConvertAttributes(ref string line, out string attributes, out string returnAttributes, out bool hasAttributes)
  {
    returnAttributes = "";
    attributes = "";
    int LeftSquareBracketsIndex = line.IndexOf("[");
    int RightSquareBracketsIndex = CodeBlockHelper.FindClosingSquareBracket(line, LeftSquareBracketsIndex);
    string NewContent = line.Substring(LeftSquareBracketsIndex + 1, RightSquareBracketsIndex - LeftSquareBracketsIndex - 1);
    line = line.Substring(0, LeftSquareBracketsIndex) + line.Substring(RightSquareBracketsIndex + 1).TrimStart();
    strings_CS.InsertCS(ref NewContent, "][", ", ", true);
    string[] Attributes = strings_CS.split(NewContent, ',');
    for (int Count = 0; Count < Attributes.Length; Count++)
    {
      string Attribute = Attributes[Count].Trim();
      if (Attribute.Length == 0)
        continue;
      string Attribuite = Attribute.Replace(" ", "");
      if (strings_CS.StartsWith(Attribuite, "return:", true, false))
      {
        int ColonIndex1 = Attribute.IndexOf(":");
        if (returnAttributes.Length == 0)
          returnAttributes = Attribute.Substring(ColonIndex1 + 1).Trim();
        else
          returnAttributes = returnAttributes + ", " + Attribute.Substring(ColonIndex1 + 1).Trim();
      }
      else
      {
        if (strings_CS.StartsWith(Attribuite, "property:", true, false) ||
            strings_CS.StartsWith(Attribuite, "method:", true, false) ||
            strings_CS.StartsWith(Attribuite, "type:", true, false) ||
            strings_CS.StartsWith(Attribuite, "field:", true, false) ||
            strings_CS.StartsWith(Attribuite, "event:", true, false))
        {
          int ColonIndex = Attribute.IndexOf(":");
          Attribute = Attribute.Substring(0, ColonIndex) + Attribute.Substring(ColonIndex + 1);
        }
        else if (Attribuite == "DefaultValue(Nothing)" || Attribuite == "System.ComponentModel.DefaultValue(Nothing)")
          Attribute = "System.ComponentModel.DefaultValue(GetType(Object), Nothing)";
        else if (Attribuite.StartsWith("Function("))
          Attribute = Attribute.Replace("Function(", "FunctionAttribute(");

        if (attributes.Length == 0)
          attributes = Attribute;
        else
          attributes = attributes + ", " + Attribute;
      }
    }
    if (attributes.Length > 0)
    {
      attributes = "<" + attributes + ">";
      hasAttributes = true;
    }
    else
      hasAttributes = false;

    // Both strings go through ConvertAttributeText, even when they are empty.
    ConvertAttributeText(ref attributes);
    if (returnAttributes.Length > 0)
      returnAttributes = "<" + returnAttributes + ">";
    ConvertAttributeText(ref returnAttributes);
  }

  /// <summary>
  /// Converts the text of an attribute list. A single '=' becomes ":=", VB's named-argument syntax,
  /// while "==" is passed over. Example: A(X=1) becomes A(X:=1); after the replacement, Index sits
  /// on the new '=', so the next search starts after it. The text then passes through
  /// IncrementConversion's converters for trailing comments, typeof, literals, array arguments and
  /// operators.
  /// </summary>
  private static void ConvertAttributeText(ref string attributes)
  {
    int Index = -1;
    while ((Index = strings_CS.InStr(attributes, "=", Index + 1)) > -1)
    {
      if (attributes[Index + 1] != '=')
        strings_CS.InsertCS(ref attributes, Index, 1, ":=");
      Index++;
    }
    // Inside a Target:= argument, project resource and settings paths are rewritten, including any
    // prefix back to the opening quote. A qualified path with no quote before it is left.
    if (attributes.Replace(" ", "").ToUpper().IndexOf("Target:=".ToUpper()) > -1)
    {
      attributes = attributes.Replace(".Properties.Settings", ".Settings");
      int InsertIndex = -1;
      while ((InsertIndex = attributes.IndexOf("Properties.Resources", InsertIndex + 1)) > -1)
      {
        if (attributes[InsertIndex - 1] == '.')
        {
          int LeftQuoteIndex = attributes.LastIndexOf("\"", InsertIndex);
          if (LeftQuoteIndex > -1)
            strings_CS.InsertCS(ref attributes, LeftQuoteIndex + 1, InsertIndex - LeftQuoteIndex - 1 +
                "Properties.Resources".Length, "My.Resources.Resources");
        }
        else
          strings_CS.InsertCS(ref attributes, InsertIndex, "Properties.Resources".Length, "My.Resources.Resources");
      }
    }
    // The assembly target is capitalised, and the CLSCompliantAttribute name is shortened to
    // CLSCompliant.
    strings_CS.InsertCS(ref attributes, "<assembly:", "<Assembly:", false);
    strings_CS.InsertCS(ref attributes, "assembly: CLSCompliantAttribute", "assembly: CLSCompliant", false);
    string NewLines;
    IncrementConversion.SplitOffTrailingComment(ref attributes, out NewLines);
    IncrementConversion.ConvertTypeOf(ref attributes);
    IncrementConversion.ConvertLiteralKeywords(ref attributes, false);
    IncrementConversion.ConvertArrayArguments(ref attributes, !Conversion.SupportsVB2008Features, new List<string>());
    bool Unknown;
    int LineIndex = 0;
    IncrementConversion.ConvertOperators(ref attributes, false, new List<string>(), ref LineIndex, out Unknown, null);
  }

  /// <summary>
  /// Wraps the char literal at index in AscW(...) when the code on either side makes it a number.
  /// That is the case for a single &amp; or |, a minus, or a shift, and for a comparison or + whose
  /// other operand is a variable that Members types as Integer or System.Int32. A "(byte)" cast
  /// before the literal also counts. Example: x - L becomes x - AscW(L) for a literal L. A literal
  /// at position 0 is never wrapped.
  /// </summary>
  internal static void WrapInAscW(ref string line, int index, string charLiteral)
  {
    bool MakeItInteger = false;
    // On the left, & and | count only when not doubled into a logical operator, and << and >>
    // always count. A single < or > counts only when an Integer-typed variable stands before it.
    if (index > 0)
    {
      char Left = strings_CS.RevLastChar(line, index - 1);
      switch (Left)
      {
        case '&':
          {
            int LeftIndex = line.LastIndexOf("&", index);
            if (LeftIndex > 0 && line[LeftIndex - 1] != '&')
              MakeItInteger = true;
            break;
          }
        case '+':
          {
            int LeftIndex = line.LastIndexOf(Left, index);
            string LeftID = strings_CS.RevPathTest(line, LeftIndex - 1, false);
            string LeftIDType = Members.GetVariableConvertedType(LeftID);
            if (LeftIDType == "Integer" || LeftIDType == "System.Int32")
              MakeItInteger = true;
            break;
          }
        case '-':
          {
            MakeItInteger = true;
            break;
          }
        case '=':
          {
            int LeftIndex = line.LastIndexOf(Left, index);
            if (LeftIndex > 0 && (line[LeftIndex - 1] == '=' || line[LeftIndex - 1] == '!'))
            {
              string LeftID = strings_CS.RevPathTest(line, LeftIndex - 1, false);
              string LeftIDType = Members.GetVariableConvertedType(LeftID);
              if (LeftIDType == "Integer" || LeftIDType == "System.Int32")
                MakeItInteger = true;
            }
            break;
          }
        case '|':
          {
            int LeftIndex = line.LastIndexOf("|", index);
            if (LeftIndex > 0 && line[LeftIndex - 1] != '|')
              MakeItInteger = true;
            break;
          }
        case '<':
          {
            int LeftIndex = line.LastIndexOf("<", index);
            if (LeftIndex > 0 && line[LeftIndex - 1] == '<')
              MakeItInteger = true;
            else
            {
              LeftIndex = line.LastIndexOf("<", index);
              string LeftID = strings_CS.RevPathTest(line, LeftIndex, false);
              string LeftIDType = Members.GetVariableConvertedType(LeftID);
              if (LeftIDType == "Integer" || LeftIDType == "System.Int32")
                MakeItInteger = true;
            }
            break;
          }
        case '>':
          {
            int LeftIndex = line.LastIndexOf(">", index);
            if (LeftIndex > 0 && line[LeftIndex - 1] == '>')
              MakeItInteger = true;
            else
            {
              LeftIndex = line.LastIndexOf(">", index);
              string LeftID = strings_CS.RevPathTest(line, LeftIndex, false);
              string LeftIDType = Members.GetVariableConvertedType(LeftID);
              if (LeftIDType == "Integer" || LeftIDType == "System.Int32")
                MakeItInteger = true;
            }
            break;
          }
      }

      // The right side is checked only when the left side did not decide and there is text after
      // the literal.
      if (!MakeItInteger && index + charLiteral.Length < line.Length)
      {
        char Right = strings_CS.MonmediateChar(line, index + charLiteral.Length);
        switch (Right)
        {
          // A following != counts when it is followed by '&', a digit or an Integer-typed
          // variable.
          case '!':
            {
              int RightIndex = line.IndexOf(Right, index);
              if (RightIndex < line.Length - 1 && line[RightIndex + 1] == '=')
              {
                char RightRight = strings_CS.MonmediateChar(line, RightIndex + 2);
                if (RightRight == '&' || char.IsDigit(RightRight))
                  MakeItInteger = true;
                else
                {
                  string RightID = strings_CS.MonPathTest(line, RightIndex + 1, false);
                  string RightIDType = Members.GetVariableConvertedType(RightID);
                  if (RightIDType == "Integer" || RightIDType == "System.Int32")
                    MakeItInteger = true;
                }
              }
              break;
            }
          case '&':
            {
              int RightIndex = line.IndexOf("&", index);
              if (RightIndex < line.Length - 1 && line[RightIndex + 1] != '&')
                MakeItInteger = true;
              break;
            }
          // + before a number is arithmetic too, unless a + before may join a string to the literal
          // or a cast before takes it (the cast's conversion writes a char's code).
          case '+':
            {
              int RightIndex = line.IndexOf(Right, index);
              string RightID = strings_CS.MonPathTest(line, RightIndex + 1, false);
              string RightIDType = Members.GetVariableConvertedType(RightID);
              if (RightIDType == "Integer" || RightIDType == "System.Int32" || Left != '+' && Left != ')' && char.IsDigit(strings_CS.MonmediateChar(line, RightIndex + 1)))
                MakeItInteger = true;
              break;
            }
          case '-':
            {
              MakeItInteger = true;
              break;
            }
          case '|':
            {
              int RightIndex = line.IndexOf("|", index);
              if (RightIndex < line.Length - 1 && line[RightIndex + 1] != '|')
                MakeItInteger = true;
              break;
            }
          case '<':
            {
              int RightIndex = line.IndexOf("<", index);
              if (RightIndex < line.Length - 1 && line[RightIndex + 1] == '<')
                MakeItInteger = true;
              else
              {
                char RightRight = strings_CS.MonmediateChar(line, RightIndex + 1);
                if (RightRight == '&' || char.IsDigit(RightRight))
                  MakeItInteger = true;
                else
                {
                  string RightID = strings_CS.MonPathTest(line, RightIndex, false);
                  string RightIDType = Members.GetVariableConvertedType(RightID);
                  if (RightIDType == "Integer" || RightIDType == "System.Int32")
                    MakeItInteger = true;
                }
              }
              break;
            }
          case '>':
            {
              int RightIndex = line.IndexOf(">", index);
              if (RightIndex < line.Length - 1 && line[RightIndex + 1] == '>')
                MakeItInteger = true;
              else
              {
                char RightRight = strings_CS.MonmediateChar(line, RightIndex + 1);
                if (RightRight == '&' || char.IsDigit(RightRight))
                  MakeItInteger = true;
                else
                {
                  string RightID = strings_CS.MonPathTest(line, RightIndex, false);
                  string RightIDType = Members.GetVariableConvertedType(RightID);
                  if (RightIDType == "Integer" || RightIDType == "System.Int32")
                    MakeItInteger = true;
                }
              }
              break;
            }
        }
      }

      if (!MakeItInteger)
        if (strings_CS.RevPathTest(line, index, false).Trim() == "(byte)")
          MakeItInteger = true;

      // The ")" goes in first, after the literal, so index still marks the place for "AscW(".
      if (MakeItInteger)
      {
        if (index + charLiteral.Length == line.Length)
          line += ")";
        else
          line = line.Insert(index + charLiteral.Length, ")");
        line = line.Insert(index, "AscW(");
      }
    }
  }

  /// <summary>
  /// Returns true when expression at index is the last operand before a ')' whose '(' follows a
  /// word starting with the z_a555.z_a588 text or with "TryCast". Example: in TryCast(obj, Foo),
  /// "Foo" at its index gives true. It returns false when nothing follows the expression or the
  /// next character is not ')'.
  /// </summary>
  internal static bool IsCastOperand(string line, string expression, int index)
  {
    if (line.Length > index + expression.Length)
      if (line.Substring(index + expression.Length, 1) == ")")
      {
        int LeftRoundBracketIndex = strings_CS.RevparenthesisClosing(line, index + expression.Length, strings_CS.inputType.Round);
        string WordBeforeBracket = strings_CS.LastWordOf(line.Substring(0, LeftRoundBracketIndex));
        if (strings_CS.StartsWithIgnoreCase(WordBeforeBracket, z_a555.z_a588) || strings_CS.StartsWithIgnoreCase(WordBeforeBracket, "TryCast"))
          return true;
      }
    return false;
  }

  /// <summary>
  /// Pulls simple assignments out of parentheses. In "(name = value)", where the left side is a
  /// plain identifier and the '=' belongs directly to that '(', the parentheses and "= value" are
  /// removed, leaving name in place. "name = value" is then appended to output as its own
  /// statement, after IncrementConversion.ConvertIncrements and
  /// StylizeCode.BeautifyAndStylizeSourceCode. Example: while ((n = Read()) &gt; 0) leaves while (n
  /// &gt; 0) and appends n = Read().
  /// </summary>
  internal static void MoveEmbeddedAssignments(ref string line, StringBuilder output, StylizeCode.OpenBlock block)
  {
    if (line.IndexOf("=") > -1)
    {
      int Index = -1;
      while ((Index = line.IndexOf("(", Index + 1)) > -1)
      {
        int IndexEnd = strings_CS.parenthesisClosing(line, Index, strings_CS.inputType.Round);
        if (IndexEnd > -1)
        {
          int EqualsIndex = strings_CS.InStr(line, "=", Index, false, true);
          // The '=' is rejected when it is part of "==" or "!=", when it lies past the end of this
          // '(' group, or when a nearer '(' owns it. In the example, the outer parenthesis fails
          // this last test.
          if (EqualsIndex > -1 && line[EqualsIndex + 1] != '=' && line[EqualsIndex - 1] != '!' &&
              EqualsIndex < IndexEnd && Index == strings_CS.RevOpeningPosition(line, EqualsIndex,
              strings_CS.inputType.Round))
          {
            string Left = line.Substring(Index + 1, EqualsIndex - Index - 1).Trim();
            if (Conversion.IsSimpleIdentifier(Left))
            {
              string Right = line.Substring(Index + 1, IndexEnd - Index - 1).Trim();
              line = line.Remove(EqualsIndex, 1 + IndexEnd - EqualsIndex);
              line = line.Remove(Index, 1);
              strings_CS.CondenseSpace(ref line);
              string StartOfLine = strings_CS.LeadingWhitespace(line);
              List<string> Lines = new List<string>();
              Right += ";";
              Lines.Add(Right);
              IncrementConversion.ConvertIncrements(ref Right, true, Lines, 0);
              // When ConvertIncrements added lines, the statements from the second line on replace
              // the single statement, each with the line's indentation and without its ';'.
              if (Lines.Count > 1)
              {
                Right = "";
                for (int Count = 1; Count < Lines.Count; Count++)
                {
                  if (Count > 1)
                    Right += strings_CS.NewLine;
                  string SecondPart = Lines[Count].TrimEnd().TrimEnd(';');
                  Right = Right + StartOfLine + SecondPart;
                }
              }
              else
                Right = StartOfLine + Right.TrimEnd(';');
              Right = StylizeCode.BeautifyAndStylizeSourceCode(Right, true, true, true, false);
              output.Append(strings_CS.NewLine + Right);
              // For while blocks the assignment is also added to the block's AddedLines text, which
              // CloseBlocks copies onto the closed block.
              if (block.Kind == StylizeCode.BlockType.WhileBlock)
                if (Lines.Count > 1)
                {
                  foreach (string Line in strings_CS.Split(Right))
                  {
                    string Statement = Line.TrimEnd('\r');
                    block.AddedLines += strings_CS.NewLine + StartOfLine + IndentString +
                        Statement.TrimStart();
                  }
                }
                else
                  block.AddedLines += strings_CS.NewLine + StartOfLine + IndentString +
                      Right.TrimStart();
            }
          }
        }
      }
    }
  }

  /// <summary>
  /// Rewrites query clauses on one line, using words held in z_a555. For each z_a555.z_a634 word,
  /// later ones before the next z_a555.z_a690 become commas, provided no z_a555.z_a563,
  /// z_a555.z_a721 or z_a555.z_a564 word stands between. Each z_a555.z_a562 before that point gets
  /// " = Group" after its variable, its "variable.Key" references are replaced with a key name, and
  /// the last z_a555.z_a563 before it gets the z_a555.z_a561 word in front. Finally a set of these
  /// words is capitalised.
  /// </summary>
  internal static void ConvertQueryExpressions(ref string line)
  {
    bool HandledAny = false;
    int Index = -1;
    int Index1 = -1;
    int GroupIndex = 0;
    while ((Index1 = strings_CS.StringIndex(line, z_a555.z_a634, Index + 1, false, true)) > -1)
    {
      HandledAny = true;

      int Index2 = strings_CS.StringIndex(line, z_a555.z_a690, Index1, false, true);
      if (Index2 > -1)
        Index = Index2;
      else
        Index = Index1;

      int Index3 = Index1 + 1;
      while ((Index3 = strings_CS.StringIndex(line, z_a555.z_a634, Index3 + 1, false, true)) > -1)
        if (Index3 < Index2)
        {
          int Index4 = strings_CS.StringIndex(line, z_a555.z_a563, Index1, false, true);
          int Index5 = strings_CS.StringIndex(line, z_a555.z_a721, Index1, false, true);
          int Index6 = strings_CS.StringIndex(line, z_a555.z_a564, Index1, false, true);
          if (Index4 == -1 || Index4 > Index3)
            if (Index5 == -1 || Index5 > Index3)
              if (Index6 == -1 || Index6 > Index3)
              {
                strings_CS.InsertCS(ref line, Index3, z_a555.z_a634.Length, ",");
                Index2 = strings_CS.StringIndex(line, z_a555.z_a690, Index1, false, true);
              }
        }

      if (Index2 > -1)
      {
        int IndexAggregate = -1;
        int Index10 = Index1;
        while ((Index10 = strings_CS.StringIndex(line, z_a555.z_a562, Index10 + 1, false, true)) > -1 && Index10 < Index2)
        {
          string Variable = strings_CS.FirstWordOf(line.Substring(Index10 + z_a555.z_a562.Length));
          strings_CS.InsertLegal(ref line, Variable, Variable + " = Group", false, false, true);
          string Key = "";
          string Key1 = "";
          int Index11 = strings_CS.InStrRevLegal(line, z_a555.z_a558, Index10, false, true);
          if (Index11 > Index1)
          {
            int StartIndex = Index11 + z_a555.z_a558.Length;
            string Selector = line.Substring(StartIndex, Index10 - StartIndex).Trim();
            // A selector that is not a simple identifier gets a name: "GroupKey == " is inserted
            // before it. Later selectors on the same line get GroupKey2, GroupKey3 and so on,
            // because GroupIndex counts across the whole line.
            if (!Conversion.IsSimpleIdentifier(Selector))
            {
              GroupIndex++;
              if (GroupIndex == 1)
                Key = "GroupKey";
              else
                Key = "GroupKey" + GroupIndex.ToString();
              Key1 = Key;
              string KeyLine = Key + " == ";
              line = line.Insert(StartIndex + 1, KeyLine);
              Index10 += KeyLine.Length;
              Index2 = strings_CS.StringIndex(line, z_a555.z_a690, Index1, false, true);
            }
          }
          if (Key.Length == 0)
          {
            Key = strings_CS.LeadingExpression(line.Substring(0, Index10));
            Key1 = strings_CS.LastWordOf(Key);
          }
          string IDKey = Variable + ".Key";
          strings_CS.InsertLegal(ref line, IDKey, Key1, true, false, true);

          Index11 = strings_CS.InStrRevLegal(line, z_a555.z_a563, Index10, false, true);
          // IndexAggregate keeps the z_a555.z_a561 word from being inserted twice before the same
          // clause, since a later group must find an occurrence further to the right.
          if (Index11 > -1)
            if (Index11 > IndexAggregate)
            {
              IndexAggregate = Index11;
              line = line.Insert(Index11, z_a555.z_a561 + " ");
              Index10 += z_a555.z_a561.Length + 1;
            }

          Index2 = strings_CS.StringIndex(line, z_a555.z_a690, Index1, false, true);
        }
      }

      // When the text between z_a555.z_a634 and z_a555.z_a645 is a type and a name separated by
      // exactly one space, they are swapped around the z_a555.z_a712 word: "T x" becomes " x ",
      // that word, and " T ".
      int Index7 = strings_CS.StringIndex(line, z_a555.z_a645, Index1, false, true);
      if (Index7 > -1)
      {
        int Index8 = Index1 + z_a555.z_a634.Length;
        string From = line.Substring(Index8, Index7 - Index8).Trim();
        if (strings_CS.countChar(From, " ", false) == 1)
        {
          int Index9 = strings_CS.InStr(From, " ", 0);
          string FromType = From.Substring(0, Index9);
          string FromID = From.Substring(Index9 + 1);
          strings_CS.InsertCS(ref line, Index8, Index7 - Index8, " " + FromID + " " +
              z_a555.z_a712 + " " + FromType + " ");
        }
      }
    }

    // The capitalisation runs only when at least one z_a555.z_a634 word was found. The
    // z_a555.z_a566 word is replaced with z_a555.z_a567 instead of being capitalised.
    if (HandledAny)
    {
      strings_CS.InsertLegal(ref line, z_a555.z_a557, strings_CS.CapitalizeWord(z_a555.z_a557), true, false, true);
      strings_CS.InsertLegal(ref line, z_a555.z_a558, strings_CS.CapitalizeWord(z_a555.z_a558), true, false, true);
      strings_CS.InsertLegal(ref line, z_a555.z_a559, strings_CS.CapitalizeWord(z_a555.z_a559), true, false, true);
      strings_CS.InsertLegal(ref line, z_a555.z_a560, strings_CS.CapitalizeWord(z_a555.z_a560), true, false, true);
      strings_CS.InsertLegal(ref line, z_a555.z_a634, strings_CS.CapitalizeWord(z_a555.z_a634), true, false, true);
      strings_CS.InsertLegal(ref line, z_a555.z_a561, strings_CS.CapitalizeWord(z_a555.z_a561), true, false, true);
      strings_CS.InsertLegal(ref line, z_a555.z_a645, strings_CS.CapitalizeWord(z_a555.z_a645), true, false, true);
      strings_CS.InsertLegal(ref line, z_a555.z_a562, strings_CS.CapitalizeWord(z_a555.z_a562), true, false, true);
      strings_CS.InsertLegal(ref line, z_a555.z_a563, strings_CS.CapitalizeWord(z_a555.z_a563), true, false, true);
      strings_CS.InsertLegal(ref line, z_a555.z_a564, strings_CS.CapitalizeWord(z_a555.z_a564), true, false, true);
      strings_CS.InsertLegal(ref line, z_a555.z_a565, strings_CS.CapitalizeWord(z_a555.z_a565), true, false, true);
      strings_CS.InsertLegal(ref line, z_a555.z_a566, z_a555.z_a567, true, false, true);
      strings_CS.InsertLegal(ref line, z_a555.z_a690, strings_CS.CapitalizeWord(z_a555.z_a690), true, false, true);
      strings_CS.InsertLegal(ref line, z_a555.z_a721, strings_CS.CapitalizeWord(z_a555.z_a721), true, false, true);
    }
  }

  /// <summary>
  /// Looks at the first #If ... #End If at or after startIndex. When a branch's last code line
  /// continues into the next statement from the directive closing that branch, as
  /// SourceCleanup.ContinuesOnNextLine decides, the statement after #End If is copied into every
  /// branch. It is appended to the branch's last line where that line continues, or inserted as its
  /// own line before the directive where it does not. The statement's own line is overwritten with
  /// IgnoreLineMarker. The method returns true only when something was copied.
  /// </summary>
  internal static bool RepeatStatementInConditionalBranches(List<string> lines, int startIndex)
  {
    List<int> Indexes = new List<int>();
    List<bool> Replaced = new List<bool>();
    bool ReAddedFirstLine = false;
    bool Changed = false;
    int IfIndex = 0;
    for (int Count = startIndex; Count < lines.Count; Count++)
    {
      // Only the #Else and #End If directives of the outer #If, at depth one, close a branch;
      // nested ones are skipped.
      if (IfIndex == 1)
      {
        if (lines[Count].TrimStart().StartsWith("#Else"))
          ReAddedFirstLine = true;
        if (lines[Count].TrimStart().StartsWith("#Else") || lines[Count].TrimStart().StartsWith("#End If"))
        {
          Indexes.Add(Count);
          Replaced.Add(false);
          int Index1 = CodeBlockHelper.GetPreviousLine(lines, Count - 1);
          if (!lines[Index1].TrimStart().StartsWith("#"))
          {
            int Index2 = CodeBlockHelper.GetNextStatementLine(lines, Count, true, false);
            if (Index2 > -1)
            {
              string Remainder = lines[Index2].Trim();
              string Remainder1;
              SplitOffComment(ref Remainder, out Remainder1);
              if (Remainder.Length > 0)
                if (SourceCleanup.ContinuesOnNextLine(lines[Index1].TrimEnd('\r'), Remainder, false))
                {
                  Changed = true;
                  Replaced[Replaced.Count - 1] = true;
                }
            }
          }
        }
      }
      if (lines[Count].TrimStart().StartsWith("#If"))
        IfIndex++;
      else if (lines[Count].TrimStart().StartsWith("#End If"))
      {
        if (IfIndex == 1)
        {
          // When no branch continues, the scan stops at the outer #End If and returns false.
          if (!Changed)
            break;
          int Index2 = CodeBlockHelper.GetNextStatementLine(lines, Count + 1, true, false);
          if (Index2 > -1)
          {
            string SingleLine = lines[Index2];
            lines[Index2] = IgnoreLineMarker;
            // When there is no #Else, an #Else branch holding the statement is added before #End
            // If.
            if (!ReAddedFirstLine)
            {
              int Index3 = Count;
              lines.Insert(Index3, SingleLine);
              lines.Insert(Index3, strings_CS.LeadingWhitespace(lines[startIndex]) + "#Else");
            }
            // Branches are handled from last to first, so inserting into a later branch does not
            // shift the recorded positions of earlier ones.
            for (int Count1 = Indexes.Count - 1; Count1 >= 0; Count1--)
              if (Replaced[Count1])
                lines[Indexes[Count1] - 1] = lines[Indexes[Count1] - 1].TrimEnd('\r') + " " + SingleLine.TrimStart();
              else
                lines.Insert(Indexes[Count1], SingleLine);
          }
          else
            Changed = false;
          break;
        }
        else
          IfIndex--;
      }
    }
    return Changed;
  }

  /// <summary>
  /// Replaces + and += between name and a string literal with the TempAddition and
  /// TempAdditionEquals words, after first spacing name+ and +name. Example: s + "x" becomes s
  /// InstantVBTempAddition "x", and "x" + s becomes "x" InstantVBTempAddition s. The last two
  /// replacements are plain string.Replace calls, without the string-aware search used by the ones
  /// before.
  /// </summary>
  internal static void MarkStringAdditions(ref string line, string name)
  {
    strings_CS.InsertCS(ref line, name + "+", name + " +", true, false, true);
    strings_CS.InsertCS(ref line, name + " += \"", name + " InstantVBTempAdditionEquals \"", false, false, true);
    strings_CS.InsertCS(ref line, name + " +=\"", name + " InstantVBTempAdditionEquals \"", false, false, true);
    strings_CS.InsertCS(ref line, name + " + \"", name + " InstantVBTempAddition \"", true, false, true);
    strings_CS.InsertCS(ref line, name + " +\"", name + " InstantVBTempAddition \"", true, false, true);
    strings_CS.InsertCS(ref line, "+" + name, "+ " + name, true, true, true);
    line = line.Replace("\" + " + name, "\" InstantVBTempAddition " + name);
    line = line.Replace("\"+ " + name, "\" InstantVBTempAddition " + name);
  }

  /// <summary>
  /// Holds one short type name and its System-qualified form, as registered by the static
  /// constructor.
  /// </summary>
  private class TypeReplacement
  {
    internal string ShortName;
    internal string FullName;

    internal TypeReplacement(string shortName, string fullName)
    {
      ShortName = shortName;
      FullName = fullName;
    }
  }
}
