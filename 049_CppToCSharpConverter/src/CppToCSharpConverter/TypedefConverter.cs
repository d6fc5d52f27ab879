/*
 * Records typedef names with the type text they stand for, and rewrites lines so later uses carry
 * that type. As with macros, each name has a file-wide list of entries (value, conditional number,
 * enclosing group) plus a stack of scoped name-to-value tables. A name with several entries
 * produces #if/#elif/#else/#endif alternative lines, or #If/#ElseIf/#Else/#End If for VB output.
 * AddTypedef runs each new statement through ReplaceTypedefs first, so earlier typedefs inside it
 * are resolved before it is stored. Static helpers extract a typedef's name, detect typedef lines
 * and emit their marker directives, turn typedef'd struct blocks into named types, and apply a
 * name map to a line.
 */
using System;
using System.Collections.Generic;

namespace CppToCSharpConverter
{
    internal class TypedefConverter
    {
        /// <summary>
        /// Keys are names as GetTypedefName returns them, including any trailing [...] part. An
        /// entry's 1-based position in its list is the number used with GetDefineName.
        /// </summary>
        private Dictionary<string, List<TypedefEntry>> typedefs = new Dictionary<string, List<TypedefEntry>>();
        /// <summary>
        /// Scoped values by name. AddTypedef writes only the top table, and a redefinition at the
        /// same level replaces the old value.
        /// </summary>
        private Stack<Dictionary<string, string>> scopes = new Stack<Dictionary<string, string>>();

        internal TypedefConverter()
        {
            // Base scope, so AddTypedef always has a top table until it is popped.
            PushScope();
        }

        internal void PushScope()
        {
            scopes.Push(new Dictionary<string, string>()); // store typedefs of inner code blocks
        }

        internal void PopScope()
        {
            scopes.Pop();
        }

        /// <summary>
        /// Invalid entries are skipped by ReplaceTypedefs but stay in their lists, so the numbering
        /// of the rest is kept.
        /// </summary>
        internal void DisableTypedefs(int define)
        {
            foreach (var key in typedefs.Keys)
            {
                var list = typedefs[key];
                foreach (var item in list)
                {
                    if (item.Define == define)
                        item.Valid = false;
                }
            }
        }

        /// <summary>
        /// Resets Define to -1, while HasDefine keeps its value, so a name with one such entry
        /// still goes the alternatives path.
        /// </summary>
        internal void EnableTypedefs(int define)
        {
            foreach (var key in typedefs.Keys)
            {
                var list = typedefs[key];
                foreach (var item in list)
                {
                    if (item.Define != define) continue;
                    item.Valid = true;
                    item.Define = -1;
                }
            }
        }

