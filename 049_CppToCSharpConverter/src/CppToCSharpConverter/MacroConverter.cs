/*
 * Tracks C/C++ #define names while lines are converted, keeping simple object-like defines and
 * function-like macros apart. Each kind lives both in a file-wide table of definition lists and in
 * a stack of scoped tables that callers push and pop around nested code. AddDefine and AddMacro
 * record a definition, and they add a name to the caller's conditionalNames when it gets a second
 * distinct definition or carries a positive conditional number. ReplaceMacros rewrites a line from
 * these tables: a single unconditional definition is substituted in place, and a name with several
 * definitions turns the line into an #if/#elif/#else/#endif group of alternative lines. The
 * Disable and Enable methods switch off, or make unconditional, every entry tagged with one
 * conditional number.
 */
using System;
using System.Collections.Generic;

namespace CppToCSharpConverter
{
    internal class MacroConverter
    {
        /// <summary>
        /// Each list holds the distinct definitions of the name in the order seen. A definition's
        /// 1-based position in the list is the number passed with the name to DeclarationHelpers.GetDefineName for the
        /// #if/#elif directives.
        /// </summary>
        private Dictionary<string, List<FunctionMacro>> fileMacros = new Dictionary<string, List<FunctionMacro>>(); // #define for whole file
        /// <summary>
        /// Stack of name-to-macro tables. AddMacro writes only to the top table, while
        /// ReplaceMacros walks every level. Each level keeps one definition per name, so a
        /// redefinition at the same level replaces the earlier one.
        /// </summary>
        private Stack<Dictionary<string, FunctionMacro>> scopedMacros = new Stack<Dictionary<string, FunctionMacro>>(); // #define within a function
        /// <summary>
        /// Same shape as fileMacros, but each entry is a SimpleDefine holding the replacement text
        /// and conditional number, kept in the order added.
        /// </summary>
        private Dictionary<string, List<SimpleDefine>> fileDefines = new Dictionary<string, List<SimpleDefine>>(); // #define for whole file
        /// <summary>
        /// Scoped replacement text by name, with only the newest value per level.
        /// </summary>
        private Stack<Dictionary<string, string>> scopedDefines = new Stack<Dictionary<string, string>>(); // #define within a function

        /// <summary>
        /// Starts with one scope on each stack, so definitions made before any push still land in a
        /// scoped table. Popping this base scope empties the stack, and after that the Add methods
        /// skip the scoped step entirely.
        /// </summary>
        internal MacroConverter()
        {
            PushMacroScope();
            PushDefineScope();
        }

        /// <summary>
        /// Called when nested code begins. Definitions added while this table is on top vanish with
        /// PopMacroScope, but their copies in fileMacros remain.
        /// </summary>
        internal void PushMacroScope()
        {
            scopedMacros.Push(new Dictionary<string, FunctionMacro>());
        }

        internal void PopMacroScope()
        {
            // Stack.Pop throws on an empty stack, so every pop needs an earlier matching push (the
            // constructor's push counts as one).
            scopedMacros.Pop();
        }

        internal void PushDefineScope()
        {
            scopedDefines.Push(new Dictionary<string, string>());
        }

        internal void PopDefineScope()
        {
            scopedDefines.Pop();
        }

