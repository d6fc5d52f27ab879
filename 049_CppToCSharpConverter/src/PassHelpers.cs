/// <summary>
/// Holds helpers shared by the conversion passes. The three Reset methods clear static state held
/// elsewhere, each at a different scope: a whole conversion, the caches, or a single method.
/// MoveStaticLocalVariables lifts qualifying local declarations out of a method body into a
/// separate buffer. PopClosedBlocks unwinds the block stack when a closing brace is reached and
/// reports which kinds of block closed. The remaining helpers split a template header, wrap an
/// attribute in brackets, and turn a function-pointer declaration into a delegate declaration that
/// is registered as a structure.
/// </summary>
internal static class PassHelpers {
    internal const string AmpersandEqualsPlaceholder = "ConverterTempAmpersandEquals";
    internal static void ResetForConversion() {
        Statements.Reset();
        CompilationUnitManager.Reset();
        IncludeFiles.Reset();
        CleanupPasses.Reset();
        _g466._g335();
        _g894._g899();
    }
    internal static void _g1489() {
        _g466._g467();
    }
    internal static void ResetCaches() {
        CompilationUnitManager.ResetCaches();
        StructureLookup.ResetCaches();
    }
    internal static void ResetMethodState() {
        Statements.ClearLocalVariables();
        FunctionTranslator.ResetCoutFormatting();
        CodeHelpers.Reset();
    }
    /// <summary>
    /// Walks the body after the method header and stops when brace depth returns to zero. Only a
    /// line holding nothing but "{" raises depth. Each variable declaration that starts with the
    /// _g1560._g1617 keyword is commented out in place, and a rewritten copy is appended to
    /// movedDeclarations. That copy is renamed with the method as a prefix, so local "hits" in
    /// method "Count" becomes "Count_hits".
    /// </summary>
    internal static void MoveStaticLocalVariables(System.Collections.Generic.List<string> lines, int methodLineIndex, System.Text.StringBuilder movedDeclarations, bool keepStaticModifier, System.Collections.Generic.List<MethodReturningAddressSpecifierWhenParameterized> conversionItems, System.Collections.Generic.Dictionary<string, string> typeMappings, System.Collections.Generic.List<string> staticLocalNames, string methodName) {
        int depth = 0;
        for (int i = methodLineIndex + 1; i < lines.Count; i++) {
            string line = lines[i];
            string comment;
            // Only the local copy loses its trailing comment, so the keyword tests see code alone;
            // lines[i] keeps the comment.
            CodeHelpers.ExtractComment(ref line, out comment);
            if (line.Trim() == "{")
                depth++;
            else if (LineScanner.IsClosingBraceLine(line.Trim()))
            {
                depth--;
                if (depth == 0)
                    break;
            }
            else
            {
                // Runs before the keyword check, so the check sees the reordered modifiers.
                DeclarationHelpers.MoveStaticFirst(ref line);
                bool declarationFlag;
                if (DeclarationReader.IsVariableDeclaration(line, out declarationFlag) && StringHelpers.StartsWithKeyword(line.Trim(), _g1560._g1617 + " ", false, true))
                {
                    lines[i] = CodeHelpers.CommentOut(lines[i]);
                    _g823._g840(lines, i, MessageTypes.Note, "This static local variable declaration (not allowed in C#) has been moved just prior to the method:");
                    // This extra increment skips one further line on top of the loop's own step.
                    i++;
                    _g823._g839(movedDeclarations, MessageTypes.Note, "This was formerly a static local variable declaration (not allowed in C#):");
                    // The keyword is stripped before the type and name are read, so TokenAfter
                    // sees the type as the first token.
                    StringHelpers.ReplaceAll(ref line, _g1560._g1617 + " ", "", false);
                    string typeText = StringHelpers.TokenAfter(line, -1, true, false);
                    // Pointer stars are trimmed so GetNameAfterType can match the bare type, e.g.
                    // "int*" becomes "int".
                    string baseType = typeText.TrimEnd('*', ' ').TrimStart();
                    string remainder;
                    string variableName = DeclarationReader.GetNameAfterType(line, baseType, out remainder);
                    // The caller receives the original, unprefixed names through this list.
                    staticLocalNames.Add(variableName);
                    // The indent comes from the method header line, so the moved declaration lines
                    // up with the method rather than with the body.
                    string indent = StringHelpers.GetIndent(lines[methodLineIndex]);
                    string declaration = indent;
                    declaration += line.Trim();
                    bool firstFlag = false;
                    bool secondFlag = false;
                    // The declaration goes through the same main pass as other statements; both
                    // ref flags are discarded afterwards.
                    declaration = Dorbevo.Engine.MainPass(declaration, true, true, null, true, false, conversionItems, typeMappings, "", null, ref firstFlag, ref secondFlag);
                    if (keepStaticModifier)
                        declaration = indent + _g1560._g1617 + " " + declaration.TrimStart();
                    // Prefixing keeps same-named locals in different methods from clashing once
                    // both sit at type level.
                    StringHelpers.ReplaceWord(ref declaration, variableName, methodName + "_" + variableName, true, false, true);
                    ExpressionConverter.AddAccessModifier(ref declaration, _g1560._g1606, true, false);
                    movedDeclarations.Append(StringHelpers.NewLine + declaration);
                }
            }
        }
    }
    /// <summary>
    /// The first block is always popped. Later blocks are popped only while the top one is
    /// WaitingForStatement and is not a do-while, so a closing brace also ends enclosing brace-less
    /// bodies. The closed-kind flags are overwritten by each examined block and therefore describe
    /// only the last one. blockClosed is true whenever the stack was not empty.
    /// </summary>
    internal static void PopClosedBlocks(System.Collections.Generic.Stack<Block> blocks, System.Collections.Generic.List<string> lines, int lineIndex, bool requireClosingBrace, out bool blockClosed, out bool classClosed, out bool interfaceClosed, out bool methodClosed, out bool enumClosed, out bool namespaceClosed) {
        blockClosed = false;
        classClosed = false;
        interfaceClosed = false;
        methodClosed = false;
        enumClosed = false;
        namespaceClosed = false;
        bool first = true;
        while (true) {
            if (blocks.Count == 0)
                break;
            // && binds tighter than ||, so `first` alone forces the pop.
            if (first || blocks.Peek().State == StabilizeState.WaitingForStatement && blocks.Peek().Kind != BlockType.DoWhileBlock) {
                Block block = blocks.Pop();
                bool continuePopping;
                // requireClosingBrace is applied only to the first block; chained pops ignore it.
                ExamineClosedBlock(block, lines, lineIndex, !first ? false : requireClosingBrace, out classClosed, out interfaceClosed, out methodClosed, out enumClosed, out namespaceClosed, out continuePopping);
                if (first)
                    blockClosed = true;
                if (!continuePopping)
                    break;
            }
            else
                break;
            first = false;
        }
    }
    /// <summary>
    /// When a closing brace is required but the block was not waiting for one, it returns with
    /// every flag false and continuePopping true. The caller has already popped the block either
    /// way.
    /// </summary>
    private static void ExamineClosedBlock(Block block, System.Collections.Generic.List<string> lines, int lineIndex, bool requireClosingBrace, out bool classClosed, out bool interfaceClosed, out bool methodClosed, out bool enumClosed, out bool namespaceClosed, out bool continuePopping) {
        classClosed = false;
        interfaceClosed = false;
        methodClosed = false;
        enumClosed = false;
        namespaceClosed = false;
        continuePopping = true;
        if (requireClosingBrace && block.State != StabilizeState.WaitingForClosingBrace)
            return;
        int nextLine;
        switch (block.Kind) {
        case BlockType.IfBlock:
        case BlockType.ElseIfBlock:
            nextLine = CodeHelpers.GetNextNonEmptyLineIndex(lines, lineIndex + 1, false);
            // An if or else-if that is followed by a line starting with _g1577 stops the chain,
            // because that next clause still belongs to the same statement.
            if (nextLine <= -1 || !StringHelpers.StartsWithKeyword(lines[nextLine].Trim(), _g1560._g1577, false, true))
                return;
            continuePopping = false;
            return;
        case BlockType.TryBlock:
        case BlockType.CatchBlock:
            nextLine = CodeHelpers.GetNextNonEmptyLineIndex(lines, lineIndex + 1, false);
            // A try or catch stops the chain when the next code line starts with either _g1569 or
            // _g1585.
            if (nextLine <= -1 || !StringHelpers.StartsWithKeyword(lines[nextLine].Trim(), _g1560._g1569, false, true) && !StringHelpers.StartsWithKeyword(lines[nextLine].Trim(), _g1560._g1585, false, true))
                return;
            continuePopping = false;
            return;
        case BlockType.MethodBlock:
            methodClosed = true;
            return;
        case BlockType.EnumBlock:
            enumClosed = true;
            return;
        case BlockType.InterfaceBlock:
            interfaceClosed = true;
            return;
        case BlockType.ClassBlock:
            classClosed = true;
            return;
        case BlockType.NamespaceBlock:
            namespaceClosed = true;
            break;
        }
    }
    /// <summary>
    /// Splits at the first '&lt;' and its matching close. For "template&lt;typename T, class U&gt;
    /// struct X", templateParameters becomes "&lt;T, U&gt;" and remainder becomes "struct X" before
    /// the keyword replacements. Both outputs stay empty if there is no '&lt;' or the close is not
    /// found.
    /// </summary>
    internal static void SplitTemplateHeader(string text, out string templateParameters, out string remainder) {
        templateParameters = "";
        remainder = "";
        int openIndex = text.IndexOf('<');
        if (openIndex == -1) {
            return;
        }
        int closeIndex = StringHelpers.GetTemplateClosingIndex(text, openIndex);
        if (closeIndex == -1) {
            return;
        }
        templateParameters = text.Substring(openIndex, 1 + closeIndex - openIndex);
        templateParameters = templateParameters.Replace("typename ", "");
        templateParameters = templateParameters.Replace("class ", "");
        // remainder stays empty when nothing follows the closing '>'.
        if (closeIndex + 1 < text.Length) {
            remainder = text.Substring(closeIndex + 1).Trim();
            StringHelpers.ReplaceAll(ref remainder, _g1560._g1611 + " " + _g1560._g1570, _g1560._g1570, true);
            StringHelpers.ReplaceAll(ref remainder, _g1560._g1629 + " " + _g1560._g1570, _g1560._g1618, true);
            remainder = remainder.Replace("^", "");
        }
    }
    internal static void GetAndRemoveFirstAttribute(ref string line, out string attribute) {
        LineScanner.SplitOffAttribute(ref line, out attribute);
        ExpressionConverter.ConvertAttributeText(ref attribute);
        attribute = "[" + attribute + "]";
    }
    /// <summary>
    /// Builds a delegate named pointerName + "Delegate", writes it to output when output is
    /// non-null, and registers it under the current type's qualified name. For a pointer named cb,
    /// the line's text up to the ')' matching its first '(' becomes indent + "cbDelegate cb", and
    /// whatever follows that ')' is kept. lineIndex is passed by value here, so any change
    /// ConvertMethodHeader makes to it does not reach the caller.
    /// </summary>
    internal static void RetrieveAndConvertFunctionPointerReturnType(ref string line, ref string declaration, System.Collections.Generic.List<string> lines, int lineIndex, ref int endIndex, System.Text.StringBuilder output, string sourceName) {
        DeclarationHelpers.ToDelegateHeader(ref declaration, lines, ref endIndex, false, false, true, sourceName);
        string pointerName = DeclarationReader.GetDeclaredName(declaration);
        bool firstFlag, secondFlag, thirdFlag;
        DeclarationPass.ConvertMethodHeader(ref declaration, lines, ref lineIndex, ref endIndex, output, pointerName, false, out firstFlag, new System.Collections.Generic.List<string>(), "", null, false, false, "", "", out secondFlag, out thirdFlag, false, null, sourceName, false, LineCodeType.FunctionPointer, null);
        int parenIndex = declaration.IndexOf('(');
        if (parenIndex > -1) {
            // A space before '(' is dropped so "Delegate" attaches directly to the name, as in
            // "cbDelegate(".
            if (declaration[parenIndex - 1] == ' ')
            {
                declaration = declaration.Remove(parenIndex - 1, 1);
                parenIndex--;
            }
            string delegateDeclaration = _g1560._g1606 + " " + declaration.Insert(parenIndex, "Delegate") + ";";
            if (output != null) {
                output.Append(StringHelpers.NewLine + StringHelpers.GetIndent(line) + delegateDeclaration);
            }
            string delegateName = pointerName + "Delegate";
            string namespaceName = _g1031.CurrentTypeName;
            string qualifiedName;
            if (namespaceName.Length > 0) {
                qualifiedName = namespaceName + "." + delegateName;
            } else {
                qualifiedName = delegateName;
            }
            CompilationUnitManager.AddStructure(delegateName, qualifiedName, "", ParameterType.FunctionPointerType, null, "");
            // The indexes come from line, not from declaration; nothing on the line changes if no
            // matching ')' is found.
            int openIndex = line.IndexOf('(');
            int closeIndex = StringHelpers.GetClosingIndex(line, openIndex, ArgumentGrouping.Round);
            if (closeIndex > -1) {
                StringHelpers.ReplaceRange(ref line, 0, closeIndex + 1, StringHelpers.GetIndent(line) + delegateName + " " + pointerName);
            }
        }
    }
}