        /// <summary>
        /// For a name ending in "]", each use of the base name is replaced by value, and the
        /// bracket section moves after the identifier that follows. Any other name is replaced
        /// word-wise by value. In both cases, qualified forms built from group are first reduced to
        /// the bare name.
        /// </summary>
        private void ReplaceTypedef(ref string line, string name, string value, string group)
        {
            if (name.EndsWith("]", StringComparison.Ordinal))
            {
                // endIndex, from _g1257, is where the name is split: squareSection runs from it to
                // the end, and baseName is the trimmed text before it.
                var endIndex = StringHelpers._g1257(name, name.Length - 1, ArgumentGrouping.Square);
                var squareSection = name.Substring(endIndex, name.Length - endIndex);
                var baseName = name.Substring(0, endIndex).TrimEnd(new char[0]);

                if (group.Length > 0)
                {
                    var parts = StringHelpers.SplitArguments(group, '.');
                    var prefix = "";
                    // Prefixes are built from the last group part backwards. Group "A.B" yields
                    // "B::name" and then "B::A::name", and each is passed to ReplaceWord with the bare
                    // name.
                    for (var partIndex = parts.Length - 1; partIndex >= 0; partIndex--)
                    {
                        if (partIndex < parts.Length - 1)
                            prefix += "::";
                        prefix += parts[partIndex];

                        StringHelpers.ReplaceWord(ref line, prefix + "::" + baseName, baseName, true, false, true);
                    }
                }

                var index = -1;
                while ((index = StringHelpers.IndexOfWord(line, baseName, index + 1, false, true)) > -1)
                {
                    var rest = line.Substring(index + baseName.Length);
                    rest = rest.TrimStart(' ', '*', '&');
                    // The text _g1241 returns for the rest of the line is located after the base
                    // name, and the bracket section is inserted right after it. The base name is
                    // replaced only after that, so the earlier index stays valid for the
                    // insertion.
                    var variable = StringHelpers._g1241(rest);
                    var variableIndex = line.IndexOf(variable, index + baseName.Length, StringComparison.Ordinal);
                    line = line.Insert(variableIndex + variable.Length, squareSection);
                    StringHelpers.ReplaceRange(ref line, index, baseName.Length, value);
                }
            }
            else
            {
                // changed becomes true as soon as any group prefix is tried, whether or not
                // ReplaceWord altered the line.
                var changed = false;

                if (group.Length > 0)
                {
                    var parts = StringHelpers.SplitArguments(group, '.');
                    var prefix = "";
                    for (var partIndex = parts.Length - 1; partIndex >= 0; partIndex--)
                    {
                        if (partIndex < parts.Length - 1)
                            prefix += "::";
                        prefix += parts[partIndex];

                        StringHelpers.ReplaceWord(ref line, prefix + "::" + name, name, true, false, true);
                        changed = true;
                    }
                }

                var index = -1;
                while ((index = StringHelpers.IndexOfWord(line, name, index + 1, false, true)) > -1)
                {
                    StringHelpers.ReplaceRange(ref line, index, name.Length, value);
                    changed = true;
                }

                // A pointer typedef at the start of a multi-declarator line needs a "*" on each
                // further declarator. For example, "P a, b;" with P = "int*" becomes "int* a, b;",
                // then "int* a, *b;".
                if (!changed || !value.EndsWith("*", StringComparison.Ordinal) || !line.TrimStart(new char[0]).StartsWith(value)) return;
                // Note the flag needed above, and don't do this once for each index above when there are multiple declarations.
                var valueIndex = line.IndexOf(value, StringComparison.Ordinal);
                var declarators = line.Substring(valueIndex + value.Length);
                // Declarator text containing "(" is left as it is.
                if (declarators.Contains("(")) return;
                // This isn't used for functions, since their arguments are in a list, rather than defined separately.
                var declaratorList = StringHelpers.SplitArguments(declarators, ',');
                if (declaratorList.Length <= 1) return;
                var newLine = line.Substring(0, valueIndex + value.Length).TrimEnd(new char[0]) + " " + declaratorList[0].Trim();
                for (var j = 1; j < declaratorList.Length; j++)
                {
                    newLine += ", ";
                    newLine = newLine + "*" + declaratorList[j].Trim();
                }
                line = newLine;
            }
        }

        /// <summary>
        /// Scoped typedefs are applied first, innermost first and with no group. File-level names
        /// follow, and the first multi-entry name that changes the line returns alternatives.
        /// useBasicDirectives picks the VB directive spelling only for VB output.
        /// </summary>
        internal void ReplaceTypedefs(ref string line, List<string> lines, out List<string> alternativeLines, out bool hasAlternatives, bool useBasicDirectives, bool skipScoped)
        {
            hasAlternatives = false;
            alternativeLines = null;
            if (!skipScoped && scopes.Count > 0)
            {
                var scopeArray = scopes.ToArray();
                for (int i = 0; i < scopeArray.Length; i++)
                {
                    foreach (var key in scopeArray[i].Keys)
                    {
                        ReplaceTypedef(ref line, key, scopeArray[i][key], "");
                    }
                }
            }
            foreach (var item in typedefs.Keys)
            {
                string baseName;
                // For array keys, the presence test uses the name without its [...] part.
                if (item.EndsWith("]", StringComparison.Ordinal))
                {
                    var bracketIndex = StringHelpers.GetOpeningIndex(item, item.Length - 1, ArgumentGrouping.Square);
                    if (bracketIndex > -1)
                        baseName = item.Substring(0, bracketIndex).TrimEnd(new char[0]);
                    else
                        baseName = item;
                }
                else
                    baseName = item;

                if (StringHelpers.IndexOf(line, baseName, 0, false, true) <= -1) continue;

                if (typedefs[item].Count == 1 && !typedefs[item][0].HasDefine)
                {
                    if (typedefs[item][0].Valid)
                    {
                        ReplaceTypedef(ref line, item, typedefs[item][0].Value, typedefs[item][0].Group);
                    }
                    continue;
                }
                if (skipScoped) continue;
                // A fresh list is made for each name that reaches this point, so alternativeLines
                // can come back non-null but empty when no name produced alternatives.
                alternativeLines = new List<string>();
                var alternativeCount = 0;
                for (var index = 1; index <= typedefs[item].Count; index++)
                {
                    if (!typedefs[item][index - 1].Valid) continue;
                    var alternative = line;
                    ReplaceTypedef(ref alternative, item, typedefs[item][index - 1].Value, typedefs[item][index - 1].Group);
                    // A candidate that differs from the original only in outer whitespace is
                    // dropped.
                    if (alternative.Trim() == line.Trim()) continue;
                    hasAlternatives = true;
                    alternativeCount++;
                    if (alternativeCount == 1)
                    {
                        // Basic directive forms are used only when useBasicDirectives is set and
                        // OutputLanguage.Language is CodeType.VBCode.
                        if (useBasicDirectives && OutputLanguage.Language == CodeType.VBCode)
                        {
                            alternativeLines.Add("#If " + DeclarationHelpers.GetDefineName(baseName, index) + " Then");
                        }
                        else
                        {
                            alternativeLines.Add("#if " + DeclarationHelpers.GetDefineName(baseName, index));
                        }
                    }
                    else if (useBasicDirectives && OutputLanguage.Language == CodeType.VBCode)
                    {
                        alternativeLines.Add("#ElseIf " + DeclarationHelpers.GetDefineName(baseName, index) + " Then");
                    }
                    else
                    {
                        alternativeLines.Add("#elif " + DeclarationHelpers.GetDefineName(baseName, index));
                    }
                    alternativeLines.Add(alternative);
                }
                if (!hasAlternatives) continue;
                var elseLine = line;
                // ReplaceAll uses the full key, brackets included, for the #else copy.
                StringHelpers.ReplaceAll(ref elseLine, item, item + "DorbevoTempImmunity", true, false, true);
                if (useBasicDirectives && OutputLanguage.Language == CodeType.VBCode)
                {
                    alternativeLines.Add("#Else");
                }
                else
                {
                    alternativeLines.Add("#else");
                }
                alternativeLines.Add(elseLine);
                if (useBasicDirectives && OutputLanguage.Language == CodeType.VBCode)
                {
                    alternativeLines.Add("#End If");
                }
                else
                {
                    alternativeLines.Add("#endif");
                }
                return;
            }
        }