        /// <summary>
        /// Records an object-like define in the top scoped table and appends it to fileDefines. A
        /// positive define number marks the entry conditional (HasDefine). Trace: adding X=1 with
        /// define 0 twice returns early the second time as a duplicate. Adding X=2 afterwards
        /// either drops X from fileDefines entirely (removeIfRepeated) or lists X in
        /// conditionalNames and appends, leaving two alternatives.
        /// </summary>
        internal void AddDefine(string name, string value, bool removeIfRepeated, List<string> conditionalNames, int define, bool flagSelfReference)
        {
            // True only when the current scope already held this name, that is, the name is
            // redefined at the same level.
            bool removedExistingInMap = false;
            if (scopedDefines.Count > 0)
            {
                if (scopedDefines.Peek().ContainsKey(name))
                {
                    scopedDefines.Peek().Remove(name);
                    removedExistingInMap = true;
                }
                // The old key is removed first because Dictionary.Add throws on an existing key.
                scopedDefines.Peek().Add(name, value);
            }

            if (fileDefines.ContainsKey(name))
            {
                // A same-level redefinition whose file list has exactly one entry replaces that
                // entry instead of becoming a second alternative.
                if (removedExistingInMap && fileDefines[name].Count == 1)
                {
                    fileDefines[name].RemoveAt(0);
                }
                else
                {
                    // An entry with the same value and either the same number or Define -1 (set by
                    // EnableDefines) counts as a duplicate. Nothing is appended, and
                    // conditionalNames is not touched.
                    foreach (var item in fileDefines[name])
                    {
                        if ((item.Define == -1 || item.Define == define) && item.Value == value)
                            return;
                    }
                    // Once a name is in conditionalNames, later differing values are appended
                    // without the removeIfRepeated check.
                    if (!conditionalNames.Contains(name))
                    {
                        if (removeIfRepeated)
                        {
                            // The second time we see the same thing, we know we shouldn't have defined it.
                            fileDefines.Remove(name);
                            return;
                        }
                        conditionalNames.Add(name);
                    }
                }
            }
            else
            {
                fileDefines.Add(name, new List<SimpleDefine>());
                // On first sighting, a positive number alone is enough to list the name as
                // conditional, even with a single definition.
                if (define > 0 && !conditionalNames.Contains(name))
                    conditionalNames.Add(name);
            }
            // Occurrences of the name inside its own value get the DorbevoTempFlag_ suffix before
            // the value is stored.
            if (flagSelfReference)
                StringHelpers.ReplaceWord(ref value, name, name + "DorbevoTempFlag_", true, false, true);
            // The entry's 1-based position in this list is the number ReplaceMacros later passes
            // to GetDefineName.
            fileDefines[name].Add(new SimpleDefine(value, define));
        }

        /// <summary>
        /// Same bookkeeping as AddDefine, for function-like macros. A duplicate must also have an
        /// identical parameter list (SameParameters), and no self-reference flagging is done.
        /// </summary>
        internal void AddMacro(string name, string[] parameters, string body, bool isVariadic, bool removeIfRepeated, List<string> conditionalNames, int define)
        {
            // The same FunctionMacro instance goes into both the scoped table and fileMacros.
            // ReplaceMacros checks Valid only for the file-level copy.
            var definedVal = new FunctionMacro(parameters, body, isVariadic, define);

            bool removedExistingInMap = false;
            if (scopedMacros.Count > 0)
            {
                if (scopedMacros.Peek().ContainsKey(name))
                {
                    scopedMacros.Peek().Remove(name);
                    removedExistingInMap = true;
                }
                scopedMacros.Peek().Add(name, definedVal);
            }

            if (fileMacros.ContainsKey(name))
            {
                if (removedExistingInMap && fileMacros[name].Count == 1)
                {
                    fileMacros[name].RemoveAt(0);
                }
                else
                {
                    foreach (var item in fileMacros[name])
                    {
                        if ((item.Define == -1 || item.Define == definedVal.Define) && item.Value == definedVal.Value && SameParameters(item.Parameters, definedVal.Parameters))
                            return;
                    }
                    if (!conditionalNames.Contains(name))
                    {
                        if (removeIfRepeated)
                        {
                            // The second time we see the same thing, we know we shouldn't have defined it.
                            fileMacros.Remove(name);
                            return;
                        }
                        conditionalNames.Add(name);
                    }
                }
            }
            else
            {
                fileMacros.Add(name, new List<FunctionMacro>());
                if (define > 0 && !conditionalNames.Contains(name))
                    conditionalNames.Add(name);
            }
            fileMacros[name].Add(definedVal);
        }

        /// <summary>
        /// Ordinal element-by-element comparison. Two null arrays match, while null against
        /// non-null does not. For example, ["a","b"] against ["a","c"] fails at index 1.
        /// </summary>
        private static bool SameParameters(string[] first, string[] second)
        {
            if (first == null || second == null) return first == second;
            if (first.Length != second.Length) return false;
            for (int i = 0; i < first.Length; i++)
            {
                if (first[i] != second[i]) return false;
            }
            return true;
        }

        /// <summary>
        /// Sets Valid to false on entries with this number, so ReplaceMacros skips them both as
        /// single definitions and as alternatives. Entries stay in their lists, so the alternative
        /// numbers of the others don't shift.
        /// </summary>
        internal void DisableDefines(int define)
        {
            foreach (var key in fileDefines.Keys)
            {
                var origList = fileDefines[key];
                foreach (var item in origList)
                {
                    if (item.Define == define)
                        item.Valid = false;
                }
            }
        }

        /// <summary>
        /// Re-validates entries with this number and resets Define to -1, which the duplicate check
        /// in AddDefine treats as matching any number. HasDefine keeps its constructor value, so
        /// such an entry still takes the alternatives path in ReplaceMacros.
        /// </summary>
        internal void EnableDefines(int define)
        {
            foreach (var key in fileDefines.Keys)
            {
                var origList = fileDefines[key];
                foreach (var item in origList)
                {
                    if (item.Define != define) continue;
                    item.Valid = true;
                    item.Define = -1;
                }
            }
        }

        /// <summary>
        /// Macro counterpart of DisableDefines, acting on fileMacros only.
        /// </summary>
        internal void DisableMacros(int define)
        {
            foreach (var key in fileMacros.Keys)
            {
                var origList = fileMacros[key];
                foreach (var item in origList)
                {
                    if (item.Define == define)
                        item.Valid = false;
                }
            }
        }

        /// <summary>
        /// Macro counterpart of EnableDefines: the entry becomes valid again and its Define becomes
        /// -1.
        /// </summary>
        internal void EnableMacros(int define)
        {
            foreach (var key in fileMacros.Keys)
            {
                var origList = fileMacros[key];
                foreach (var item in origList)
                {
                    if (item.Define != define) continue;
                    item.Valid = true;
                    item.Define = -1;
                }
            }
        }