        /// <summary>
        /// Trims ";" and trailing whitespace, takes the name with GetTypedefName, and resolves
        /// other typedefs in the statement with the name masked. It then stores the type text in
        /// the top scope and the file list. alreadyDefined reports whether the name was already in
        /// the file table, and it is cleared again if the redefinition replaces that entry.
        /// </summary>
        internal void AddTypedef(string line, string group, out string name, out bool alreadyDefined, List<string> lines, out List<string> alternativeLines, out bool hasAlternatives, bool removeIfConditional, int define)
        {
            name = "";
            alreadyDefined = false;
            hasAlternatives = false;
            alternativeLines = null;
            line = line.TrimEnd(';').TrimEnd(new char[0]);
            name = GetTypedefName(line);
            if (name.Length > 0)
            {
                if (typedefs.ContainsKey(name))
                {
                    alreadyDefined = true;
                }

                // Temporarily replace the defined name, to do the same transformations on the rest of the statement as on other statements.
                var nameIndex = line.LastIndexOf(name);
                var tempLine = line;
                StringHelpers.ReplaceRange(ref tempLine, nameIndex, name.Length, "DorbevoFooTemp");
                ReplaceTypedefs(ref tempLine, lines, out alternativeLines, out hasAlternatives, true, false);
                // String.Replace restores every occurrence of the placeholder, not only the one
                // inserted.
                line = tempLine.Replace("DorbevoFooTemp", name);
                // Alternative lines get the real name back only in this case, and otherwise keep
                // the placeholder.
                if (hasAlternatives && !removeIfConditional && OutputLanguage.Language != CodeType.JavaCode)
                {
                    // Update a cached set of lines that will be used later.
                    for (var i = 0; i < alternativeLines.Count; i++)
                    {
                        alternativeLines[i] = alternativeLines[i].Replace("DorbevoFooTemp", name);
                    }
                }

                // The name and its index are read again because replacements earlier in the line
                // shift its position.
                name = GetTypedefName(line);
                nameIndex = line.LastIndexOf(name);

                var keywordIndex = line.IndexOf(_g1560._g1625, StringComparison.Ordinal);
                var valueStart = keywordIndex + _g1560._g1625.Length;
                // The value is the trimmed text between the end of _g1560._g1625 and the name.
                var oldValue = line.Substring(valueStart, nameIndex - valueStart).Trim();
                // Occurrences of the name inside its own value get the DorbevoTempFlag_ suffix.
                StringHelpers.ReplaceWord(ref oldValue, name, name + "DorbevoTempFlag_", true, false, true);

                var removedExisting = false;
                if (scopes.Count > 0)
                {
                    if (scopes.Peek().ContainsKey(name))
                    {
                        scopes.Peek().Remove(name);
                        removedExisting = true;
                    }
                    scopes.Peek().Add(name, oldValue);
                }

                if (alreadyDefined)
                {
                    // A same-level redefinition with one file entry replaces it. If that old entry
                    // had a group, it is first kept under "group::name" with its Define and an
                    // empty group.
                    if (removedExisting && typedefs[name].Count == 1)
                    {
                        if (typedefs[name][0].Group.Length > 0)
                        {
                            var key = typedefs[name][0].Group + "::" + name;
                            if (!typedefs.ContainsKey(key))
                            {
                                typedefs.Add(key, new List<TypedefEntry>());
                            }

                            typedefs[key].Add(new TypedefEntry(typedefs[name][0].Value, typedefs[name][0].Define, ""));
                        }
                        typedefs[name].RemoveAt(0);
                        alreadyDefined = false;
                    }
                }
                // removeIfConditional drops the name from the file table when it was already known
                // or its text produced alternatives. The scoped entry added above stays.
                if (removeIfConditional)
                {
                    if (alreadyDefined || hasAlternatives)
                    {
                        typedefs.Remove(name);
                        return;
                    }
                }
                if (!typedefs.ContainsKey(name))
                {
                    typedefs.Add(name, new List<TypedefEntry>());
                }

                typedefs[name].Add(new TypedefEntry(oldValue, define, group));
            }
        }