        /// <summary>
        /// Order matters: scoped defines, then file defines, then scoped and file macros when
        /// MiscOptions.ExpandMacrosInline is set. The first file-level name that yields alternatives ends the call. So
        /// at most one name per call is split into #if/#elif/#else/#endif lines, and no macro is
        /// expanded on that line.
        /// </summary>
        internal void ReplaceMacros(ref string line, bool definesOnly, out bool replaced, out List<string> alternativeLines, out bool hasAlternatives, List<string> conditionalNames, bool skipScoped)
        {
            replaced = false;
            hasAlternatives = false;
            alternativeLines = null;
            // Detects lines that are themselves #define directives. For these, ReplaceDefine
            // rewrites only the value part, and ExpandMacro leaves the name being defined alone.
            var isDefine = line.TrimStart(new char[0]).StartsWith("#define ", StringComparison.Ordinal);
            int defineIndex;
            if (isDefine)
            {
                defineIndex = line.IndexOf("#define ", StringComparison.Ordinal);
            }
            else
            {
                defineIndex = -1;
            }
            // skipScoped skips the scoped tables here. Further down it also leaves every
            // multi-definition name untouched, so only single unconditional file-level definitions
            // apply.
            if (!skipScoped && scopedDefines.Count > 0)
            {
                // Stack.ToArray lists the top scope first, so the innermost definitions substitute
                // before outer ones.
                var defineScopeArray = scopedDefines.ToArray();
                for (int i = 0; i < defineScopeArray.Length; i++)
                {
                    foreach (var key in defineScopeArray[i].Keys)
                    {
                        bool valueUnused;
                        ReplaceDefine(ref line, key, defineScopeArray[i][key], isDefine, out valueUnused, null, skipScoped);
                    }
                }
            }
            bool found;

            foreach (var name in fileDefines.Keys)
            {
                if (StringHelpers.IndexOf(line, name, 0, false, true) <= -1) continue;
                // A single entry without a conditional number is substituted straight into line,
                // unless DisableDefines has marked it invalid.
                if (fileDefines[name].Count == 1 && !fileDefines[name][0].HasDefine)
                {
                    if (fileDefines[name][0].Valid)
                    {
                        ReplaceDefine(ref line, name, fileDefines[name][0].Value, isDefine, out found, conditionalNames, skipScoped);
                    }
                    continue;
                }
                // With definesOnly set, conditional defines stay in the line unchanged.
                if (definesOnly || skipScoped) continue;
                var alternativeCount = 0;
                // Each valid definition is tried on a copy of the line. index is the position in
                // the full list, invalid entries included, so list [A(invalid), B, C] yields "#if"
                // with 2 and "#elif" with 3.
                for (var index = 1; index <= fileDefines[name].Count; index++)
                {
                    if (!fileDefines[name][index - 1].Valid) continue;
                    var temp = line;
                    ReplaceDefine(ref temp, name, fileDefines[name][index - 1].Value, isDefine, out found, conditionalNames, skipScoped);
                    // A copy that ReplaceDefine left unchanged gets no branch of its own.
                    if (!found) continue;
                    if (alternativeLines == null)
                        alternativeLines = new List<string>();
                    hasAlternatives = true;
                    alternativeCount++;
                    if (alternativeCount == 1)
                        alternativeLines.Add("#if " + DeclarationHelpers.GetDefineName(name, index));
                    else
                        alternativeLines.Add("#elif " + DeclarationHelpers.GetDefineName(name, index));
                    alternativeLines.Add(temp);
                }
                // Only the first name that yields alternatives is handled. A name that yields none
                // moves on to the next key.
                if (!hasAlternatives) continue;
                var elseLine = line;
                // The #else branch keeps the name, with the DorbevoTempImmunity suffix.
                StringHelpers.ReplaceAll(ref elseLine, name, name + "DorbevoTempImmunity", true, false, true);
                alternativeLines.Add("#else");
                alternativeLines.Add(elseLine);
                alternativeLines.Add("#endif");
                return;
            }

            // Macros are expanded only when definesOnly is false and
            // MiscOptions.ExpandMacrosInline is set.
            if (definesOnly) return;
            if (MiscOptions.ExpandMacrosInline)
            {
                if (!skipScoped && scopedMacros.Count > 0)
                {
                    var macroScopeArray = scopedMacros.ToArray();
                    for (int i = 0; i < macroScopeArray.Length; i++)
                    {
                        foreach (var key in macroScopeArray[i].Keys)
                        {
                            // Scoped macros expand directly into line with no alternatives.
                            ExpandMacro(ref line, key, macroScopeArray[i][key], defineIndex, ref replaced, null, skipScoped);
                        }
                    }
                }
                foreach (var name in fileMacros.Keys)
                {
                    if (StringHelpers.IndexOf(line, name, 0, false, true) <= -1) continue;
                    if (fileMacros[name].Count == 1 && !fileMacros[name][0].HasDefine)
                    {
                        if (fileMacros[name][0].Valid)
                        {
                            ExpandMacro(ref line, name, fileMacros[name][0], defineIndex, ref replaced, conditionalNames, skipScoped);
                        }
                        continue;
                    }
                    // Under skipScoped, conditional macros are left unexpanded.
                    if (skipScoped) continue;
                    var alternativeCount = 0;
                    for (var index = 1; index <= fileMacros[name].Count; index++)
                    {
                        if (fileMacros[name][index - 1].Valid == false) continue;
                        var temp = line;
                        var tempExpanded = false;
                        ExpandMacro(ref temp, name, fileMacros[name][index - 1], defineIndex, ref tempExpanded, conditionalNames, skipScoped);
                        if (!tempExpanded) continue;
                        // replaced is also set for alternative expansions, even though line itself
                        // is unchanged; the caller receives the expansions only through
                        // alternativeLines.
                        replaced = true;
                        if (alternativeLines == null)
                            alternativeLines = new List<string>();
                        hasAlternatives = true;
                        alternativeCount++;
                        if (alternativeCount == 1)
                            alternativeLines.Add("#if " + DeclarationHelpers.GetDefineName(name, index));
                        else
                            alternativeLines.Add("#elif " + DeclarationHelpers.GetDefineName(name, index));
                        alternativeLines.Add(temp);
                    }
                    if (!hasAlternatives) continue;
                    var elseLine = line;
                    StringHelpers.ReplaceAll(ref elseLine, name, name + "DorbevoTempImmunity", true, false, true);
                    alternativeLines.Add("#else");
                    alternativeLines.Add(elseLine);
                    alternativeLines.Add("#endif");
                    return;
                }
            }
        }