        /// <summary>
        /// Keys starting with "*" are matched without the star, and "* " is appended to their
        /// replacement. Keys mapped to themselves are skipped.
        /// </summary>
        internal static void ApplyTypedefMap(ref string line, Dictionary<string, string> typedefMap)
        {
            foreach (var item in typedefMap.Keys)
            {
                string searchName;
                var isPointer = item.StartsWith("*");
                if (isPointer)
                    searchName = item.TrimStart('*', ' ');
                else
                    searchName = item;
                if (StringHelpers.IndexOf(line, searchName, 0, false, true) <= -1) continue;
                if (item == typedefMap[item]) continue;
                StringHelpers.ReplaceWord(ref line, searchName, typedefMap[item] + (isPointer ? "* " : ""), true, false, true);
            }
        }

        /// <summary>
        /// When _g1257 gives a bracket start, returns the last word before it plus the bracket
        /// text. Otherwise returns the last word of the trimmed line.
        /// </summary>
        internal static string GetTypedefName(string line)
        {
            var trimmed = line.TrimEnd(';').TrimEnd(new char[0]);
            if (trimmed.EndsWith("]", StringComparison.Ordinal))
            {
                var bracketIndex = StringHelpers._g1257(trimmed, trimmed.Length - 1, ArgumentGrouping.Square);
                if (bracketIndex > -1)
                {
                    var squareSection = trimmed.Substring(bracketIndex, trimmed.Length - bracketIndex);
                    var beforeBrackets = trimmed.Substring(0, bracketIndex).TrimEnd(new char[0]);
                    var lastWord = StringHelpers.GetLastWord(beforeBrackets);
                    return lastWord + squareSection;
                }
                return StringHelpers.GetLastWord(trimmed);
            }
            return StringHelpers.GetLastWord(trimmed);
        }