        /// <summary>
        /// On a #define line, only the text after the defined name is rewritten, and the line is
        /// rebuilt with its original indent and single spacing. For example, "  #define B A + 1"
        /// with A→2 becomes "  #define B 2 + 1". Other lines have every match replaced unless the
        /// trimmed line starts with _g1560._g1625, a space and the value.
        /// </summary>
        private void ReplaceDefine(ref string line, string name, string value, bool isDefineLine, out bool replaced, List<string> conditionalNames, bool skipScoped)
        {
            replaced = false;
            if (StringHelpers.IndexOf(line, name, 0, false, true) <= -1) return;
            if (isDefineLine)
            {
                var defineIndex = line.IndexOf("#define ", StringComparison.Ordinal);
                var definition = line.Substring(defineIndex + "#define ".Length).Trim();
                var definedName = StringHelpers.GetFirstWord(definition);
                var definedValue = definition.Substring(definedName.Length).Trim();
                // The defined name itself is never replaced. If the value doesn't mention name,
                // replaced stays false.
                if (StringHelpers.IndexOf(definedValue, name, 0, false, true) <= -1) return;
                StringHelpers.ReplaceAll(ref definedValue, name, value, true, false, true);
                line = StringHelpers.GetIndent(line) + "#define " + definedName + " " + definedValue;
                replaced = true;
                return;
            }
            if (!line.TrimStart(new char[0]).StartsWith(_g1560._g1625 + " " + value, StringComparison.Ordinal))
            {
                StringHelpers.ReplaceAll(ref line, name, value, true, false, true);
                replaced = true;
            }
        }

        /// <summary>
        /// Finds each call written as name plus "(", matches its closing parenthesis, substitutes
        /// the arguments into a copy of the body and splices that over the whole call. expanded is
        /// only ever set here, never cleared, so callers pass it in false.
        /// </summary>
        private void ExpandMacro(ref string line, string name, FunctionMacro macro, int defineIndex, ref bool expanded, List<string> conditionalNames, bool skipScoped)
        {
            if (line.IndexOf('(') > -1)
            {
                // Turns "name (" into "name(" so the search below also finds calls written with
                // one space.
                StringHelpers.ReplaceAll(ref line, name + " (", name + "(", true, false, true);
            }

            int position = -1;
            // The search resumes one character past the previous match start, which can lie inside
            // text just spliced in.
            while ((position = StringHelpers.IndexOfWord(line, name + "(", position + 1, false, true)) > -1)
            {
                // On a #define line, a match starting within two characters after "#define " is
                // the macro being defined. For example, in "#define F(x) x" (defineIndex 0, limit
                // 10), F at 8 is skipped.
                if (defineIndex > -1 && position < (defineIndex + "#define ".Length + 2))
                // Don't alter this macro being #defined.
                {
                    continue;
                }

                // Because the match was name + "(", this index is the opening parenthesis.
                int openIndex = position + name.Length;
                int closeIndex = StringHelpers.GetClosingIndex(line, openIndex, ArgumentGrouping.Round);
                if (closeIndex <= -1) continue;
                string argumentText = StringHelpers.GetInnerText(line, openIndex, ArgumentGrouping.Round);
                // Empty parentheses on a parameterless macro: the body, with its ## markers
                // removed, replaces everything from name through ")".
                if (argumentText.Trim().Length == 0 && macro.Parameters == null)
                {
                    // Macro with no arguments.
                    string body = macro.Value;
                    StringHelpers.ReplaceAll(ref body, "##", "", true, true, true);
                    StringHelpers.ReplaceRange(ref line, position, 1 + closeIndex - position, body);
                    expanded = true;
                    continue;
                }
                string[] arguments = StringHelpers.SplitArguments(argumentText, ',');
                // Parameters includes the "..." entry, so a variadic F(fmt, ...) needs at least
                // two arguments. Otherwise the argument count must match exactly.
                if (arguments.Length != macro.Parameters.Length && !(macro.IsVariadic && arguments.Length >= macro.Parameters.Length)) continue;
                string expansion = macro.Value;
                bool isPasting;
                // With ## in the body every occurrence of a parameter is replaced, not only those
                // IsWordAt accepts, and the ## markers are dropped.
                if (expansion.Contains("##"))
                {
                    StringHelpers.ReplaceAll(ref expansion, "##", "", true, true, true);
                    isPasting = true;
                }
                else
                {
                    isPasting = false;
                }

                for (int i = 0; i < arguments.Length; i++)
                {
                    // At the "..." parameter, the remaining arguments are trimmed and joined with
                    // ", " into __VA_ARGS__, which ends substitution for this call.
                    if (macro.IsVariadic && macro.Parameters[i] == "...")
                    {
                        var variadicArguments = "";
                        for (int j = i; j < arguments.Length; j++)
                        {
                            if (j > i)
                            {
                                variadicArguments += ", ";
                            }
                            variadicArguments += arguments[j].Trim();
                        }
                        StringHelpers.ReplaceWord(ref expansion, "__VA_ARGS__", variadicArguments, false);
                        break;
                    }
                    // Spaces after # and #@ are removed so the stringizing checks below find the
                    // operator directly before the parameter.
                    StringHelpers.ReplaceAll(ref expansion, "# " + macro.Parameters[i], "#" + macro.Parameters[i], true, true, true);
                    StringHelpers.ReplaceAll(ref expansion, "#@ " + macro.Parameters[i], "#@" + macro.Parameters[i], true, true, true);
                    int parameterIndex = -1;
                    bool replace;
                    while ((parameterIndex = StringHelpers.IndexOfWord(expansion, macro.Parameters[i], parameterIndex + 1, true, true)) > -1)
                    {
                        // A lone # before a parameter makes a string literal. For example, body
                        // "#x" with argument " a " becomes "\"a\"".
                        if (parameterIndex > 0 && expansion[parameterIndex - 1] == '#')
                        {
                            if (parameterIndex < 2 || expansion[parameterIndex - 2] != '#')
                            {
                                StringHelpers.ReplaceRange(ref expansion, parameterIndex - 1, 1 + macro.Parameters[i].Length, "\"" + arguments[i].Trim() + "\"");
                                continue;
                            }
                        }
                        // #@ before a parameter wraps the trimmed argument in single quotes.
                        if (parameterIndex > 1 && expansion[parameterIndex - 1] == '@' && expansion[parameterIndex - 2] == '#')
                        {
                            StringHelpers.ReplaceRange(ref expansion, parameterIndex - 2, 2 + macro.Parameters[i].Length, "'" + arguments[i].Trim() + "'");
                        }
                        else
                        {
                            replace = isPasting || StringHelpers.IsWordAt(expansion, macro.Parameters[i], parameterIndex);
                            if (!replace) continue;
                            StringHelpers.ReplaceRange(ref expansion, parameterIndex, macro.Parameters[i].Length, arguments[i].Trim());
                            parameterIndex += arguments[i].Trim().Length; // prevent replacing further text in a replacement (and infinite recursion) if the replacement string contains the word replaced.
                        }
                    }
                }
                // Replaces 1 + closeIndex - position characters. For "y = F(1);", F is at 4 and
                // ")" at 7, so the four characters "F(1)" are replaced.
                StringHelpers.ReplaceRange(ref line, position, 1 + closeIndex - position, expansion);
                expanded = true;
            }
        }

        /// <summary>
        /// Define holds the conditional number. HasDefine is true only when it was built with
        /// define &gt; 0, and it keeps that value after EnableMacros sets Define to -1. Valid
        /// starts true.
        /// </summary>
        private sealed class FunctionMacro
        {
            internal string[] Parameters;
            internal string Value;
            internal bool IsVariadic;
            internal int Define;
            internal bool HasDefine;
            internal bool Valid;

            internal FunctionMacro(string[] parameters, string value, bool isVariadic, int define)
            {
                Parameters = parameters;
                Value = value;
                IsVariadic = isVariadic;
                Define = define;
                if (Define > 0)
                    HasDefine = true;
                Valid = true;
            }
        }

        /// <summary>
        /// Object-like counterpart of FunctionMacro, with the same Define, HasDefine and Valid
        /// rules.
        /// </summary>
        private sealed class SimpleDefine
        {
            internal string Value;
            internal int Define;
            internal bool Valid;
            internal bool HasDefine;

            internal SimpleDefine(string value, int define)
            {
                Value = value;
                Define = define;
                if (Define > 0)
                    HasDefine = true;
                Valid = true;
            }
        }
    }

}