        /// <summary>
        /// Works only on lines that start with _g1560._g1625, and removes that keyword before any
        /// other check. The block must close on a line that is just "}" with a line after it; the
        /// brace becomes "};", and the next line is consumed as the list of declared names. The
        /// first name becomes the type name when the class name ends the header or the next
        /// character fails _g1160. Other names are added to typedefMap.
        /// </summary>
        internal static void ConvertStructTypedef(ref string line, List<string> lines, int lineIndex, string className, Dictionary<string, string> typedefMap)
        {
            if (StringHelpers.StartsWithKeyword(line.Trim(), _g1560._g1625, false, true))
            {
                StringHelpers.ReplaceAll(ref line, _g1560._g1625 + " ", "", false);
            }
            else
                return;
            var closeIndex = LineScanner.GetEndOfBlockIndex(lines, lineIndex + 1);
            if (closeIndex <= -1) return;
            var closeLine = lines[closeIndex].Trim();
            string closeComment;
            CodeHelpers.ExtractComment(ref closeLine, out closeComment);
            // Returning here leaves lines untouched, though line has already lost its keyword.
            if (closeLine.Trim() != "}" || closeIndex + 1 >= lines.Count) return;
            StringHelpers.ReplaceAll(ref closeLine, "}", "};", false);
            if (closeComment.Length > 0)
                closeLine = closeLine + " //" + closeComment;
            lines[closeIndex] = StringHelpers.GetIndent(lines[closeIndex]) + closeLine;
            var declarationLine = lines[closeIndex + 1].Trim();
            string declarationComment;
            CodeHelpers.ExtractComment(ref declarationLine, out declarationComment);
            declarationLine = declarationLine.TrimEnd(';');
            if (declarationLine.Length <= 0) return;
            // "ignore" takes the place of the consumed declaration line.
            lines[closeIndex + 1] = "ignore";
            var names = StringHelpers.SplitArguments(declarationLine, ',');
            var classIndex = StringHelpers.IndexOfWord(line, className, 0);
            var insertedName = false;
            var nextChar = StringHelpers.NextNonSpaceChar(line, classIndex + className.Length);
            string typeName;
            if (StringHelpers.EndsWithKeyword(line.TrimEnd(new char[0]), className) || !StringHelpers._g1160(nextChar))
            {
                insertedName = true;
                typeName = names[0].Trim();
                line = line.Insert(classIndex + className.Length, " " + typeName);
            }
            else
            {
                typeName = StringHelpers._g1241(line.Substring(classIndex + className.Length));
            }

            if (typedefMap == null)
                return;

            if (insertedName && names.Length <= 1) return;
            for (var j = 0; j < names.Length; j++)
            {
                if (insertedName && j == 0) continue;
                // Names equal to the type name or already in the map are not added again.
                if (names[j].Trim() == typeName || typedefMap.ContainsKey(names[j].Trim()))
                {
                    continue;
                }
                typedefMap.Add(names[j].Trim(), typeName);
            }
        }

        /// <summary>
        /// True for lines starting with _g1560._g1625 and a space that end in ";" without "(", and
        /// for "typedef decltype(" lines. With addDefines, counts numbers each name's sightings,
        /// and a marker is output in the same GetDefineName(baseName, n) form that ReplaceTypedefs
        /// uses in its #if lines.
        /// </summary>
        internal static bool IsTypedef(string line, Dictionary<string, int> counts, List<string> output, bool addDefines)
        {
            if (!line.TrimStart(new char[0]).StartsWith(_g1560._g1625 + " ")) return false;
            if ((line.IndexOf('(') != -1 || !line.EndsWith(";", StringComparison.Ordinal)) && !line.TrimStart(new char[0]).StartsWith("typedef decltype(")) return false;
            var name = GetTypedefName(line);
            if (name.Length > 0)
            {
                if (addDefines && CleanupPasses.IsVariableName(name))
                {
                    int count;
                    if (counts.ContainsKey(name))
                    {
                        counts[name] = counts[name] + 1;
                        count = counts[name];
                    }
                    else
                    {
                        count = 1;
                        counts.Add(name, 1);
                    }
                    string baseName;
                    if (name.EndsWith("]", StringComparison.Ordinal))
                    {
                        var bracketIndex = StringHelpers.GetOpeningIndex(name, name.Length - 1, ArgumentGrouping.Square);
                        if (bracketIndex > -1)
                            baseName = name.Substring(0, bracketIndex).TrimEnd(new char[0]);
                        else
                            baseName = name;
                    }
                    else
                        baseName = name;
                    // Only C# and VB output get a marker; other languages still return true with
                    // nothing added.
                    if (OutputLanguage.Language == CodeType.CSharpCode)
                    {
                        output.Add(StringHelpers.GetIndent(line) + "#define " + DeclarationHelpers.GetDefineName(baseName, count));
                    }
                    else
                    {
                        if (OutputLanguage.Language == CodeType.VBCode)
                        {
                            output.Add(StringHelpers.GetIndent(line) + "#Const " + DeclarationHelpers.GetDefineName(baseName, count) + " = True");
                        }
                    }
                }
            }
            return true;
        }

        /// <summary>
        /// Group is the dotted group passed to AddTypedef. ReplaceTypedef uses it to strip
        /// qualified prefixes. HasDefine follows the same rule as in the macro entries.
        /// </summary>
        private sealed class TypedefEntry
        {
            internal string Value;
            internal int Define;
            internal bool Valid;
            internal string Group;
            internal bool HasDefine;

            internal TypedefEntry(string value, int define, string group)
            {
                Value = value;
                Define = define;
                if (Define > 0)
                    HasDefine = true;
                Valid = true;
                Group = group;
            }
        }
    }
}
