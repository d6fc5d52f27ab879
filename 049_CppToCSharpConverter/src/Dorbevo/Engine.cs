/*
 * Turns C++ source text into C# text through a fixed chain of passes; the input may use
 * managed-extension syntax such as ref and value classes, __event, __property and '^' handles.
 * ConvertCode resets the shared tables, runs the cleanup passes and three scans over the cleaned
 * text, then hands the result to MainPass, FinalPass and FormattingPass in that order. Each of
 * those passes splits its input into a list of lines and rebuilds the text. MainPass walks the
 * lines once with a BlockStructure context whose block stack HandleBraces and the header
 * converters push and pop. It writes each converted line either to the main text or to a static
 * partial globals class, and gathers using directives and early #define lines to put on top.
 * FinalPass moves methods implemented outside their class into partial classes and escapes
 * identifiers that are C# keywords, and FormattingPass lays the lines out.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Windows.Forms;

namespace Dorbevo
{
    /// <summary>
    /// Keeps no state of its own beyond two constants. The tables that carry information from one
    /// pass to the next are static members of the helper classes. ConvertCode and MainPass clear
    /// them at the start of each file, so every conversion starts from empty tables.
    /// </summary>
    internal static class Engine
    {
        /// <summary>
        /// Name of the extra first parameter that ConvertMethodHeader gives to a non-static
        /// operator when it turns it into a static C# operator. While context.ReplaceThis is set,
        /// MainPass rewrites each 'this' in the body to this name, so the body keeps referring to
        /// the same object.
        /// </summary>
        private const string ImpliedObject = "ImpliedObject";

        private static readonly string[] NumericTypeKeywords = new string[] { "byte", "sbyte", "uint", "ulong", "ushort" };

        /// <summary>
        /// Full conversion of a source file: not a header, with no file names; #include files are
        /// looked for in the include folders of the options.
        /// </summary>
        internal static string ConvertCode(string code)
        {
            // This overload discards hasErrors, so callers get only the converted text. That text
            // is "" when the first cleanup pass yields nothing.
            bool hasErrors;
            // The value of the "Header Include Folders" option is passed in the headerFileName
            // slot, with "" when the option is unset. The file name itself is empty, so
            // ReadIncludingFiles and the per-file steps get no name to work with.
            return ConvertCode(code, true, false, "", DorbevoSettings.GetOptionValue("Header Include Folders", ""), out hasErrors);
        }

        /// <summary>
        /// Runs the whole pipeline for one file and returns the C# text, or "" when the first
        /// cleanup pass leaves nothing. The steps must keep their order. Shared tables are reset
        /// first, the cleanup passes and the three scans run on the cleaned text, and the included
        /// lines are then dropped. Only after that do MainPass, FinalPass and FormattingPass run.
        /// hasErrors is set only by the first cleanup pass (_g98); later passes report problems
        /// inside the output text instead.
        /// </summary>
        internal static string ConvertCode(string code, bool fullConversion, bool isHeader, string fileName, string headerFileName, out bool hasErrors)
        {
            int lineCount;
            // Passed by reference into _g98, which can set it. MainPass then uses it to send
            // file-level functions and variables that sit outside any class into the globals class
            // instead of the main text.
            bool hasGlobalMembers = false;
            // Every file starts from empty structure, member, define, macro and class tables (the
            // scans record the classes of included headers too).
            PassHelpers.ResetForConversion();
            ClassRegistry.Reset();
            IncludeFiles.ReadIncludingFiles(fileName);
            // The "Before" set of custom string replacements acts on the raw input, ahead of every
            // pass. The "After" set on the last line acts on the finished, formatted output.
            code = ctlCustomStringReplacements.Apply(code, "Before");
            // The text returned by _g98 is what every later step works on. When it is empty, the
            // method skips all remaining passes and returns "".
            string text = CleanupPasses._g98(code, out lineCount, fullConversion, isHeader, fileName, headerFileName, out hasErrors, ref hasGlobalMembers);
            if (text.Length > 0)
            {
                text = CleanupPasses.RunSecondPass(text, fullConversion);
                text = Conversion.SetStaticInitializers(text);
                bool statementsOnly;
                // Only a full conversion asks whether the text consists of bare statements.
                // MainPass starts with context.InMethodBody set to this flag, so bare statements
                // are converted as the inside of a method rather than as declarations.
                if (fullConversion)
                    statementsOnly = Analyzer.IsStatementsOnly(text);
                else
                    statementsOnly = false;

                // Shared by the three scans and MainPass. MainPass applies it to every line
                // through Generics.RenameTypes, and passes it on to the type, method and event
                // converters.
                Dictionary<string, string> renamedTypes = new Dictionary<string, string>();
                // List of file-level variables. MainPass adds to it through
                // RegisterGlobalVariables while it converts, and QualifyGlobalVariables consults
                // it on later statements.
                List<MethodReturningAddressSpecifierWhenParameterized> globalVariables = new List<MethodReturningAddressSpecifierWhenParameterized>();

                // Each of the three scans gets a fresh list split from the same unchanged text, so
                // any edits one scan makes to its list stay out of the next. The levels run in the
                // order Types, Members, BaseClassMembers.
                List<string> lines = new List<string>();
                lines.AddRange(Strings.SplitLines(text));
                Statements.AcquireCodeDetailsPass(lines, TypeNameClassMemberLevel.Types, statementsOnly, globalVariables, hasGlobalMembers, renamedTypes, fileName);
                lines = new List<string>();
                lines.AddRange(Strings.SplitLines(text));
                Statements.AcquireCodeDetailsPass(lines, TypeNameClassMemberLevel.Members, statementsOnly, globalVariables, hasGlobalMembers, renamedTypes, fileName);
                lines = new List<string>();
                lines.AddRange(Strings.SplitLines(text));
                Statements.AcquireCodeDetailsPass(lines, TypeNameClassMemberLevel.BaseClassMembers, statementsOnly, globalVariables, hasGlobalMembers, renamedTypes, fileName);
                // The lines of included headers were there for the scans; they are not converted.
                text = IncludeFiles.RemoveIncludedLines(text);

                // The anonymous-type counters restart for each file. The first unnamed enum,
                // struct, class or interface keeps the bare name; later ones get the counter
                // appended, so the second unnamed struct becomes AnonymousStruct2.
                AnonymousNames.StructCount = 0;
                AnonymousNames.ClassCount = 0;
                AnonymousNames.InterfaceCount = 0;
                AnonymousNames.EnumCount = 0;

                // Receives type names declared twice under the same namespace key (from
                // ConvertTypeHeader) and the class names of relocated orphaned methods (from
                // FinalPass). FormattingPass hands the list to QualifyConflictingTypeNames.
                List<string> conflictingTypeNames = new List<string>();
                // MainPass sets these by reference when converted calls need the random-number or
                // string helper classes. The helper class text is appended at the end of MainPass
                // only because fullConversion is passed as its addHelperClasses argument.
                bool randomNumbersRequired = false;
                bool stringFunctionsRequired = false;
                text = MainPass(text, fullConversion, false, null, statementsOnly, hasGlobalMembers, globalVariables, renamedTypes,
                                fileName, conflictingTypeNames, ref randomNumbersRequired, ref stringFunctionsRequired);
                text = FinalPass(text, conflictingTypeNames);
                // FormattingPass is the last structural step. The leading newlines and trailing
                // whitespace of its output are trimmed before the "After" replacements run.
                string formatted = FormattingPass(text, conflictingTypeNames);
                return ctlCustomStringReplacements.Apply(formatted.TrimStart('\n', '\r').TrimEnd(), "After");
            }
            return "";
        }

        /// <summary>
        /// Converts the text line by line and returns it. With convertingMethodBody set, it
        /// converts a lone method body inside the caller's methodContext and returns only the main
        /// text, without usings, header defines, globals class, defines class or helper classes.
        /// Each line goes through these stages in order: its comment is split off; directives and
        /// conditional compilation are handled; then braces, access labels, enum members and
        /// declarations are classified by GetStatementType; plain statements go through a long
        /// fixed chain of rewrites. Whatever survives is appended to the active builder. An
        /// exception in one line is written through Messages.WriteException, and the loop moves on
        /// to the next line.
        /// </summary>
        internal static string MainPass(string code, bool addHelperClasses, bool convertingMethodBody,
            BlockStructure methodContext, bool statementsOnly, bool hasGlobalMembers,
            List<MethodReturningAddressSpecifierWhenParameterized> globalVariables, Dictionary<string, string> renamedTypes,
            string fileName, List<string> conflictingTypeNames, ref bool randomNumbersRequired, ref bool stringFunctionsRequired)
        {
            // Per-file conversion state is reset only on the outer call. A nested method-body
            // conversion keeps the state of the file it belongs to.
            if (!convertingMethodBody)
                Conversion.ResetForFile(fileName);

            // In test mode, each line read is appended to a trace file next to the executable. The
            // file is deleted again at the end of the pass.
            string testFilePath = "";
            if (!convertingMethodBody && Program.TestMode)
                testFilePath = Application.ExecutablePath + " MainPass.txt";

            // Call counts per method name, filled by CountMethodCalls. Both rounds of
            // ConvertMemberReferences read it.
            Dictionary<string, List<int>> methodCounts = new Dictionary<string, List<int>>();
            // Maps a namespace-qualified original class name to its converted type name. If
            // ConvertTypeHeader meets the same key again, it records that type name as
            // conflicting.
            Dictionary<string, string> typeRegistry = new Dictionary<string, string>();
            // Function-pointer signatures gathered while method headers are converted.
            // ApplyNameChanges uses them on later statements.
            Dictionary<string, FunctionPointerSignature> methodSignatures = new Dictionary<string, FunctionPointerSignature>();
            // Orphaned method text collected by CollectOrphanedMethod and stored by
            // ResetMethodContext when a method or class closes.
            List<List<string>> orphanedMethods = new List<List<string>>();
            List<string> localVariables = new List<string>();
            // Stays null until a template header is met. From then on it holds the parameter names
            // of the last template header seen, and ReplaceTemplateParameters receives it for
            // every statement.
            List<string> templateParameters = null;
            Dictionary<string, string> nameChanges = new Dictionary<string, string>();
            // Lines that are held back and written out at the close of the next class (through
            // HandleBraces) or at the end of the file, whichever comes first.
            List<string> trailingLines = new List<string>();
            // There are two output builders. mainText takes types, namespaces and everything else;
            // globalsText takes the static globals class for file-level members. activeText points
            // at the builder that gets the current line. Most declaration cases switch it back to
            // mainText, and closing a namespace does too.
            StringBuilder mainText = new StringBuilder();
            StringBuilder globalsText = new StringBuilder();
            StringBuilder activeText = mainText;
            // Passed by reference to every FlushHeldLines call, so the count carries over from one
            // flush to the next.
            int flushedCount = 0;
            // A nested method-body conversion continues in the caller's context, so the block
            // stack and flags stay consistent with the surrounding method. Otherwise the pass
            // starts from a new context.
            BlockStructure context;
            if (convertingMethodBody && methodContext != null)
                context = methodContext;
            else
                context = new BlockStructure();
            // Passed to ConvertPreprocessorDirective. When it is non-empty, IsInactiveDefinition
            // is told so, and ConvertPreprocessorLine numbers repeated #define symbols.
            Stack<BlockStructure> outerContexts = new Stack<BlockStructure>();
            // Directive lines and notes waiting to be written. After each processed line they are
            // flushed into the active builder ahead of that line's messages, and once more with
            // the final flag at the end of the pass.
            List<string> heldLines = new List<string>();
            // Using directives collected from anywhere in the file; they end up at the top of the
            // result. The *UsingAdded flags below only keep the same AddUsing call from repeating,
            // because AddUsing already skips a directive that is present.
            StringBuilder usings = new StringBuilder();
            bool systemUsingAdded = false;
            bool interopUsingAdded = false;
            bool diagnosticsUsingAdded = false;
            bool collectionsUsingAdded = false;
            bool windowsFormsUsingAdded = false;
            bool windowsUsingAdded = false;
            bool numericsUsingAdded = false;
            // Per-line flags, cleared again at the top of every loop turn.
            bool isTrailingDeclaration = false;
            bool isVariableDeclaration = false;
            Dictionary<string, int> definedSymbols = new Dictionary<string, int>();
            Dictionary<string, int> renamedDefineCounters = new Dictionary<string, int>();
            Dictionary<string, int> defineCounters = new Dictionary<string, int>();
            // Holds #define lines met before the first declaration, plus notes about them. It
            // heads the output, above the usings.
            StringBuilder headerText = new StringBuilder();
            string line = "";
            int index = -1;
            int lastIndex = -1;
            // A file of bare statements is converted as if the whole text were inside a method
            // body.
            context.InMethodBody = statementsOnly;
            // Receives the lines of an event's 'raise' block, taken out by ExtractBlock.
            // HandleBraces inserts them after the event method closes.
            List<string> eventLines = new List<string>();
            string comment = "";
            bool hasAttributes = false;
            string attributes = "";
            List<string> lines = new List<string>();
            lines.AddRange(Strings.SplitLines(code));

            // Preparations for the outer call only. JoinContinuedDirectives and
            // RenamePropertyAccessors rewrite the line list in place before the loop reads it.
            if (!convertingMethodBody)
            {
                Scope.Reset();
                CleanupPasses.JoinContinuedDirectives(lines);
                PassHelpers.ResetCaches();
                PassHelpers.ResetMethodState();
                PassHelpers._g1489();
                CleanupPasses.RenamePropertyAccessors(lines);
            }

            // The list can grow while the loop runs, because inserted lines, event splits and
            // accessor rereads add entries. The bound is therefore checked against the current
            // count on every turn.
            while (index < lines.Count - 1)
            {
                // Messages are cleared per line on the outer call, so each warning belongs to the
                // line it is written with. A nested call leaves them for the caller to write.
                if (!convertingMethodBody)
                    Messages.Clear();

                try
                {
                    index++;
                    lastIndex = index;
                    // "ignore" marks a line that another step has already consumed or merged. It
                    // is skipped without output.
                    if (lines[index] == "ignore")
                        continue;

                    // A trailing '\r' left by the line split is removed before any test on the
                    // line ends.
                    line = lines[index].TrimEnd('\r');
                    if (Program.TestMode)
                        FileService.AppendText(testFilePath, line);
                    // The indent of the original line is recorded only on the outer call, so a
                    // nested body conversion does not overwrite the indent of the caller's current
                    // line.
                    if (!convertingMethodBody)
                        Strings.CurrentIndent = Strings.GetIndent(line);
                    // The text as read, before any rewrite. Later steps look back at it: the event
                    // accessor reread uses it, and so does the '&operator' check in
                    // ConvertMethodHeader.
                    Messages.CurrentLine = line;

                    string variableComment = "";
                    bool closeStatementBlock = false;
                    comment = "";
                    hasAttributes = false;
                    attributes = "";
                    isTrailingDeclaration = false;
                    isVariableDeclaration = false;
                    // emitNow means the line is finished. It skips all remaining rewrites but is
                    // still appended, with its messages and comment.
                    bool emitNow = false;

                    // The comment is split off first, so the rewrites touch only code. It is
                    // re-added after '//' when the line is written.
                    StringServices.ExtractComment(ref line, out comment);

                    bool emitDirective;
                    // A true result means HandleDirective dealt with the line. The line is then
                    // written unconverted only when emitDirective asks for it; otherwise it is
                    // dropped here.
                    if (Converters.HandleDirective(ref line, heldLines, usings, comment, context.QualifiedClassName, out emitDirective,
                                                   ref flushedCount, mainText, globalsText, ref context.PendingTypeParameters))
                    {
                        if (!emitDirective)
                            continue;
                    }
                    else
                    {
                        bool skipLine, handled;
                        // Conditional compilation may drop a line that is in an inactive branch
                        // (skipLine). It may also mark the line handled, in which case none of the
                        // conversions below run and the line is written as it stands.
                        Conversion.CheckConditionalCompilation(line, context, index, heldLines, out skipLine, out handled);
                        if (skipLine)
                            continue;

                        if (!handled)
                        {
                            // Literals and renamed types are converted before any classification,
                            // so the statement-type tests see the final type names.
                            Literals.Convert(ref line);
                            Generics.RenameTypes(ref line, renamedTypes);
                            if (Generics.IsInactiveDefinition(line, definedSymbols, heldLines, outerContexts.Count > 0))
                                continue;

                            // ConvertPreprocessorLine sets skipLine on each of its exits, so a '#'
                            // line never reaches the declaration code below. It reaches the output
                            // only through headerText or heldLines.
                            if (line.TrimStart().StartsWith("#"))
                            {
                                Messages.CurrentLine = line;
                                bool skipPreprocessorLine;
                                ConvertPreprocessorLine(ref line, ref context, lines, index, outerContexts, defineCounters,
                                                        renamedDefineCounters, heldLines, out skipPreprocessorLine, headerText);
                                if (skipPreprocessorLine)
                                    continue;
                            }

                            // C# has no friend declarations. The line is kept only as a comment,
                            // and a note comes before it.
                            if (Analyzer.IsFriendDeclaration(line))
                            {
                                Messages.AddWarning(MessageTypes.ToDo, "C# has no concept of a 'friend' class:");
                                line = StringServices.CommentOut(line);
                            }
                            else if (Analyzer.IsTemplateHeader(line))
                            {
                                // Spaces are removed before the test, so 'template < >' is seen as
                                // 'template<>'. An explicit specialization header is dropped
                                // without recording any parameters.
                                string compactLine = line.Trim().Replace(" ", "");
                                if (!compactLine.StartsWith("template<>"))
                                {
                                    // The parameter names, type-parameter list and constraints are
                                    // stored for the next type or method header, which consumes
                                    // them and clears the pending fields. The template line itself
                                    // is never written.
                                    templateParameters = Analyzer.GetTemplateParameterNames(line);
                                    PassHelpers.SplitTemplateHeader(line, out context.PendingTypeParameters, out context.PendingConstraints);
                                    Analyzer.RegisterTemplateParameters(line, context.PendingTypeParameters);
                                    // Held lines and messages are written here, because the
                                    // 'continue' below skips the flush at the end of the turn.
                                    if (heldLines.Count > 0)
                                        Conversion.FlushHeldLines(heldLines, activeText, activeText == globalsText, ref flushedCount, mainText, globalsText, false);
                                    Messages.WriteMessages(activeText);
                                }
                                continue;
                            }
                            else if (Analyzer.IsUsingStatement(line))
                            {
                                // ConvertUsing may consume the line entirely. A remaining
                                // directive without '::' moves to the usings block at the top. One
                                // that still has '::' falls out of this chain and is written where
                                // it stands, without the statement rewrites.
                                bool usingHandled;
                                Conversion.ConvertUsing(ref line, lines, index, context.CurrentNamespace, context.ClassStack, out usingHandled);
                                if (usingHandled)
                                    continue;
                                // A using directive goes with the others at the top of the file.
                                if (!line.Contains("::"))
                                {
                                    AddUsing(usings, line.Trim());
                                    continue;
                                }
                            }
                            else
                            {
                                // GetAndRemoveFirstAttribute splits off the leading attribute into
                                // attributes. If only ';' remains, the attribute itself becomes
                                // the line. If nothing remains, it is merged with the following
                                // line. event_source and event_receiver attributes are dropped.
                                // Any other attribute is written on its own line just above the
                                // converted declaration.
                                if (line.TrimStart().StartsWith("["))
                                {
                                    Messages.CurrentLine = line;
                                    PassHelpers.GetAndRemoveFirstAttribute(ref line, out attributes);
                                    if (line.Trim() == ";")
                                    {
                                        line = attributes;
                                        attributes = "";
                                        emitNow = true;
                                    }
                                    else if (line.Trim().Length == 0)
                                    {
                                        Conversion.MergeAttributeLine(ref line, ref attributes, lines, index);
                                        emitNow = true;
                                    }
                                    else if (attributes.IndexOf("event_source") > -1 || attributes.IndexOf("event_receiver") > -1)
                                        attributes = "";
                                    else
                                        hasAttributes = true;
                                }

                                if (!emitNow)
                                {
                                    // The trailing-declaration check runs only outside method
                                    // bodies. It runs again below for a brace line that ends a
                                    // method body.
                                    if (!context.InMethodBody)
                                        BlockHelper.CheckTrailingDeclaration(ref line, out isTrailingDeclaration);
                                    if (!convertingMethodBody)
                                        Messages.CurrentLine = line;

                                    // Captured before HandleBraces, because a closing brace may
                                    // end the method body. That case is detected by comparing with
                                    // the state afterwards.
                                    bool wasInMethodBody = context.InMethodBody;
                                    bool isBraceLine, skipBraceLine;
                                    HandleBraces(ref line, context, out isBraceLine, out skipBraceLine, convertingMethodBody, ref activeText, mainText,
                                                 lines, index, ref lastIndex, ref comment, ref closeStatementBlock, isTrailingDeclaration,
                                                 eventLines, trailingLines, orphanedMethods, localVariables);
                                    // HandleBraces sets this for a closing brace when
                                    // PopClosedBlocks reports that no block closed. Such a brace
                                    // is not written.
                                    if (skipBraceLine)
                                        continue;

                                    if (isBraceLine)
                                    {
                                        if (wasInMethodBody && !context.InMethodBody)
                                            BlockHelper.CheckTrailingDeclaration(ref line, out isTrailingDeclaration);
                                    }
                                    else
                                    {
                                        string accessModifier;
                                        // An access label such as 'public:' replaces the top entry
                                        // of AccessStack instead of pushing a new one. The stack
                                        // therefore keeps one entry per open type. The label line
                                        // itself is never written.
                                        if (Conversion.IsAccessSpecifier(line, out accessModifier))
                                        {
                                            context.CurrentAccess = accessModifier;
                                            if (context.AccessStack.Count > 0)
                                                context.AccessStack.Pop();
                                            context.AccessStack.Push(context.CurrentAccess);
                                            continue;
                                        }

                                        if (context.InEnum)
                                        {
                                            bool enumLineHandled;
                                            // Inside an enum, member lines go to WriteMembers,
                                            // which writes them itself when it reports them
                                            // handled. Unhandled lines continue to the common
                                            // output code.
                                            DeclarationPass.WriteMembers(line, context, activeText, hasAttributes, attributes, ref comment, out enumLineHandled);
                                            if (enumLineHandled)
                                                continue;
                                        }
                                        else
                                        {
                                            // A block whose header has been seen waits for either
                                            // a '{' or a single statement. A line ending in ';'
                                            // closes a brace-less block, except a do-while block,
                                            // which is closed by its 'while (...);' line. This
                                            // runs only on the outer call.
                                            if (context.Blocks.Count > 0 && !convertingMethodBody)
                                            {
                                                Block currentBlock = context.Blocks.Peek();
                                                if (currentBlock.State == StabilizeState.HeaderState)
                                                    currentBlock.State = StabilizeState.WaitingForStatement;
                                                if (currentBlock.State == StabilizeState.WaitingForStatement && line.TrimEnd().EndsWith(";") &&
                                                    currentBlock.Kind != BlockType.DoWhileBlock)
                                                    closeStatementBlock = true;
                                            }

                                            // A method implementation is never treated as a
                                            // function-pointer declaration, so the costlier
                                            // function-pointer check runs only for other lines.
                                            bool isMethodDefinition = BlockHelper.IsMethodImplementation(line, lines, index);
                                            bool isFunctionPointer;
                                            if (isMethodDefinition)
                                                isFunctionPointer = false;
                                            else
                                                isFunctionPointer = Analyzer.IsFunctionPointerDeclaration(line);

                                            LineCodeType statementType;
                                            // Inside a method body, every line that is not a
                                            // function pointer is an ordinary statement, and no
                                            // declaration classification is attempted.
                                            if (context.InMethodBody && !isFunctionPointer)
                                                statementType = LineCodeType.Other;
                                            else
                                            {
                                                if (isFunctionPointer)
                                                    statementType = LineCodeType.FunctionPointer;
                                                else
                                                    statementType = Analyzer.GetStatementType(line, isMethodDefinition, context.CurrentClassName, lines, index,
                                                                                              context.InInterface, context.ClosedTypeName.Length > 0, attributes);
                                                // ClosedTypeName is set by HandleBraces when a
                                                // class, enum or interface closes. It survives only
                                                // into a directly following file-level declaration;
                                                // any other statement type clears it.
                                                if (statementType != LineCodeType.FileLevelDeclaration)
                                                    context.ClosedTypeName = "";

                                                switch (statementType)
                                                {
                                                    // Left as it is here. It skips the statement chain
                                                    // below but still gets the shared rewrites after it,
                                                    // such as call counting, scope resolution, arrow
                                                    // operators and string literals.
                                                    case LineCodeType.FracturedBraceInitializer:
                                                        break;
                                                    case LineCodeType.DelegateDeclaration:
                                                        {
                                                            activeText = mainText;
                                                            List<string> delegateOverloads = new List<string>();
                                                            // The static flag is read from the line before
                                                            // conversion. The delegate flag (true) and the
                                                            // pending template parameters go to the same header
                                                            // converter that methods use.
                                                            bool isStaticDelegate = Strings.IndexOfKeyword(line, Keywords.Static, 0, false, true) > -1;
                                                            string delegateName = Analyzer.GetDeclaredName(line);
                                                            bool delegateInitializers, delegateRefParameters, delegateModifiersHandled;
                                                            DeclarationPass.ConvertMethodHeader(ref line, lines, ref index, ref lastIndex, activeText, delegateName, false,
                                                                out delegateInitializers, delegateOverloads, "", null, true, isStaticDelegate,
                                                                context.PendingTypeParameters, context.PendingConstraints, out delegateRefParameters,
                                                                out delegateModifiersHandled, false, null, context.CurrentAccess, false, statementType, context);
                                                            // The pending template parameters belonged to this
                                                            // delegate, so they are cleared and do not reach the
                                                            // next declaration.
                                                            if (context.PendingTypeParameters.Length > 0)
                                                            {
                                                                context.PendingTypeParameters = "";
                                                                context.PendingConstraints = "";
                                                            }
                                                            Converters.AddAccessModifier(ref line, context.CurrentAccess, context.IsManagedRefType, context.IsManagedValueType);
                                                        }
                                                        break;
                                                    // ConvertProperty writes the property into the main
                                                    // text itself, so the source line is not appended.
                                                    case LineCodeType.ShorthandProperty:
                                                        activeText = mainText;
                                                        context.DeclarationsStarted = true;
                                                        Conversion.ConvertMemberAccess(ref line, false, true);
                                                        DeclarationPass.ConvertProperty(line, context.CurrentAccess, activeText, context.InInterface);
                                                        continue;
                                                    case LineCodeType.ExternHeader:
                                                        activeText = mainText;
                                                        Messages.AddWarning(MessageTypes.ToDo, "Extern blocks are not supported in C#.");
                                                        // An ExternBlock on the stack makes HandleBraces
                                                        // mark its '{' as waiting for the closing brace,
                                                        // instead of pushing an unknown block.
                                                        context.Blocks.Push(new Block(BlockType.ExternBlock));
                                                        break;
                                                    // All method-like headers share ConvertMethodHeader.
                                                    // It picks the target builder, pushes the method
                                                    // block and sets the method flags in context.
                                                    case LineCodeType.APIDeclaration:
                                                    case LineCodeType.FunctionPointer:
                                                    case LineCodeType.Property2003:
                                                    case LineCodeType.ConvertibleIndexer2005:
                                                    case LineCodeType.NonConvertibleIndexer2005:
                                                    case LineCodeType.AbstractMethodHeader:
                                                    case LineCodeType.MethodHeader:
                                                    case LineCodeType.MethodHeaderDeclaration:
                                                    case LineCodeType.OperatorHeader:
                                                    case LineCodeType.Property2005:
                                                        {
                                                            context.DeclarationsStarted = true;
                                                            List<string> insertedLines = new List<string>();
                                                            bool skipMethod, emitMethod;
                                                            ConvertMethodHeader(ref line, context, ref statementType, hasGlobalMembers, ref activeText, globalsText, mainText,
                                                                lines, ref index, ref lastIndex, isMethodDefinition, attributes, isFunctionPointer, renamedTypes,
                                                                methodSignatures, ref comment, globalVariables, out skipMethod, out emitMethod, localVariables, insertedLines);
                                                            // When the signature converter asks for new lines,
                                                            // they are inserted directly after the current line
                                                            // and the current line is dropped. The loop then
                                                            // converts them next. With two inserted lines at
                                                            // index 10, they land at 11 and 12.
                                                            if (insertedLines.Count > 0)
                                                            {
                                                                int offset = 0;
                                                                foreach (string insertedLine in insertedLines)
                                                                {
                                                                    offset++;
                                                                    lines.Insert(index + offset, insertedLine);
                                                                }
                                                                continue;
                                                            }
                                                            if (skipMethod)
                                                                continue;
                                                            if (emitMethod)
                                                                emitNow = true;
                                                            // A function of a namespace goes to the globals class,
                                                            // where the names of its namespace stay in reach.
                                                            if (activeText == globalsText && Scope.NamespaceDepth > 0)
                                                                AddUsing(usings, "using " + Scope.CurrentNamespace + ";");
                                                        }
                                                        break;
                                                    // A class, struct or union starts fresh method
                                                    // state. ConvertTypeHeader pushes a ClassBlock, or
                                                    // an InterfaceBlock when a pure abstract managed
                                                    // class becomes an interface.
                                                    case LineCodeType.ClassHeader:
                                                    case LineCodeType.StructureHeader:
                                                    case LineCodeType.UnionHeader:
                                                        activeText = mainText;
                                                        context.DeclarationsStarted = true;
                                                        PassHelpers.ResetMethodState();
                                                        ConvertTypeHeader(ref line, context, statementType, lines, index, renamedTypes, conflictingTypeNames, usings,
                                                                          typeRegistry, ref hasAttributes, ref attributes, ref interopUsingAdded, templateParameters);
                                                        break;
                                                    case LineCodeType.InterfaceHeader:
                                                        activeText = mainText;
                                                        context.DeclarationsStarted = true;
                                                        ConvertInterfaceHeader(ref line, context, lines, index, renamedTypes, templateParameters);
                                                        break;
                                                    // InEnum sends the following member lines to
                                                    // WriteMembers until HandleBraces sees the EnumBlock
                                                    // close.
                                                    case LineCodeType.EnumHeader:
                                                        activeText = mainText;
                                                        context.InEnum = true;
                                                        context.DeclarationsStarted = true;
                                                        Generics.ConvertTypeHeader(ref line, lines, index, Keywords.Enum, renamedTypes);
                                                        // A top-level enum with no access modifier gets
                                                        // 'public'. A nested enum gets the current access of
                                                        // its enclosing type.
                                                        if (context.ClassStack.Count == 0)
                                                        {
                                                            if (!AccessModifiers.HasAccessModifier(line))
                                                                line = Strings.GetIndent(line) + Keywords.Public + " " + line.Trim();
                                                        }
                                                        else
                                                            Converters.AddAccessModifier(ref line, context.CurrentAccess, context.IsManagedRefType, context.IsManagedValueType);

                                                        // Scoped enums become plain C# enums, so 'enum class
                                                        // Color' and 'enum struct Color' both turn into
                                                        // 'enum Color'.
                                                        if (Strings.IndexOfKeyword(line, Keywords.Enum + " " + Keywords.Class, 0, false, true) > -1)
                                                            Strings.ReplaceKeyword(ref line, Keywords.Enum + " " + Keywords.Class, Keywords.Enum, false, false, true);
                                                        else if (Strings.IndexOfKeyword(line, Keywords.Enum + " " + Keywords.Struct, 0, false, true) > -1)
                                                            Strings.ReplaceKeyword(ref line, Keywords.Enum + " " + Keywords.Struct, Keywords.Enum, false, false, true);

                                                        context.CurrentEnumName = Analyzer.GetEnumName(line);
                                                        // An unnamed enum gets a generated name, which is
                                                        // inserted after the enum keyword. The counter is
                                                        // incremented before it is checked, so the first one
                                                        // is AnonymousEnum and the second AnonymousEnum2.
                                                        if (context.CurrentEnumName.Length == 0)
                                                        {
                                                            context.CurrentEnumName = "AnonymousEnum";
                                                            AnonymousNames.EnumCount++;
                                                            if (AnonymousNames.EnumCount > 1)
                                                                context.CurrentEnumName += AnonymousNames.EnumCount.ToString();
                                                            Messages.AddWarning(MessageTypes.Note, "Enums must be named in C#, so the following enum has been named " + context.CurrentEnumName + ":");
                                                            Strings.ReplaceKeyword(ref line, Keywords.Enum, Keywords.Enum + " " + context.CurrentEnumName, false);
                                                        }
                                                        // The block carries the enum name, so HandleBraces
                                                        // can set ClosedTypeName when it closes.
                                                        context.Blocks.Push(new Block(BlockType.EnumBlock, context.CurrentEnumName));
                                                        break;
                                                    case LineCodeType.EventDeclaration:
                                                        {
                                                            bool eventHandled;
                                                            ConvertEventDeclaration(ref line, context, lines, index, ref lastIndex, isMethodDefinition, out eventHandled);
                                                            if (eventHandled)
                                                                continue;
                                                        }
                                                        break;
                                                    // A C++ access redeclaration has no C# form, so it
                                                    // is written commented out, after a note.
                                                    case LineCodeType.AccessRedeclaration:
                                                        Messages.AddWarning(MessageTypes.Note, "Access declarations are not available in C#:");
                                                        line = StringServices.CommentOut(line);
                                                        emitNow = true;
                                                        break;
                                                    case LineCodeType.FileLevelDeclaration:
                                                        context.DeclarationsStarted = true;
                                                        // In a union simulated through explicit layout,
                                                        // every field gets FieldOffset(0), so all fields
                                                        // overlap as union members do.
                                                        if (context.IsExplicitLayout)
                                                        {
                                                            hasAttributes = true;
                                                            attributes += "[FieldOffset(0)]";
                                                        }
                                                        // When the file has global members, a variable
                                                        // outside any class and interface goes to the
                                                        // globals class. BeginGlobalsClass writes that
                                                        // class's header only the first time.
                                                        if (hasGlobalMembers && context.ClassStack.Count == 0 && !context.InInterface)
                                                        {
                                                            activeText = globalsText;
                                                            BeginGlobalsClass(globalsText);
                                                        }
                                                        // A C# field needs no separate 'extern' declaration,
                                                        // so the line is kept only as a comment.
                                                        if (Strings.IndexOfKeyword(line, Keywords.Extern, 0, false, true) > -1)
                                                        {
                                                            Messages.AddWarning(MessageTypes.Note, "'extern' variable declarations are not required in C#:");
                                                            line = StringServices.CommentOut(line);
                                                            emitNow = true;
                                                        }
                                                        else
                                                        {
                                                            // Read before ConvertFieldDeclaration rewrites the
                                                            // line. The access chosen below depends on whether
                                                            // the C++ declaration was static.
                                                            bool isStatic = Strings.IndexOfWord(line, Keywords.Static, 0, false, true) > -1;
                                                            string globalName;
                                                            DeclarationPass.ConvertFieldDeclaration(ref line, lines, index, ref lastIndex, context.CurrentClassName,
                                                                context.ClosedTypeName, out variableComment, context.CurrentAccess, false, context.ClassTypeParameters, out globalName);
                                                            TypeConverter.QualifyEnumValues(ref line);
                                                            // A field in the globals class, or one for which
                                                            // ConvertFieldDeclaration returned a global name, is
                                                            // recorded so later uses can be qualified.
                                                            if (activeText == globalsText || globalName.Length > 0)
                                                                Conversion.RegisterGlobalVariables(ref line, globalVariables);
                                                            // A static class may hold only static members, so a
                                                            // non-static, non-const field in the globals class
                                                            // gets 'static'. A const field needs nothing,
                                                            // because C# consts are static already.
                                                            if (!isStatic && Strings.IndexOfWord(line, Keywords.Const, 0, false, true) == -1 && activeText == globalsText)
                                                                line = Strings.GetIndent(line) + Keywords.Static + " " + line.TrimStart();
                                                            // In the globals class, a C++ file-local 'static'
                                                            // variable becomes internal and any other becomes
                                                            // public. Fields inside types keep the current
                                                            // access label.
                                                            if (activeText == globalsText)
                                                            {
                                                                if (isStatic)
                                                                    Converters.AddAccessModifier(ref line, Keywords.Internal, context.IsManagedRefType, context.IsManagedValueType);
                                                                else
                                                                    Converters.AddAccessModifier(ref line, Keywords.Public, context.IsManagedRefType, context.IsManagedValueType);
                                                            }
                                                            else
                                                                Converters.AddAccessModifier(ref line, context.CurrentAccess, context.IsManagedRefType, context.IsManagedValueType);
                                                            context.ClosedTypeName = "";
                                                        }
                                                        break;
                                                    case LineCodeType.NamespaceAlias:
                                                        activeText = mainText;
                                                        // A namespace alias becomes a using alias, so
                                                        // 'namespace fs = std::filesystem;' turns into
                                                        // 'using fs = std.filesystem;'.
                                                        Strings.ReplaceKeyword(ref line, "namespace", "using", false, false, true);
                                                        line = line.Replace("::", ".");
                                                        emitNow = true;
                                                        break;
                                                    case LineCodeType.NamespaceStatement:
                                                        activeText = mainText;
                                                        context.DeclarationsStarted = true;
                                                        context.CurrentNamespace = Analyzer.GetNamespaceName(line);
                                                        // C# has no anonymous namespaces. The header is
                                                        // commented out, its '{' line is marked "ignore" and
                                                        // its matching '}' line becomes a marker comment, so
                                                        // the contents stay at the enclosing level. No block
                                                        // is pushed.
                                                        if (context.CurrentNamespace.Length == 0)
                                                        {
                                                            Messages.AddWarning(MessageTypes.Note, "C# does not allow anonymous namespaces:");
                                                            line = StringServices.CommentOut(line);
                                                            int braceIndex = StringServices.GetNextNonEmptyLineIndex(lines, index + 1, true);
                                                            if (braceIndex > -1 && lines[braceIndex].TrimStart().StartsWith("{"))
                                                            {
                                                                int endBraceIndex = BlockHelper.GetEndOfBlockIndex(lines, braceIndex);
                                                                if (endBraceIndex > -1)
                                                                {
                                                                    lines[braceIndex] = "ignore";
                                                                    lines[endBraceIndex] = "//Dorbevo Anonymous Namespace End";
                                                                }
                                                            }
                                                        }
                                                        else
                                                        {
                                                            // A named namespace pushes a NamespaceBlock and
                                                            // enters the Scope. HandleBraces leaves it again
                                                            // when the block closes.
                                                            context.Blocks.Push(new Block(BlockType.NamespaceBlock));
                                                            Scope.EnterNamespace(context.CurrentNamespace);
                                                        }
                                                        emitNow = true;
                                                        break;
                                                    default:
                                                        // An unrecognised line that still looks like a
                                                        // method implementation is treated as the start of a
                                                        // method body, so its braces are tracked as such.
                                                        if (BlockHelper.IsMethodImplementation(line, lines, index))
                                                        {
                                                            context.InMethodBody = true;
                                                            context.Blocks.Push(new Block(BlockType.MethodBlock));
                                                            Messages.AddWarning(MessageTypes.ToDo, "The following method format was not recognized, possibly due to an unrecognized macro:");
                                                        }
                                                        else
                                                            Messages.AddWarning(MessageTypes.ToDo, "The following statement was not recognized, possibly due to an unrecognized macro:");
                                                        emitNow = true;
                                                        break;
                                                }
                                            }

                                            // The chain below runs only for ordinary statements
                                            // that no earlier step has finished.
                                            if (!emitNow && statementType == LineCodeType.Other)
                                            {
                                                context.ClosedTypeName = "";
                                                Conversion.CollectOrphanedMethod(ref line, isMethodDefinition, lines, index, orphanedMethods);
                                                // '__raise' is dropped from an event raise, so
                                                // '__raise Click(x);' becomes 'Click(x);'. '__hook'
                                                // and '__unhook' calls are matched with spaces
                                                // removed and converted by ConvertHookCall.
                                                if (line.TrimStart().StartsWith("__raise "))
                                                    Strings.ReplaceKeyword(ref line, "__raise ", "", false, false, true);
                                                else if (line.TrimStart().Replace(" ", "").StartsWith("__hook(") ||
                                                         line.TrimStart().Replace(" ", "").StartsWith("__unhook("))
                                                    Converters.ConvertHookCall(ref line);

                                                bool isDataMemberPointer;
                                                // ConvertSpecialStatement gets the first chance; a
                                                // true result finishes the line. Only then is a
                                                // declaration inside a method body considered.
                                                if (Conversion.ConvertSpecialStatement(ref line, context.InMethodBody, lines, index))
                                                    emitNow = true;
                                                else if (context.InMethodBody && Analyzer.IsVariableDeclaration(line, out isDataMemberPointer))
                                                {
                                                    if (Strings.IndexOfKeyword(line, Keywords.Extern, 0, false, true) > -1)
                                                    {
                                                        Messages.AddWarning(MessageTypes.Note, "'extern' variable declarations are not required in C#:");
                                                        line = StringServices.CommentOut(line);
                                                        emitNow = true;
                                                    }
                                                    else if (isDataMemberPointer)
                                                    {
                                                        Messages.AddWarning(MessageTypes.Note, "Data member pointers are not available in C#:");
                                                        line = StringServices.CommentOut(line);
                                                        emitNow = true;
                                                    }
                                                    else
                                                    {
                                                        // Marks the line as a declaration. TranslateDotNetIO
                                                        // and the variable and member rewrites later treat a
                                                        // declaration differently from other statements.
                                                        DeclarationPass.ConvertLocalDeclaration(ref line, lines, ref lastIndex, true, context.Blocks.Count, out variableComment);
                                                        isVariableDeclaration = true;
                                                    }
                                                }
                                                else if (line.TrimStart().StartsWith(Keywords.Assert) || line.TrimStart().StartsWith(Keywords.Assert.ToUpper()))
                                                {
                                                    // Both 'assert' and its upper-case form are matched.
                                                    // System.Diagnostics is added once, and only when
                                                    // ConvertAssert reports a conversion.
                                                    if (Converters.ConvertAssert(ref line) && !diagnosticsUsingAdded)
                                                    {
                                                        AddUsingDiagnostics(usings);
                                                        diagnosticsUsingAdded = true;
                                                    }
                                                }
                                                else if (BlockHelper.IsIfStatement(line))
                                                {
                                                    // If and else-if headers push their blocks here. The
                                                    // block is closed later, either by a '}' or by the
                                                    // single statement that follows, as decided in
                                                    // HandleBraces and at the end of the turn.
                                                    context.InMethodBody = true;
                                                    context.Blocks.Push(new Block(BlockType.IfBlock));
                                                }
                                                else if (BlockHelper.IsElseIfStatement(line))
                                                {
                                                    context.InMethodBody = true;
                                                    context.Blocks.Push(new Block(BlockType.ElseIfBlock));
                                                }
                                                else if (line.TrimStart().StartsWith(Keywords.For + " (") || line.TrimStart().StartsWith(Keywords.For + "("))
                                                {
                                                    context.InMethodBody = true;
                                                    // Only 'for (' and 'for(' reach here. The header is
                                                    // converted before the ForBlock is pushed.
                                                    DeclarationPass.ConvertForLoop(ref line, context.Blocks.Count, lines, ref lastIndex, out variableComment);
                                                    context.Blocks.Push(new Block(BlockType.ForBlock));
                                                }
                                                else if (line.TrimStart().StartsWith(Keywords.For + " " + Keywords.Each + " (") ||
                                                         line.TrimStart().StartsWith(Keywords.For + " " + Keywords.Each + "("))
                                                {
                                                    // 'for each' becomes C# 'foreach'. A typed loop
                                                    // variable such as 'String^ s' in 'for each (String^
                                                    // s in list)' is converted as a local declaration
                                                    // with an added initializer. Everything from its
                                                    // last '=' on is then cut off, and the rest replaces
                                                    // the text between '(' and ' in'.
                                                    context.InMethodBody = true;
                                                    Strings.ReplaceKeyword(ref line, Keywords.For + " " + Keywords.Each, Keywords.For + Keywords.Each, false, false, true);
                                                    int openParen = line.IndexOf('(');
                                                    int inIndex = Strings.IndexOfWord(line, " in", openParen, false, true);
                                                    if (inIndex > -1)
                                                    {
                                                        string loopVariable = line.Substring(openParen + 1, inIndex - openParen - 1).Trim();
                                                        if (loopVariable.IndexOf(' ') > -1)
                                                        {
                                                            string declaration = loopVariable + " = foo();";
                                                            DeclarationPass.ConvertLocalDeclaration(ref declaration, lines, ref lastIndex, false, context.Blocks.Count, out variableComment);
                                                            int equalsIndex = declaration.LastIndexOf('=');
                                                            declaration = declaration.Substring(0, equalsIndex).TrimEnd();
                                                            Strings.ReplaceRange(ref line, openParen + 1, inIndex - openParen - 1, declaration);
                                                        }
                                                    }
                                                    context.Blocks.Push(new Block(BlockType.ForEachBlock));
                                                }
                                                else if (BlockHelper.IsWhileStatement(line))
                                                {
                                                    context.InMethodBody = true;
                                                    // A 'while (...);' line ends a do-while and closes
                                                    // it only when a DoWhileBlock is on top. Without
                                                    // one, nothing is pushed. A 'while' without ';'
                                                    // pushes a WhileBlock.
                                                    if (line.EndsWith(";"))
                                                    {
                                                        if (context.Blocks.Count > 0 && context.Blocks.Peek().Kind == BlockType.DoWhileBlock)
                                                            closeStatementBlock = true;
                                                    }
                                                    else
                                                        context.Blocks.Push(new Block(BlockType.WhileBlock));
                                                }
                                                else if (line.Trim().Replace(" ", "").StartsWith("}" + Keywords.While))
                                                {
                                                    // '} while (...)' on one line closes the block its
                                                    // '}' ends, as a '}' line does: an open do-while,
                                                    // or the block of a 'do' not taken as one.
                                                    context.InMethodBody = true;
                                                    if (context.Blocks.Count > 0)
                                                        closeStatementBlock = true;
                                                }
                                                else if (Strings.StartsWithKeyword(line.Trim(), Keywords.Catch, false, true))
                                                {
                                                    // 'catch (...)' becomes a bare 'catch'. Otherwise,
                                                    // trailing '^', '&', '*' and spaces are removed from
                                                    // the declaration, so 'catch (Error *)' keeps
                                                    // 'Error'. A declaration that also names a variable
                                                    // is converted like a local declaration.
                                                    if (line.Trim().Replace(" ", "") == Keywords.Catch + "(...)")
                                                        line = Strings.GetIndent(line) + Keywords.Catch;
                                                    else
                                                    {
                                                        int openParen = line.IndexOf('(');
                                                        if (openParen > -1)
                                                        {
                                                            int closeParen = Strings.GetClosingIndex(line, openParen, ArgumentGrouping.Round);
                                                            string exceptionDeclaration = Strings.GetInnerText(line, openParen, ArgumentGrouping.Round).Trim().TrimEnd('^', '&', '*', ' ');
                                                            if (exceptionDeclaration.IndexOf(' ') > -1)
                                                            {
                                                                string declaration = exceptionDeclaration + ";";
                                                                DeclarationPass.ConvertLocalDeclaration(ref declaration, lines, ref lastIndex, false, context.Blocks.Count, out variableComment);
                                                                Strings.ReplaceRange(ref line, openParen + 1, closeParen - openParen - 1, declaration.TrimEnd(';'));
                                                            }
                                                            else
                                                                Strings.ReplaceRange(ref line, openParen + 1, closeParen - openParen - 1, exceptionDeclaration);
                                                        }
                                                    }
                                                    context.Blocks.Push(new Block(BlockType.CatchBlock));
                                                }
                                                else if (line.TrimStart().StartsWith("__except"))
                                                {
                                                    // C# has no __except blocks. The line is written
                                                    // with a warning, and HandleBraces marks the block's
                                                    // '{' as waiting for its closing brace.
                                                    Messages.AddWarning(MessageTypes.ToDo, "Except blocks are not supported in C#:");
                                                    context.Blocks.Push(new Block(BlockType.ExceptBlock));
                                                    emitNow = true;
                                                }
                                                else if (Strings.StartsWithKeyword(line.Trim(), Keywords.Case, false, true))
                                                {
                                                    // C# forbids falling through from a non-empty case
                                                    // label, so a warning is written when HasFallThrough
                                                    // finds one.
                                                    context.InMethodBody = true;
                                                    if (Analyzer.HasFallThrough(line, lines, index))
                                                        Messages.AddWarning(MessageTypes.ToDo, "C# does not allow fall-through from a non-empty 'case':");
                                                }
                                                else if (Strings.StartsWithKeyword(line.Trim(), Keywords.Switch, false, true))
                                                {
                                                    context.InMethodBody = true;
                                                    context.Blocks.Push(new Block(BlockType.SwitchBlock));
                                                }
                                                else if (line.Trim().Replace(" ", "") == Keywords.Default + ":")
                                                {
                                                    context.InMethodBody = true;
                                                    if (Analyzer.HasFallThrough(line, lines, index))
                                                        Messages.AddWarning(MessageTypes.ToDo, "C# does not allow fall-through from a non-empty 'case':");
                                                }
                                                else if (context.InMethodBody && Analyzer.IsLocalTypeDeclaration(line))
                                                {
                                                    // C# does not allow types declared inside a method.
                                                    // The whole block is commented out through
                                                    // CommentOutBlock, with a warning.
                                                    Messages.AddWarning(MessageTypes.ToDo, "C# does not allow declaring types within methods:");
                                                    BlockHelper.CommentOutBlock(ref line, lines, index);
                                                }
                                                else if (context.InMethodBody && Analyzer.IsLocalClassDeclaration(line))
                                                {
                                                    Messages.AddWarning(MessageTypes.ToDo, "C# does not allow declaring types within methods:");
                                                    BlockHelper.CommentOutBlock(ref line, lines, index);
                                                }
                                                else if (context.InMethodBody && Analyzer.IsLocalUnionDeclaration(line))
                                                {
                                                    Messages.AddWarning(MessageTypes.ToDo, "Unions are not supported in C#.");
                                                    BlockHelper.CommentOutBlock(ref line, lines, index);
                                                }
                                                else
                                                {
                                                    // An 'extern "C"' or 'extern "C++"' line is removed
                                                    // together with its block through RemoveExternBlock.
                                                    // The line itself is not written.
                                                    if (line.TrimStart().StartsWith(Keywords.Extern))
                                                    {
                                                        if (Strings.EqualsIgnoringWhitespace(line.Trim(), Keywords.Extern + " \"C\"") ||
                                                            Strings.EqualsIgnoringWhitespace(line.Trim(), Keywords.Extern + " \"C++\""))
                                                        {
                                                            BlockHelper.RemoveExternBlock(ref line, lines, index);
                                                            continue;
                                                        }
                                                    }

                                                    // Inside an event method, a 'void add' prototype is
                                                    // resolved through ConvertEventAccessor. On success,
                                                    // the list entry is overwritten with
                                                    // Messages.CurrentLine minus its ';', and index
                                                    // steps back, so the next turn converts that entry
                                                    // again.
                                                    if (context.InEventDeclaration && Strings.IndexOfWord(line, Keywords.Void + " " + Keywords.Add, 0, false, true) > -1)
                                                    {
                                                        if (!BlockHelper.IsMethodImplementation(line, lines, index) && line.EndsWith(";"))
                                                        {
                                                            string className = context.CurrentClassName;
                                                            if (Conversion.ConvertEventAccessor(ref line, lines, index, context.CurrentNamespace, activeText, className,
                                                                context.ClassStack, context.CurrentEventName + "::" + Keywords.Add, false, false, false, false,
                                                                out context.GetAccessorText, out context.SetAccessorText, renamedTypes, null))
                                                            {
                                                                lines[index] = Messages.CurrentLine.TrimEnd(';');
                                                                index--;
                                                                continue;
                                                            }
                                                            Messages.AddWarning(MessageTypes.ToDo, "The implementation of the following event 'add' could not be found.");
                                                        }
                                                        else
                                                        {
                                                            Conversion.ConvertMemberAccess(ref line, false, true);
                                                            // An accessor with a body keeps only its indent and
                                                            // the 'add' keyword. An EventAddHandlerBlock tracks
                                                            // its braces.
                                                            line = Strings.GetIndent(line) + Keywords.Add;
                                                            context.Blocks.Push(new Block(BlockType.EventAddHandlerBlock));
                                                        }
                                                    }
                                                    else if (context.InEventDeclaration && Strings.IndexOfWord(line, Keywords.Void + " " + Keywords.Remove, 0, false, true) > -1)
                                                    {
                                                        if (!BlockHelper.IsMethodImplementation(line, lines, index) && line.EndsWith(";"))
                                                        {
                                                            string className = context.CurrentClassName;
                                                            if (Conversion.ConvertEventAccessor(ref line, lines, index, context.CurrentNamespace, activeText, className,
                                                                context.ClassStack, context.CurrentEventName + "::" + Keywords.Remove, false, false, false, false,
                                                                out context.GetAccessorText, out context.SetAccessorText, renamedTypes, null))
                                                            {
                                                                lines[index] = Messages.CurrentLine.TrimEnd(';');
                                                                index--;
                                                                continue;
                                                            }
                                                            Messages.AddWarning(MessageTypes.ToDo, "The implementation of the following event 'remove' could not be found.");
                                                        }
                                                        else
                                                        {
                                                            Conversion.ConvertMemberAccess(ref line, false, true);
                                                            line = Strings.GetIndent(line) + Keywords.Remove;
                                                            context.Blocks.Push(new Block(BlockType.EventRemoveHandlerBlock));
                                                        }
                                                    }
                                                    else if (context.InEventDeclaration && Strings.IndexOfWord(line, Keywords.Void + " raise", 0, false, true) > -1)
                                                    {
                                                        // The 'raise' accessor is taken out into eventLines
                                                        // and not written here. HandleBraces inserts it
                                                        // after the enclosing event method closes.
                                                        Conversion.ConvertMemberAccess(ref line, false, true);
                                                        eventLines.Clear();
                                                        BlockHelper.ExtractBlock(ref line, lines, index, eventLines);
                                                        continue;
                                                    }
                                                }

                                                if (!emitNow)
                                                {
                                                    Analyzer.ReplaceTemplateParameters(ref line, templateParameters);
                                                    // Set by ConvertMethodHeader for operators turned
                                                    // static. Each 'this' in the body then names the
                                                    // added first parameter.
                                                    if (context.ReplaceThis)
                                                        Strings.ReplaceAll(ref line, "this", ImpliedObject, true, false, true);
                                                    Conversion.ApplyNameChanges(ref line, nameChanges, methodSignatures, trailingLines);
                                                    // File-level lines in the globals class outside
                                                    // method bodies are registered as global variables.
                                                    // Every statement then has its uses of known globals
                                                    // qualified.
                                                    if (activeText == globalsText && !context.InMethodBody)
                                                        Conversion.RegisterGlobalVariables(ref line, globalVariables);
                                                    Conversion.QualifyGlobalVariables(ref line, globalVariables, variableComment, context.MethodClassName);
                                                    TypeConverter.QualifyEnumValues(ref line);
                                                    Conversion.ConvertMemberPointerCalls(ref line);
                                                    // When the method header asked for it, the '&' after
                                                    // the parameter modifier keyword is removed from
                                                    // passed arguments.
                                                    if (context.ConvertRefParameters)
                                                        Strings.ReplaceAll(ref line, Keywords.ParameterModifier + " &", Keywords.ParameterModifier + " ", false);
                                                    Converters.ConvertNullPointers(ref line, false);
                                                    DeclarationPass.ConvertCasts(ref line);
                                                    // Increments and decrements inside larger
                                                    // expressions are rewritten only when the analyzer
                                                    // finds one, so the costlier conversion is skipped
                                                    // for most lines.
                                                    if (Analyzer.HasIncrementInExpression(line) || Analyzer.HasDecrementInExpression(line))
                                                        Conversion.ConvertIncrements(ref line);

                                                    bool waitForClosingBrace;
                                                    // HandleSpecialStatement writes the statement
                                                    // itself. If the statement must wait for a closing
                                                    // brace, the current block switches to
                                                    // WaitingForClosingBrace and the pending brace-less
                                                    // close is cancelled.
                                                    if (Converters.HandleSpecialStatement(line, lines, index, activeText, out waitForClosingBrace))
                                                    {
                                                        if (waitForClosingBrace && context.Blocks.Count > 0)
                                                        {
                                                            context.Blocks.Peek().State = StabilizeState.WaitingForClosingBrace;
                                                            closeStatementBlock = false;
                                                        }
                                                        continue;
                                                    }

                                                    Converters.ConvertDeleteStatements(ref line);
                                                    Converters.ConvertNewStatements(ref line);
                                                    bool systemUsingNeeded = false;
                                                    bool consoleLineHandled;
                                                    // TranslateDotNetIO can ask for 'using System;' and
                                                    // can set closeStatementBlock. It may also write the
                                                    // line itself, in which case consoleLineHandled ends
                                                    // the turn.
                                                    FunctionTranslator.TranslateDotNetIO(ref line, activeText, lines, index, context.Blocks, isVariableDeclaration,
                                                        ref systemUsingNeeded, ref closeStatementBlock, ref lastIndex, ref stringFunctionsRequired,
                                                        ref randomNumbersRequired, out consoleLineHandled);
                                                    if (systemUsingNeeded && !systemUsingAdded)
                                                    {
                                                        AddUsingSystem(usings);
                                                        systemUsingAdded = true;
                                                    }
                                                    if (consoleLineHandled)
                                                        continue;

                                                    StringFunctions.Convert(ref line, ref stringFunctionsRequired);
                                                    MemberConverter.ConvertArrayDeclarations(ref line);
                                                    MemberConverter.ConvertPointerDeclarations(ref line);
                                                    Analyzer.TrackVariableUsage(line);
                                                    Converters.ConvertSizeof(ref line);
                                                    Converters.ReplaceOperatorKeyword(ref line, Keywords.Typeid, Keywords.Typeof);
                                                    // 'typeid' is replaced where ReplaceOperatorKeyword
                                                    // can do so. Any occurrence left afterwards gets a
                                                    // warning.
                                                    if (Strings.IndexOfWord(line, Keywords.Typeid, 0, false, true) > -1)
                                                        Messages.AddWarning(MessageTypes.ToDo, "There is no C# equivalent to the classic " + SourceLanguage.Name + " 'typeid' operator:");

                                                    // While a constructor's member-initializer list is
                                                    // pending, ConvertInitializerList works on the line.
                                                    // When it reports the list done, the line skips the
                                                    // shared rewrites.
                                                    if (context.HasPendingInitializers)
                                                    {
                                                        bool initializersDone;
                                                        Converters.ConvertInitializerList(ref line, activeText, ref context.InitializersWritten, out initializersDone);
                                                        if (initializersDone)
                                                            emitNow = true;
                                                    }
                                                }
                                            }

                                            // These rewrites apply to every line not yet finished,
                                            // declarations included. Macro expansion is limited to
                                            // statements, method headers and file-level
                                            // declarations.
                                            if (!emitNow)
                                            {
                                                if (statementType == LineCodeType.Other || statementType == LineCodeType.MethodHeader ||
                                                    statementType == LineCodeType.FileLevelDeclaration)
                                                    Converters.ExpandMacroCalls(ref line, CleanupPasses.MacroNames, statementType == LineCodeType.MethodHeader,
                                                                                context.ClassStack, context.CurrentNamespace, "");

                                                Conversion.CountMethodCalls(ref line, methodCounts);
                                                Conversion.ReplaceSelfReferences(ref line, Keywords.This);

                                                // Static-call qualification and this-reference
                                                // conversion apply only to statements and file-level
                                                // declarations.
                                                if (statementType == LineCodeType.Other || statementType == LineCodeType.FileLevelDeclaration)
                                                {
                                                    Converters.QualifyStaticCalls(ref line, context.QualifiedClassName, context.CurrentMethodIsStatic, "");
                                                    Converters.ConvertThisReferences(ref line, context.CurrentClassName, context.CurrentMethodIsStatic);
                                                }

                                                if (statementType == LineCodeType.Other)
                                                {
                                                    // Each lambda found from the previous one on is
                                                    // rewritten in place. Its capture list is removed,
                                                    // its parameter list is converted like method
                                                    // parameters, and '=>' is inserted. A LambdaBlock is
                                                    // then pushed in HeaderState.
                                                    int lambdaIndex = -1;
                                                    while ((lambdaIndex = LambdaConverter.FindLambda(line, lambdaIndex + 1, lines, index)) > -1)
                                                    {
                                                        if (LambdaConverter.IsLambda(line, lambdaIndex))
                                                        {
                                                            LambdaConverter.RemoveCaptureList(ref line, lambdaIndex);
                                                            // A lambda with a parameter list keeps it, with ' =>
                                                            // ' inserted after the ')'. With ')' at the end of
                                                            // the line, '(int a)' becomes '(int a) => '. If only
                                                            // ';' follows the ')', the ';' is dropped first.
                                                            if (line.Substring(lambdaIndex).TrimStart().StartsWith("("))
                                                            {
                                                                int openParen = line.IndexOf('(', lambdaIndex);
                                                                string parameters = Strings.GetInnerText(line, openParen, ArgumentGrouping.Round).Trim();
                                                                if (parameters.Length > 0)
                                                                {
                                                                    string[] parameterList = Strings.SplitArguments(parameters, ',');
                                                                    ParameterDetail[] convertedParameters = new ParameterDetail[parameterList.Length];
                                                                    bool parametersChanged = false;
                                                                    DeclarationPass.ConvertParameters(ref line, openParen, Strings.GetInnerText(line, openParen, ArgumentGrouping.Round),
                                                                        parameterList, convertedParameters, "", mainText, lines, index, ref lastIndex, new List<string>(), "",
                                                                        new List<string>(), "", false, false, LineCodeType.Other, false, ref parametersChanged, null);
                                                                }
                                                                int closeParen = Strings.GetClosingIndex(line, openParen, ArgumentGrouping.Round);
                                                                LambdaConverter.RemoveReturnType(ref line, closeParen);
                                                                if (closeParen == line.Length - 1)
                                                                    line += " => ";
                                                                else
                                                                {
                                                                    if (line.Substring(closeParen + 1).Trim() == ";")
                                                                        line = line.TrimEnd(';', ' ');
                                                                    line = line.Insert(closeParen + 1, " => ");
                                                                }
                                                            }
                                                            else
                                                            {
                                                                // With no parameter list, the return type is removed
                                                                // and '() => ' is inserted where the lambda starts.
                                                                LambdaConverter.RemoveReturnType(ref line, lambdaIndex);
                                                                line = line.Insert(lambdaIndex, "() => ");
                                                            }
                                                            // The end-of-turn brace-less close exempts a
                                                            // LambdaBlock. HandleBraces joins a ')' or '(' line
                                                            // that follows the lambda's closing '}'.
                                                            context.Blocks.Push(new Block(BlockType.LambdaBlock, StabilizeState.HeaderState));
                                                            Strings.CollapseSpaces(ref line);
                                                        }
                                                    }
                                                }

                                                if (statementType == LineCodeType.Other || statementType == LineCodeType.FileLevelDeclaration)
                                                {
                                                    bool ignoreLine;
                                                    // This is the first round of variable-reference
                                                    // rewrites, which run before scope resolution and
                                                    // arrow conversion; the second round comes after
                                                    // them. A rewrite that sets the line to "ignore"
                                                    // drops it.
                                                    ConvertLibraryCalls(ref line, context, statementType, isVariableDeclaration, ref stringFunctionsRequired, out ignoreLine, true);
                                                    if (ignoreLine)
                                                        continue;
                                                    // Member-method references are rewritten only
                                                    // outside interfaces and only when the line has no
                                                    // access modifier, so member declarations are left
                                                    // alone.
                                                    if (!context.InInterface && !AccessModifiers.HasAccessModifier(line))
                                                        ConvertMemberReferences(ref line, context, statementType, isVariableDeclaration, methodCounts, true);
                                                }

                                                // '::' and '->' are converted with the base classes
                                                // of the class that owns the current method, so
                                                // inherited names resolve through them.
                                                Converters.ConvertScopeResolution(ref line, ClassRegistry.GetBaseClasses(context.MethodClassName));
                                                Converters.ConvertArrowOperators(ref line);
                                                Converters.ConvertConstructorCalls(ref line, context.CurrentClassName);

                                                if (statementType == LineCodeType.Other || statementType == LineCodeType.FileLevelDeclaration)
                                                {
                                                    TypeCasts.ConvertCStyleCasts(ref line);
                                                    bool ignoreSecondRound;
                                                    ConvertLibraryCalls(ref line, context, statementType, isVariableDeclaration, ref stringFunctionsRequired, out ignoreSecondRound, false);
                                                    // The second round's result is checked on the line
                                                    // itself, since ConvertLibraryCalls marks a dropped
                                                    // line as "ignore".
                                                    if (line == "ignore")
                                                        continue;
                                                    Conversion.ConvertLocalVariables(ref line, context.CurrentMethodName, localVariables);
                                                    if (!context.InInterface && !AccessModifiers.HasAccessModifier(line))
                                                        ConvertMemberReferences(ref line, context, statementType, isVariableDeclaration, methodCounts, false);
                                                }

                                                Converters.ConvertStringLiterals(ref line);
                                                FunctionTranslator.TrackStreams(line);
                                                bool messageBoxUsed;
                                                FunctionTranslator.TranslateMessageBox(ref line, out messageBoxUsed);
                                                if (messageBoxUsed)
                                                {
                                                    // Depending on Options.UseWindowsForms, a message
                                                    // box call needs either System.Windows.Forms or
                                                    // System.Windows. Each directive is added at most
                                                    // once.
                                                    if (Options.UseWindowsForms)
                                                    {
                                                        if (!windowsFormsUsingAdded)
                                                        {
                                                            AddUsingWindowsForms(usings);
                                                            windowsFormsUsingAdded = true;
                                                        }
                                                    }
                                                    else if (!windowsUsingAdded)
                                                    {
                                                        AddUsingWindows(usings);
                                                        windowsUsingAdded = true;
                                                    }
                                                }
                                            }
                                        }

                                        if (!emitNow)
                                        {
                                            if (!collectionsUsingAdded)
                                            {
                                                // Any of the Classic container types means
                                                // System.Collections.Generic is needed. It is added
                                                // once, on the first line that uses one.
                                                if (line.Contains("ClassicVector<") || line.Contains("ClassicLinkedList<") || line.Contains("ClassicQueue<") ||
                                                    line.Contains("ClassicStack<") || line.Contains("ClassicMap<") || line.Contains("ClassicSet<"))
                                                {
                                                    AddUsingCollections(usings);
                                                    collectionsUsingAdded = true;
                                                }
                                            }
                                            // An explicit 'System.Numerics.' qualifier is removed
                                            // and a using directive added instead, so
                                            // 'System.Numerics.BigInteger x' becomes 'BigInteger
                                            // x'.
                                            if (Strings.IndexOfWord(line, "System.Numerics.", 0, false, true) > -1)
                                            {
                                                Strings.ReplaceAll(ref line, "System.Numerics.", "", true, false, true);
                                                if (!numericsUsingAdded)
                                                {
                                                    AddUsingNumerics(usings);
                                                    numericsUsingAdded = true;
                                                }
                                            }
                                        }
                                    }
                                }
                            }
                        }
                    }

                    // Held lines and messages go out before the line, so a directive or warning
                    // lands just above the statement it came with.
                    if (heldLines.Count > 0)
                        Conversion.FlushHeldLines(heldLines, activeText, activeText == globalsText, ref flushedCount, mainText, globalsText, false);
                    if (!convertingMethodBody)
                        Messages.WriteMessages(activeText);
                    if (hasAttributes)
                    {
                        // Lines in the globals class get one extra indent, because they sit inside
                        // that class's braces.
                        if (activeText == globalsText)
                            activeText.Append(Strings.NewLine + StringServices.Indent + Strings.GetIndent(line) + attributes);
                        else
                            activeText.Append(Strings.NewLine + Strings.GetIndent(line) + attributes);
                    }
                    // The first text of a builder gets no leading newline. An empty line in the
                    // globals class is not indented.
                    if (activeText == globalsText && line.Length > 0)
                        activeText.Append((activeText.Length > 0 ? Strings.NewLine : "") + StringServices.Indent + line);
                    else
                        activeText.Append((activeText.Length > 0 ? Strings.NewLine : "") + line);
                    if (comment.Length > 0)
                    {
                        activeText.Append(" //" + comment);
                        comment = "";
                    }
                    // A header that carries its one statement ("if (x) y;") pushed its block on
                    // this line, after the check above, and closes with it as well.
                    if (!convertingMethodBody && context.Blocks.Count > 0 && context.Blocks.Peek().State == StabilizeState.HeaderState && line.TrimEnd().EndsWith(";") && !line.Contains("{") &&
                        context.Blocks.Peek().Kind != BlockType.DoWhileBlock && context.Blocks.Peek().Kind != BlockType.LambdaBlock)
                        closeStatementBlock = true;
                    // A brace-less block reached its single statement on this line, so the
                    // finished blocks are popped now. If a class closed as well, method state is
                    // reset.
                    if (closeStatementBlock && context.Blocks.Count > 0)
                    {
                        bool blockClosed, classClosed, interfaceClosed, methodClosed, enumClosed, namespaceClosed;
                        PassHelpers.PopClosedBlocks(context.Blocks, lines, index, false, out blockClosed, out classClosed, out interfaceClosed,
                                              out methodClosed, out enumClosed, out namespaceClosed);
                        if (classClosed)
                            PassHelpers.ResetMethodState();
                    }
                }
                catch (Exception ex)
                {
                    // The exception text goes into the output where the line would have been, and
                    // the loop continues with the next line.
                    Messages.WriteException(activeText, convertingMethodBody, ex);
                }
            }

            if (!convertingMethodBody)
            {
                // At the end of the outer call, trailing lines still pending are written. The
                // final flush of held lines passes true for its last argument.
                AppendPendingLines(activeText, trailingLines);
                if (heldLines.Count > 0)
                    Conversion.FlushHeldLines(heldLines, activeText, activeText == globalsText, ref flushedCount, mainText, globalsText, true);

                // The defines class is written only while PropertyAttributesFound is clear;
                // SetPropertyAttributesFound sets it. For a name with several variants,
                // conditional variants get #if and #elif lines named by GetDefineName(name, 1),
                // (name, 2) and so on, and the unconditional one becomes the #else text. A name
                // with a single variant is written bare.
                if (!CleanupPasses.PropertyAttributesFound && CleanupPasses.Defines.Count > 0)
                {
                    CleanupPasses.SetPropertyAttributesFound();
                    mainText.Append(Strings.NewLine + Strings.NewLine + "internal static partial class " + Conversion.DefinesClassName);
                    mainText.Append(Strings.NewLine + "{");
                    foreach (string defineName in CleanupPasses.Defines.Keys)
                    {
                        bool hasVariants = CleanupPasses.Defines[defineName].Count > 1;
                        int variantNumber = 0;
                        string fallbackText = "";
                        foreach (DefineVariant variant in CleanupPasses.Defines[defineName])
                        {
                            if (variant.IsConditional)
                            {
                                if (hasVariants)
                                {
                                    variantNumber++;
                                    if (variantNumber == 1)
                                        mainText.Append(Strings.NewLine + "#if " + Conversion.GetDefineName(defineName, variantNumber));
                                    else
                                        mainText.Append(Strings.NewLine + "#elif " + Conversion.GetDefineName(defineName, variantNumber));
                                }
                                mainText.Append(Strings.NewLine + StringServices.Indent + variant.Text);
                            }
                            else
                                fallbackText = variant.Text;
                        }
                        if (hasVariants)
                        {
                            if (fallbackText.Length > 0)
                            {
                                mainText.Append(Strings.NewLine + "#else");
                                mainText.Append(Strings.NewLine + StringServices.Indent + fallbackText);
                            }
                            mainText.Append(Strings.NewLine + "#endif");
                        }
                        else if (fallbackText.Length > 0)
                            mainText.Append(Strings.NewLine + StringServices.Indent + fallbackText);
                    }
                    mainText.Append(Strings.NewLine + "}");
                }

                // addHelperClasses is true only for a full conversion. Each helper class is
                // appended once if any line required it.
                if (addHelperClasses)
                {
                    if (randomNumbersRequired)
                        mainText.Append(Strings.NewLine + HelperClasses.RandomNumberClassText);
                    if (stringFunctionsRequired)
                        mainText.Append(Strings.NewLine + HelperClasses.StringFunctionsClassText);
                }
            }

            if (Program.TestMode)
                File.Delete(testFilePath);

            // A method-body conversion returns just its main text. The caller keeps the usings,
            // globals and header of the file.
            if (convertingMethodBody)
                return mainText.ToString();

            // BeginGlobalsClass opened the class when it was first needed, and its closing brace
            // is added here.
            if (globalsText.Length > 0)
                globalsText.Append(Strings.NewLine + "}");

            // The parts are assembled in order: leading #define lines, usings, globals class, then
            // the main text with its leading newlines trimmed. A blank line separates each part.
            string header = "";
            if (headerText.Length > 0)
                header = header + headerText.ToString().TrimStart() + Strings.NewLine + Strings.NewLine;
            if (usings.Length > 0)
                header = header + usings.ToString() + Strings.NewLine + Strings.NewLine;
            if (globalsText.Length > 0)
                header = header + globalsText.ToString() + Strings.NewLine + Strings.NewLine;
            if (header.Length > 0)
                return header + mainText.ToString().TrimStart('\r', '\n');
            return mainText.ToString();
        }

        /// <summary>
        /// Writes the globals class header and opening brace only when the builder is still empty.
        /// Callers can call it for every global member, and MainPass adds the closing brace at the
        /// end.
        /// </summary>
        private static void BeginGlobalsClass(StringBuilder globalsText)
        {
            if (globalsText.Length == 0)
            {
                globalsText.Append("public static partial class " + Conversion.GlobalsClassName);
                globalsText.Append(Strings.NewLine + "{");
            }
        }

        /// <summary>
        /// Clears the method-scoped flags and texts after a method or a class closes. It also
        /// stores the orphaned method collected so far, clears the list of local variables and
        /// calls _g1489. HandleBraces calls it on both occasions.
        /// </summary>
        private static void ResetMethodContext(BlockStructure context, List<string> lines, int index,
            List<List<string>> orphanedMethods, List<string> localVariables)
        {
            context.InMethodBody = false;
            context.ReplaceThis = false;
            context.CurrentMethodName = "";
            context.ConvertRefParameters = false;
            context.CurrentMethodIsStatic = false;
            context.HasPendingInitializers = false;
            context.InitializersWritten = false;
            context.GetAccessorText = "";
            context.SetAccessorText = "";
            context.RequiresDispose = false;
            context.OrphanClassName = "";
            Conversion.StoreOrphanedMethod(lines, index, orphanedMethods);
            localVariables.Clear();
            PassHelpers._g1489();
        }

        /// <summary>
        /// Wraps each orphaned method collected by FinalPass in a public partial class, itself
        /// inside its namespaces, inserting the lines after insertIndex. Because FinalPass calls
        /// this at its last line, the loop goes on into the inserted lines and gives them the same
        /// rewrites. For the key 'A.B.Shape', 'namespace A' and an indented 'namespace B' enclose
        /// 'partial class Shape'. The braces are closed in reverse order.
        /// </summary>
        private static void InsertOrphanedMethods(Dictionary<string, List<List<string>>> orphanedMethods, List<string> lines,
            ref int insertIndex, List<string> conflictingTypeNames)
        {
            foreach (string qualifiedName in orphanedMethods.Keys)
            {
                string className, namespaceName;
                // Everything before the last dot is the namespace path and the rest is the class
                // name. A key without a dot has no namespace.
                int dotIndex = qualifiedName.LastIndexOf('.');
                if (dotIndex > -1)
                {
                    namespaceName = qualifiedName.Substring(0, dotIndex).Trim();
                    className = qualifiedName.Substring(dotIndex + 1);
                }
                else
                {
                    namespaceName = "";
                    className = qualifiedName;
                }
                // The class name goes into conflictingTypeNames, which FormattingPass passes to
                // QualifyConflictingTypeNames.
                if (!conflictingTypeNames.Contains(className))
                    conflictingTypeNames.Add(className);

                // Each generated class is preceded by a blank line.
                insertIndex++;
                lines.Insert(insertIndex, "");

                string[] closingBraces = null;
                string namespaceIndent = "";
                if (namespaceName.Length > 0)
                {
                    string[] namespaceParts = namespaceName.Split('.');
                    closingBraces = new string[namespaceParts.Length];
                    for (int part = 0; part < namespaceParts.Length; part++)
                    {
                        string partIndent;
                        if (part > 0)
                            partIndent = StringServices.IndentOf(part);
                        else
                            partIndent = "";
                        insertIndex++;
                        lines.Insert(insertIndex, partIndent + "namespace " + namespaceParts[part].Trim());
                        insertIndex++;
                        lines.Insert(insertIndex, partIndent + "{");
                        closingBraces[part] = partIndent + "}";
                        namespaceIndent = partIndent;
                    }
                }

                string classIndent = namespaceIndent.Length > 0 ? namespaceIndent + StringServices.Indent : "";
                insertIndex++;
                lines.Insert(insertIndex, classIndent + Keywords.Public + " partial " + Keywords.Class + " " + className);
                insertIndex++;
                lines.Insert(insertIndex, classIndent + "{");
                foreach (List<string> method in orphanedMethods[qualifiedName])
                {
                    // A method whose first line does not start with a space gets one extra indent
                    // level for all of its lines.
                    bool indentMethod = !method[0].StartsWith(" ");
                    foreach (string methodLine in method)
                    {
                        insertIndex++;
                        lines.Insert(insertIndex, namespaceIndent + (indentMethod ? StringServices.Indent : "") + methodLine);
                    }
                }
                insertIndex++;
                lines.Insert(insertIndex, classIndent + "}");
                if (closingBraces != null)
                {
                    for (int brace = closingBraces.Length - 1; brace >= 0; brace--)
                    {
                        insertIndex++;
                        lines.Insert(insertIndex, closingBraces[brace]);
                    }
                }
            }
            // Cleared, so a later call at the last line adds nothing twice.
            orphanedMethods.Clear();
        }

        /// <summary>
        /// Writes a blank line and then each pending line, and empties the list so each line is
        /// written once.
        /// </summary>
        private static void AppendPendingLines(StringBuilder activeText, List<string> trailingLines)
        {
            if (trailingLines.Count > 0)
            {
                activeText.Append(Strings.NewLine);
                foreach (string trailingLine in trailingLines)
                    activeText.Append(Strings.NewLine + trailingLine);
                trailingLines.Clear();
            }
        }

        /// <summary>
        /// Rewrites calls to member methods in a fixed order. It covers the current class (or, in
        /// an orphaned method, the orphan's class key), then each base class of the method's class,
        /// then enclosing-class methods, enclosing-class globals and constructor or member calls. A
        /// variable declaration or file-level declaration counts as a declaration for every step.
        /// </summary>
        private static void ConvertMemberReferences(ref string line, BlockStructure context, LineCodeType statementType,
            bool isVariableDeclaration, Dictionary<string, List<int>> methodCounts, bool firstRound)
        {
            bool isDeclaration = isVariableDeclaration || statementType == LineCodeType.FileLevelDeclaration;
            Statements.ReplaceClassLevelMethodCalls(ref line, context.OrphanClassName.Length > 0 ? context.OrphanClassKey : context.CurrentClassName, context.OrphanClassName.Length > 0, isDeclaration, methodCounts, firstRound);
            if (context.MethodClassName.Length > 0)
            {
                List<string> baseClasses = ClassRegistry.GetBaseClasses(context.MethodClassName);
                if (baseClasses != null)
                {
                    foreach (string baseClass in baseClasses)
                        Statements.ReplaceClassLevelMethodCalls(ref line, baseClass, true, isDeclaration, methodCounts, firstRound);
                }
            }
            Statements.ReplaceEnclosingClassMethodCalls(ref line, context.CurrentClassName, isDeclaration, methodCounts, firstRound);
            Statements.ReplaceEnclosingClassGlobalMethodCalls(ref line, context.CurrentClassName, isDeclaration, methodCounts, firstRound);
            Statements.ReplaceConstructorAndMemberMethodCalls(ref line, context.CurrentClassName, context.BaseClassName, isDeclaration, methodCounts, firstRound);
        }

        /// <summary>
        /// Rewrites variable references in the same class, base-class and enclosing order as
        /// ConvertMemberReferences, followed by locals and member-access variables. Any step may
        /// set stringFunctionsRequired. When a step replaces the line with "ignore", ignoreLine
        /// reports it.
        /// </summary>
        private static void ConvertLibraryCalls(ref string line, BlockStructure context, LineCodeType statementType,
            bool isVariableDeclaration, ref bool stringFunctionsRequired, out bool ignoreLine, bool firstRound)
        {
            bool isDeclaration = isVariableDeclaration || statementType == LineCodeType.FileLevelDeclaration;
            Statements.ReplaceClassLevelVariables(ref line, context.OrphanClassName.Length > 0 ? context.OrphanClassKey : context.CurrentClassName, context.OrphanClassName.Length > 0, Messages.CurrentLine, ref stringFunctionsRequired,
                                              statementType, isVariableDeclaration, isDeclaration, firstRound);
            if (context.MethodClassName.Length > 0)
            {
                List<string> baseClasses = ClassRegistry.GetBaseClasses(context.MethodClassName);
                if (baseClasses != null)
                {
                    foreach (string baseClass in baseClasses)
                        Statements.ReplaceClassLevelVariables(ref line, baseClass, true, Messages.CurrentLine, ref stringFunctionsRequired,
                                                          statementType, isVariableDeclaration, isDeclaration, firstRound);
                }
            }
            Statements.ReplaceEnclosingClassVariables(ref line, context.CurrentClassName, Messages.CurrentLine, ref stringFunctionsRequired,
                                              statementType, isVariableDeclaration, isDeclaration, firstRound);
            Statements.ReplaceEnclosingClassGlobalVariables(ref line, context.CurrentClassName, Messages.CurrentLine, ref stringFunctionsRequired,
                                                statementType, isVariableDeclaration, isDeclaration, firstRound);
            Statements.ReplaceLocalVariables(ref line, context.CurrentClassName, Messages.CurrentLine, ref stringFunctionsRequired,
                                                statementType, isVariableDeclaration, isDeclaration, firstRound);
            Statements.ReplaceMemberAccessVariables(ref line, context.CurrentClassName, Messages.CurrentLine, ref stringFunctionsRequired,
                                               statementType, isVariableDeclaration, isDeclaration, firstRound);
            if (line == "ignore")
            {
                ignoreLine = true;
                return;
            }
            ignoreLine = false;
        }

        /// <summary>
        /// Second whole-text pass over MainPass output. It opens a default namespace if none was
        /// written, moves orphaned method implementations into partial classes at the end, and
        /// escapes identifiers that are C# keywords. It also strips leftover pointer syntax and
        /// temporary markers, rewrites numeric suffixes and converts remaining '::'. Comment, '#'
        /// and one-character lines skip these rewrites but are still indented and written.
        /// </summary>
        internal static string FinalPass(string code, List<string> conflictingTypeNames)
        {
            string testFilePath = "";
            if (Program.TestMode)
                testFilePath = Application.ExecutablePath + " FinalPass.txt";

            StringBuilder result = new StringBuilder();
            string comment = "";
            // Keyed by the qualified class name taken from each orphan's marker comment. Each
            // entry lists the methods to place in that class.
            Dictionary<string, List<List<string>>> orphanedMethods = new Dictionary<string, List<List<string>>>();
            string line = "";
            int index = -1;
            int insertIndex = -1;
            List<string> lines = new List<string>();
            lines.AddRange(Strings.SplitLines(code));
            bool namespaceChecked = false;
            bool namespaceAdded = false;

            while (index < lines.Count - 1)
            {
                index++;
                insertIndex = index;
                if (lines[index] == "ignore")
                {
                    // An "ignore" line is not written. If it is the last line, the orphaned
                    // methods are still inserted after it.
                    if (index == lines.Count - 1 && orphanedMethods.Count > 0)
                        InsertOrphanedMethods(orphanedMethods, lines, ref insertIndex, conflictingTypeNames);
                }
                else
                {
                    line = lines[index].TrimEnd('\r');
                    if (Program.TestMode)
                        FileService.AppendText(testFilePath, line);
                    Messages.Clear();
                    try
                    {
                        if (line.Trim().Length != 0)
                        {
                            bool isDefine;
                            // RemoveFracturedInitializerMarkers also reports define lines. Those
                            // are written as they are, without the rewrites and without the
                            // default-namespace indent.
                            CleanupPasses.RemoveFracturedInitializerMarkers(ref line, out isDefine);
                            if (!isDefine)
                            {
                                if (line.Trim().Length > 1 && !line.TrimStart().StartsWith("//") && !line.TrimStart().StartsWith("#"))
                                {
                                    Messages.CurrentLine = line;
                                    StringServices.ExtractComment(ref line, out comment);

                                    // A default namespace is opened before the first line that
                                    // looks like a type declaration, unless a 'namespace ' line
                                    // came first. A space is needed before the keyword, so 'public
                                    // class Shape' triggers it while a bare 'class Shape' does
                                    // not. Lines before that point, such as usings, stay outside
                                    // the namespace.
                                    if (Options.DefaultNamespace.Length > 0 && !namespaceChecked)
                                    {
                                        string trimmedLine = line.TrimStart();
                                        if (trimmedLine.StartsWith("namespace "))
                                            namespaceChecked = true;
                                        else if (trimmedLine.IndexOf(" class ") > -1 || trimmedLine.IndexOf(" struct ") > -1 ||
                                                 trimmedLine.IndexOf(" interface ") > -1 || trimmedLine.IndexOf(" enum ") > -1 ||
                                                 trimmedLine.IndexOf(" delegate ") > -1)
                                        {
                                            result.Append(Strings.NewLine + "namespace " + Options.DefaultNamespace);
                                            result.Append(Strings.NewLine + "{");
                                            namespaceChecked = true;
                                            namespaceAdded = true;
                                        }
                                    }

                                    // A line whose comment carries the orphaned-method marker is
                                    // taken out with its whole block and stored under its class
                                    // name. It is written again only by InsertOrphanedMethods.
                                    if (comment.Contains("Dorbevo Orphaned Method Implementation"))
                                    {
                                        List<string> methodLines = new List<string>();
                                        string qualifiedClassName;
                                        if (Conversion.ExtractOrphanedMethod(ref line, ref comment, lines, index, methodLines, out qualifiedClassName,
                                                                             new ExtractBlockMethod(BlockHelper.ExtractBlock)))
                                        {
                                            if (!orphanedMethods.ContainsKey(qualifiedClassName))
                                                orphanedMethods.Add(qualifiedClassName, new List<List<string>>());
                                            orphanedMethods[qualifiedClassName].Add(methodLines);
                                            continue;
                                        }
                                    }

                                    FunctionTranslator.FinalizeStreams(ref line);

                                    // For each C# keyword found in the line and not exempt, a
                                    // fixed set of patterns is escaped: after 'class ', after 'new
                                    // ' before '(', after 'typeof(' and after ' as '. So 'class
                                    // event' becomes 'class @event'.
                                    foreach (string keyword in CSharpKeywords.Keywords.Keys)
                                    {
                                        if (line.IndexOf(keyword, StringComparison.Ordinal) > -1 && !ReservedWords.IsExempt(keyword))
                                        {
                                            Strings.ReplaceAll(ref line, Keywords.Class + " " + keyword, Keywords.Class + " @" + keyword, false, false, true);
                                            Strings.ReplaceAll(ref line, Keywords.New + " " + keyword + "(", Keywords.New + " @" + keyword + "(", true, false, true);
                                            Strings.ReplaceAll(ref line, Keywords.Typeof + "(" + keyword, Keywords.Typeof + "(@" + keyword, true, false, true);
                                            Strings.ReplaceAll(ref line, " as " + keyword, " as @" + keyword, true, false, true);
                                            // A keyword alone in parentheses is escaped when '=',
                                            // '(' or ',' comes before it, so 'y = (lock);' becomes
                                            // 'y = (@lock);'. true and false are excluded, since
                                            // '(true)' is a valid expression.
                                            if (keyword != "true" && keyword != "false")
                                            {
                                                int keywordIndex = -1;
                                                while ((keywordIndex = Strings.IndexOfKeyword(line, "(" + keyword + ")", keywordIndex + 1, false, true)) > 0)
                                                {
                                                    char previousChar = Strings.GetPreviousNonWhitespaceChar(line, keywordIndex - 1);
                                                    if (previousChar == '=' || previousChar == '(' || previousChar == ',')
                                                    {
                                                        line = line.Insert(keywordIndex + 1, "@");
                                                        // After inserting '@', the search moves one place
                                                        // further, so the same occurrence is not found
                                                        // again.
                                                        keywordIndex++;
                                                    }
                                                }
                                            }
                                        }
                                    }

                                    // The escapes above can also hit 'object', 'string' and the
                                    // numeric built-ins when their static members are called.
                                    // These calls undo that, so '@string.Format' is
                                    // 'string.Format' again.
                                    if (line.IndexOf('@') > -1)
                                    {
                                        if (line.IndexOf("@object") > -1)
                                        {
                                            Strings.ReplaceKeyword(ref line, "@object.Equals", "object.Equals", true, false, true);
                                            Strings.ReplaceKeyword(ref line, "@object.ReferenceEquals", "object.ReferenceEquals", true, false, true);
                                        }
                                        if (line.IndexOf("@string") > -1)
                                        {
                                            Strings.ReplaceKeyword(ref line, "@string.Compare", "string.Compare", true, false, true);
                                            Strings.ReplaceKeyword(ref line, "@string.Concat", "string.Concat", true, false, true);
                                            Strings.ReplaceKeyword(ref line, "@string.Copy", "string.Copy", true, false, true);
                                            Strings.ReplaceKeyword(ref line, "@string.Empty", "string.Empty", true, false, true);
                                            Strings.ReplaceKeyword(ref line, "@string.Equals", "string.Equals", true, false, true);
                                            Strings.ReplaceKeyword(ref line, "@string.Format", "string.Format", true, false, true);
                                            Strings.ReplaceKeyword(ref line, "@string.Intern", "string.Intern", true, false, true);
                                            Strings.ReplaceKeyword(ref line, "@string.IsInterned", "string.IsInterned", true, false, true);
                                            Strings.ReplaceKeyword(ref line, "@string.IsNullOrEmpty", "string.IsNullOrEmpty", true, false, true);
                                            Strings.ReplaceKeyword(ref line, "@string.Join", "string.Join", true, false, true);
                                            Strings.ReplaceKeyword(ref line, "@string.ReferenceEquals", "string.ReferenceEquals", true, false, true);
                                        }
                                        foreach (string typeKeyword in NumericTypeKeywords)
                                        {
                                            if (line.IndexOf(typeKeyword) > -1)
                                            {
                                                Strings.ReplaceKeyword(ref line, "@" + typeKeyword + ".Equals", typeKeyword + ".Equals", true, false, true);
                                                Strings.ReplaceKeyword(ref line, "@" + typeKeyword + ".MaxValue", typeKeyword + ".MaxValue", true, false, true);
                                                Strings.ReplaceKeyword(ref line, "@" + typeKeyword + ".MinValue", typeKeyword + ".MinValue", true, false, true);
                                                Strings.ReplaceKeyword(ref line, "@" + typeKeyword + ".Parse", typeKeyword + ".Parse", true, false, true);
                                                Strings.ReplaceKeyword(ref line, "@" + typeKeyword + ".ReferenceEquals", typeKeyword + ".ReferenceEquals", true, false, true);
                                                Strings.ReplaceKeyword(ref line, "@" + typeKeyword + ".TryParse", typeKeyword + ".TryParse", true, false, true);
                                            }
                                        }
                                    }

                                    // A '*' before '[' is dropped in each spacing variant, so 'x
                                    // *[' and 'x * [' both become 'x['.
                                    Strings.ReplaceKeyword(ref line, " *[", "[", false);
                                    Strings.ReplaceKeyword(ref line, " * [", "[", false);
                                    Strings.ReplaceKeyword(ref line, "* [", "[", false);
                                    Strings.ReplaceKeyword(ref line, "*[", "[", false);
                                    Pointers.RemovePointerSyntax(ref line);
                                    MemberConverter.RemoveTemporaryMarkers(ref line);
                                    // Integer-literal suffixes are rewritten in this order: LU and
                                    // UL become U, ULL becomes UL, L is dropped and LL becomes L.
                                    NumericLiterals.ReplaceSuffix(ref line, "LU", "U");
                                    NumericLiterals.ReplaceSuffix(ref line, "UL", "U");
                                    NumericLiterals.ReplaceSuffix(ref line, "ULL", "UL");
                                    NumericLiterals.ReplaceSuffix(ref line, "L", "");
                                    NumericLiterals.ReplaceSuffix(ref line, "LL", "L");
                                    // '::' left over from earlier passes is converted with no
                                    // base-class list.
                                    Converters.ConvertScopeResolution(ref line, null);
                                    // The DorbevoTempGlobal. prefix becomes the C# global:: alias
                                    // qualifier.
                                    Strings.ReplaceAll(ref line, "DorbevoTempGlobal.", "global::", true, false, true);
                                    TypeCasts.CleanUp(ref line);
                                    Messages.WriteMessages(result);
                                }
                                // Once a default namespace was opened, every later non-empty line
                                // that is not a define gets one indent level, because it sits
                                // inside the namespace braces.
                                if (namespaceAdded)
                                    line = StringServices.Indent + line;
                            }
                        }

                        // Comments are converted only on lines with code or text; a blank line
                        // passes through untouched.
                        if (line.Trim().Length > 0)
                            CommentConverter.Convert(ref line, ref comment);
                        if (result.Length == 0)
                            result.Append(line);
                        else
                            result.Append(Strings.NewLine + line);
                        if (comment.Length > 0)
                        {
                            result.Append(" //" + comment);
                            comment = "";
                        }
                        // Orphaned methods are inserted after the last line. Because the list
                        // grows, the loop continues into them.
                        if (index == lines.Count - 1 && orphanedMethods.Count > 0)
                            InsertOrphanedMethods(orphanedMethods, lines, ref insertIndex, conflictingTypeNames);
                    }
                    catch
                    {
                        // The error text goes into the result in place of the line, and the pass
                        // continues.
                        Messages.WriteFinalPassError(result);
                    }
                }
            }

            if (Program.TestMode)
                File.Delete(testFilePath);

            // A namespace opened by this pass is closed after the last line.
            if (namespaceAdded)
                return result.ToString() + Strings.NewLine + "}";
            return result.ToString();
        }

        /// <summary>
        /// Final layout pass. PrepareFormatting first works on the whole line list. Each line then
        /// has its trailing text split off, and may be joined to the previous line when
        /// SplitTrailingText asked for that. Code lines get conflicting type names qualified and
        /// types replaced before FormatLine, spacing and indent normalisation run. Verbatim strings
        /// are converted on every line that is not "ignore".
        /// </summary>
        internal static string FormattingPass(string code, List<string> conflictingTypeNames)
        {
            string testFilePath = "";
            if (Program.TestMode)
                testFilePath = Application.ExecutablePath + " FormattingPass.txt";

            StringBuilder result = new StringBuilder();
            string comment = "";
            string trailingText = "";
            // Set by SplitTrailingText on one line, it makes the next line with more than one
            // character follow it without a newline. Empty and one-character lines in between do
            // not use up the flag.
            bool joinNextLine = false;
            string line = "";
            int index = -1;
            List<string> lines = new List<string>();
            lines.AddRange(Strings.SplitLines(code));
            Converters.PrepareFormatting(lines);

            while (index < lines.Count - 1)
            {
                index++;
                if (lines[index] != "ignore")
                {
                    line = lines[index].TrimEnd('\r');
                    if (Program.TestMode)
                        FileService.AppendText(testFilePath, line);
                    Messages.Clear();
                    bool appendToPrevious = false;
                    try
                    {
                        if (line.Trim().Length != 0)
                        {
                            bool skipFormatting = false;
                            if (line.Trim().Length > 1)
                            {
                                if (joinNextLine)
                                {
                                    appendToPrevious = true;
                                    joinNextLine = false;
                                }
                                // SplitTrailingText returns the text to re-add after the line, can
                                // ask for the next line to be joined, and can mark the line as one
                                // to skip formatting.
                                BlockHelper.SplitTrailingText(ref line, out trailingText, out skipFormatting, out joinNextLine);
                                if (!skipFormatting && !line.TrimStart().StartsWith("//") && !line.TrimStart().StartsWith("#"))
                                {
                                    StringServices.ExtractComment(ref line, out comment);
                                    Converters.QualifyConflictingTypeNames(ref line, conflictingTypeNames);
                                    MemberReplacements.ReplaceTypes(ref line);
                                }
                            }
                            if (!skipFormatting)
                            {
                                Formatter.FormatLine(ref line, lines, index, false);
                                BlockHelper.NormalizeSpacing(ref line);
                                line = StringServices.NormalizeIndent(line);
                                Formatter.FinishLine(ref line);
                                // When JoinsOpeningBrace agrees, the line is replaced by ' {' and
                                // appended to the end of the previous output line, so the opening
                                // brace moves up onto it.
                                if (Formatter.JoinsOpeningBrace(line, result))
                                {
                                    line = " {";
                                    appendToPrevious = true;
                                }
                            }
                        }

                        CleanupPasses.ConvertVerbatimStrings(ref line);
                        if (result.Length == 0 || appendToPrevious)
                            result.Append(line);
                        else
                            result.Append(Strings.NewLine + line);
                        Formatter.AppendFollowing(ref line, lines, result, index);
                        // A comment takes precedence over trailing text; trailing text is appended
                        // only when there is no comment.
                        if (comment.Length > 0)
                        {
                            result.Append(" //" + comment);
                            comment = "";
                        }
                        else if (trailingText.Length > 0)
                        {
                            result.Append(" " + trailingText);
                            trailingText = "";
                        }
                    }
                    catch
                    {
                        Messages.WriteFormattingPassError(result);
                    }
                }
            }

            if (Program.TestMode)
                File.Delete(testFilePath);

            return result.ToString();
        }

        /// <summary>
        /// Adds a directive on its own line unless the whole usings text already contains it. The
        /// first directive gets no leading newline.
        /// </summary>
        private static void AddUsing(StringBuilder usings, string directive)
        {
            if (Strings.IndexOfKeyword(usings.ToString(), directive, 0, false, true) == -1)
            {
                if (usings.Length == 0)
                {
                    usings.Append(directive);
                    return;
                }
                usings.Append(Strings.NewLine + directive);
            }
        }

        private static void AddUsingSystem(StringBuilder usings)
        {
            AddUsing(usings, "using System;");
        }

        private static void AddUsingWindowsForms(StringBuilder usings)
        {
            AddUsing(usings, "using System.Windows.Forms;");
        }

        private static void AddUsingWindows(StringBuilder usings)
        {
            AddUsing(usings, "using System.Windows;");
        }

        private static void AddUsingCollections(StringBuilder usings)
        {
            AddUsing(usings, "using System.Collections.Generic;");
        }

        private static void AddUsingNumerics(StringBuilder usings)
        {
            AddUsing(usings, "using System.Numerics;");
        }

        private static void AddUsingInteropServices(StringBuilder usings)
        {
            AddUsing(usings, "using System.Runtime.InteropServices;");
        }

        private static void AddUsingDiagnostics(StringBuilder usings)
        {
            AddUsing(usings, "using System.Diagnostics;");
        }

        /// <summary>
        /// Converts one method-like header and sets the method state in context. It decides whether
        /// the method is orphaned (implemented outside its class) and picks the output builder. It
        /// then converts the signature, pushes a MethodBlock for a definition and handles forward
        /// declarations. After that, it converts pure virtuals, properties, indexers, operators and
        /// conversion operators, and settles virtual, override, new, static and access modifiers.
        /// skipLine drops the line, emitLine finishes it, and lines placed in insertedLines make
        /// MainPass convert them instead.
        /// </summary>
        private static void ConvertMethodHeader(ref string line, BlockStructure context, ref LineCodeType statementType, bool hasGlobalMembers,
            ref StringBuilder activeText, StringBuilder globalsText, StringBuilder mainText, List<string> lines, ref int index, ref int lastIndex,
            bool isMethodDefinition, string attributes, bool isFunctionPointer, Dictionary<string, string> renamedTypes,
            Dictionary<string, FunctionPointerSignature> methodSignatures, ref string comment, List<MethodReturningAddressSpecifierWhenParameterized> globalVariables,
            out bool skipLine, out bool emitLine, List<string> localVariables, List<string> insertedLines)
        {
            skipLine = false;
            emitLine = false;
            // A macro-based header is converted first, and the statement type may change along
            // with it.
            Converters.ConvertMacroHeader(ref line, ref statementType, lines, index);

            bool isOrphaned;
            Conversion.CheckOrphanedImplementation(statementType, line, context.ClassStack.Count, out isOrphaned);
            // A global function outside any class goes to the globals class. An orphaned
            // implementation stays in the main text, where FinalPass later finds its marker.
            if (hasGlobalMembers && context.ClassStack.Count == 0 && !context.InInterface && !isOrphaned)
            {
                activeText = globalsText;
                BeginGlobalsClass(globalsText);
            }
            else if (isOrphaned)
                activeText = mainText;

            string className = context.CurrentClassName;
            // An implementation outside its class (Circle::Circle) has its class in the qualifier.
            string ownerClassName = isOrphaned ? Conversion.QualifiedName.Match(Strings.CodeOnly(line)).Groups[1].Value : className;
            // Set only for an orphaned method. While it is set, ConvertMemberReferences and
            // ConvertLibraryCalls resolve members against OrphanClassKey instead of the current
            // class.
            context.OrphanClassName = isOrphaned ? ownerClassName : "";
            bool skipHeader, isForwardDeclaration, returnsReference, isPrototype, isDestructor, isConstructor, implementationMissing, suppressModifiers;
            Conversion.ConvertMethodSignature(ref line, ref statementType, true, lines, ref index, activeText, ref lastIndex, isMethodDefinition,
                className, context.InInterface, context.ClosedTypeName, attributes, context.ClassStack, context.ClassStack.Count,
                ref context.InMethodBody, isFunctionPointer, renamedTypes, context.CurrentAccess, context.CurrentNamespace,
                ref context.GetAccessorText, ref context.SetAccessorText, out skipHeader, out isForwardDeclaration,
                out context.CurrentMethodName, out returnsReference, out isPrototype, out isDestructor, out isConstructor,
                out implementationMissing, out suppressModifiers,
                new ExtractFunctionPointerReturnTypeMethod(Conversion.ExtractFunctionPointerReturnType),
                new ConvertFunctionPointerReturnTypeMethod(PassHelpers.RetrieveAndConvertFunctionPointerReturnType),
                out context.RequiresDispose, insertedLines);

            // Inserted lines replace this header, so nothing else is done here. MainPass inserts
            // them and converts them next.
            if (insertedLines.Count > 0)
                return;
            if (skipHeader)
            {
                skipLine = true;
                return;
            }

            // A definition starts a method body. Prototypes, function pointers and headers whose
            // modifiers are suppressed push no block.
            if (!isPrototype && !isFunctionPointer && !suppressModifiers)
            {
                context.InMethodBody = true;
                context.Blocks.Push(new Block(BlockType.MethodBlock));
            }

            // A forward declaration produces no method here. Only when its implementation cannot
            // be found is it written commented out, with a warning.
            if (isForwardDeclaration)
            {
                if (implementationMissing)
                {
                    Messages.AddWarning(MessageTypes.ToDo, "The implementation of the following method could not be found:");
                    line = StringServices.CommentOut(line);
                    emitLine = true;
                }
                return;
            }

            List<string> defaultParameterOverloads = new List<string>();
            // A function pointer cannot carry 'static' in C#, so the keyword is removed from it
            // and it is treated as non-static.
            bool isStatic = Strings.IndexOfKeyword(line, Keywords.Static, 0, false, true) > -1;
            if (isStatic)
            {
                if (isFunctionPointer)
                {
                    Strings.ReplaceAll(ref line, Keywords.Static + " ", "", false, false, true);
                    isStatic = false;
                }
            }
            context.CurrentMethodIsStatic = isStatic;

            bool modifiersHandled;
            DeclarationPass.ConvertMethodHeader(ref line, lines, ref index, ref lastIndex, activeText, context.CurrentMethodName, returnsReference,
                out context.HasPendingInitializers, defaultParameterOverloads, className, ClassRegistry.GetBaseClasses(ownerClassName), isPrototype, isStatic,
                context.PendingTypeParameters, context.PendingConstraints, out context.ConvertRefParameters, out modifiersHandled,
                isConstructor, methodSignatures, context.CurrentAccess, false, statementType, context);

            // The comment gets the orphaned-method marker followed by the method name, and ':'
            // plus the namespace when inside one. For method Area in namespace Geo, the marker
            // text ends in 'Area:Geo'. FinalPass's ExtractOrphanedMethod reads this.
            if (isOrphaned)
            {
                comment = comment + "Dorbevo Orphaned Method Implementation" + context.CurrentMethodName;
                if (Scope.NamespaceDepth > 0)
                {
                    string namespaceSuffix = ":";
                    namespaceSuffix += Scope.CurrentNamespace;
                    comment = comment + namespaceSuffix;
                }
            }

            if (implementationMissing)
            {
                Messages.AddWarning(MessageTypes.ToDo, "The implementation of the following method could not be found:");
                line = StringServices.CommentOut(line);
                emitLine = true;
                return;
            }

            // The pending template parameters were used by this method, so they are cleared and do
            // not reach the next declaration.
            if (context.PendingTypeParameters.Length > 0)
            {
                context.PendingTypeParameters = "";
                context.PendingConstraints = "";
            }

            bool isOperator = false;
            // A prototype loses a leading 'virtual'. For 'virtual void Draw() = 0;' the
            // pure-specifier branch below then adds 'abstract' in front once RemovePureSpecifier
            // has dropped the '= 0'. Inside an interface, no 'abstract' is added.
            if (Strings.StartsWithKeyword(line.Trim(), Keywords.Virtual, false, true))
            {
                if (isPrototype)
                    Strings.ReplaceAll(ref line, Keywords.Virtual + " ", "", false);
            }

            if (isPrototype)
            {
                if (line.Trim().Replace(" ", "").EndsWith("=0;"))
                {
                    Conversion.RemovePureSpecifier(ref line);
                    if (!context.InInterface)
                        line = Strings.GetIndent(line) + Keywords.Abstract + " " + line.Trim();
                }
                else if (Strings.IndexOfKeyword(line, Keywords.Abstract, 0, false, true) > -1)
                {
                    // An 'abstract' already in the line is moved to the front, and the space it
                    // leaves before ';' is removed.
                    Strings.ReplaceKeyword(ref line, Keywords.Abstract, "", false);
                    Strings.ReplaceKeyword(ref line, " ;", ";", false);
                    if (!context.InInterface)
                        line = Strings.GetIndent(line) + Keywords.Abstract + " " + line.Trim();
                }
            }

            bool isIndexer = statementType == LineCodeType.ConvertibleIndexer2005;
            // A prototype outside an interface that looks like a property accessor is turned into
            // accessor form and given the current access. Nothing else applies to it, so the
            // method returns here.
            if (isPrototype && !context.InInterface && Analyzer.IsPropertyAccessor(line))
            {
                DeclarationPass.ConvertAccessorMethods(ref line, lines, index, context.CurrentMethodName, false);
                Converters.AddAccessModifier(ref line, context.CurrentAccess, context.IsManagedRefType, context.IsManagedValueType);
                return;
            }

            if (statementType == LineCodeType.Property2003)
            {
                if (context.InInterface)
                    DeclarationPass.ConvertAccessorMethods(ref line, lines, index, context.CurrentMethodName, true);
                else
                {
                    // The property name is the method name without its first four characters, so a
                    // method named get_Width yields Width. The '__property' keyword is removed.
                    string propertyName = context.CurrentMethodName.Substring(4);
                    if (!isPrototype)
                        DeclarationPass._g1508(ref line, context.CurrentMethodName, propertyName, lines, index,
                            context.CurrentNamespace, className, context.ClassStack, activeText, renamedTypes);
                    Strings.ReplaceKeyword(ref line, " " + context.CurrentMethodName, " " + propertyName, false);
                    Strings.ReplaceKeyword(ref line, "__" + Keywords.Property + " ", "", false);
                }
            }
            else if (statementType == LineCodeType.NonConvertibleIndexer2005)
                DeclarationPass.SplitIndexedProperty(ref line, context.CurrentMethodName, lines, index, context.GetAccessorText, context.SetAccessorText, isPrototype);
            else if (statementType == LineCodeType.Property2005 || isIndexer)
            {
                if (isPrototype)
                    DeclarationPass.CollapseProperty(ref line, context.CurrentMethodName, lines, index, context.InInterface, isIndexer);
                else
                    DeclarationPass.ConvertPropertyBlock(ref line, context.CurrentMethodName, lines, index, context.GetAccessorText,
                                                    context.SetAccessorText, isIndexer, out modifiersHandled);
                // A C++ 'default[' indexer name becomes the C# 'this[' indexer syntax.
                if (isIndexer)
                    Strings.ReplaceKeyword(ref line, Keywords.Default + "[", Keywords.This + "[", false);
            }
            else if (Analyzer.IsOperatorDeclaration(line))
            {
                isOperator = true;
                // Whether the operator returns a reference is read from the text as first read,
                // with spaces removed, so it looks for '&operator'.
                bool returnsReferenceOperator = Messages.CurrentLine.Trim().Replace(" ", "").Contains("&operator");
                DeclarationPass.ConvertToIndexer(ref line, lines, index, isPrototype, returnsReferenceOperator);
            }

            // Static local variables are handled only for method definitions. The call treats the
            // method as static if it is declared static, or if it sits in the globals class and is
            // not orphaned.
            if (!isFunctionPointer && !isPrototype && !suppressModifiers)
                PassHelpers.MoveStaticLocalVariables(lines, index, activeText, isStatic || (activeText == globalsText && !isOrphaned),
                                          globalVariables, renamedTypes, localVariables, context.CurrentMethodName);

            bool isOperatorMethod = false;
            bool renamedOperator = false;
            if (!isOperator)
            {
                isOperatorMethod = Strings.StartsWithKeyword(context.CurrentMethodName, Keywords.Operator, false, true);
                string operatorSymbol = "";
                bool cannotOverload = false;
                if (isOperatorMethod)
                {
                    // The operator symbol is what follows the 'operator' keyword. For
                    // 'operator==', it is '=='.
                    operatorSymbol = context.CurrentMethodName.Substring(Keywords.Operator.Length).Trim();
                    // An explicit conversion operator loses the '^' or '*' before its '('. In an
                    // orphaned implementation, 'explicit' is moved to just before 'operator' and
                    // recorded in the marker comment, so the relocated method keeps it.
                    if (Strings.IndexOfWord(line, Keywords.Explicit, 0, false, true) > -1)
                    {
                        line = line.Replace("^(", "(");
                        line = line.Replace("^ (", "(");
                        line = line.Replace("*(", "(");
                        line = line.Replace("* (", "(");
                        if (isOrphaned)
                        {
                            comment = comment.Replace("Dorbevo Orphaned Method Implementation", "Dorbevo Orphaned Method Implementationexplicit ");
                            Strings.ReplaceAll(ref line, Keywords.Explicit + " ", "", false, false, true);
                            Strings.ReplaceKeyword(ref line, Keywords.Operator, Keywords.Explicit + " " + Keywords.Operator, false, false, true);
                        }
                    }
                    else if (operatorSymbol.Length > 0 && Strings.IsIdentifierChar(operatorSymbol[0]) && operatorSymbol != "delete" &&
                             operatorSymbol != "delete[]" && operatorSymbol != "new" && operatorSymbol != "new[]")
                    {
                        // 'operator' followed by a type name, except new and delete, is a
                        // conversion operator and gets 'implicit'. So 'operator Handle^()' becomes
                        // 'implicit operator Handle()'.
                        Strings.ReplaceKeyword(ref line, Keywords.Operator, Keywords.Implicit + " " + Keywords.Operator, false, false, true);
                        line = line.Replace("^(", "(");
                        line = line.Replace("^ (", "(");
                        line = line.Replace("*(", "(");
                        line = line.Replace("* (", "(");
                        if (isOrphaned)
                            comment = comment.Replace("Dorbevo Orphaned Method Implementation", "Dorbevo Orphaned Method Implementationimplicit ");
                    }
                    if (!Conversion.CanOverloadOperator(operatorSymbol, line))
                    {
                        Messages.AddWarning(MessageTypes.ToDo, "The " + operatorSymbol + " operator cannot be overloaded in C#:");
                        cannotOverload = true;
                    }
                }

                // For a static implicit or explicit conversion, the header is rebuilt as 'static
                // <kind> operator <target>(...)'. The target type is the last word before the
                // method name, and a '*' before the name moves onto the target type.
                string conversionKind = Conversion.GetConversionOperatorKind(context.CurrentMethodName);
                if (conversionKind.Length > 0)
                {
                    if (conversionKind == Keywords.Implicit || conversionKind == Keywords.Explicit)
                    {
                        if (isStatic)
                        {
                            int nameIndex = line.IndexOf(context.CurrentMethodName);
                            bool isPointer;
                            if (Strings.GetPreviousNonWhitespaceChar(line, nameIndex - 1) == '*')
                            {
                                isPointer = true;
                                int starIndex = line.LastIndexOf('*', nameIndex - 1);
                                line = line.Remove(starIndex, 1);
                                nameIndex--;
                            }
                            else
                                isPointer = false;
                            string targetType = Strings.GetLastWord(line.Substring(0, nameIndex));
                            int openParen = line.IndexOf('(');
                            if (openParen > -1)
                                line = Strings.GetIndent(line) + Keywords.Static + " " + conversionKind + " " + Keywords.Operator + " " +
                                       targetType + (isPointer ? "*" : "") + line.Substring(openParen);
                        }
                    }
                    else
                        Strings.ReplaceKeyword(ref line, context.CurrentMethodName, Keywords.Operator + " " + conversionKind, false);
                }

                // C# operators must be static. An instance operator of a class therefore gets the
                // class as an explicit first parameter when RequiresImpliedObject asks for it, and
                // 'this' in the body is replaced by it. 'operator ->' and a unary 'operator *'
                // become ordinary methods instead; 'operator()' is left unchanged here.
                if (isOperatorMethod && !isStatic && !cannotOverload && line.EndsWith(")") && className.Length > 0)
                {
                    int openParen = Strings.GetOpeningIndex(line, line.Length - 1, ArgumentGrouping.Round);
                    if (openParen > -1 && operatorSymbol != "()")
                    {
                        string parameters = Strings.GetInnerText(line, openParen, ArgumentGrouping.Round);
                        int parameterCount;
                        if (parameters.Length > 0)
                        {
                            string[] parameterList = Strings.SplitArguments(parameters, ',');
                            parameterCount = parameterList.Length;
                        }
                        else
                            parameterCount = 0;

                        if (Conversion.RequiresImpliedObject(operatorSymbol, parameterCount))
                        {
                            if (operatorSymbol == "->")
                            {
                                line = line.Replace("operator ->", "Dereference");
                                renamedOperator = true;
                            }
                            else if (operatorSymbol == "*" && parameterCount == 0)
                            {
                                line = line.Replace("operator *", "Indirection");
                                renamedOperator = true;
                            }
                            else
                            {
                                context.ReplaceThis = true;
                                string newParameters;
                                if (parameters.Length > 0)
                                    newParameters = className + " ImpliedObject, " + parameters;
                                else
                                    newParameters = className + " ImpliedObject";
                                // Everything between '(' and the final ')' is replaced. In class
                                // Point, 'bool operator==(Point p)' becomes 'bool operator==(Point
                                // ImpliedObject, Point p)'.
                                Strings.ReplaceRange(ref line, openParen + 1, line.Length - openParen - 2, newParameters);
                            }
                        }
                    }
                }
            }

            // A destructor loses 'virtual' and 'sealed', since C# finalizers take no modifiers.
            // Otherwise 'virtual sealed' loses both words, and 'sealed override' is put back below
            // if a base method is found.
            bool isVirtual = Strings.IndexOfWord(line, Keywords.Virtual, 0, false, true) > -1;
            bool isSealed = Strings.IndexOfWord(line, Keywords.Sealed, 0, false, true) > -1;
            if (isVirtual)
            {
                if (isDestructor)
                {
                    Strings.ReplaceAll(ref line, Keywords.Virtual + " ", "", false, false, true);
                    if (isSealed)
                        Strings.ReplaceAll(ref line, Keywords.Sealed + " ", "", false, false, true);
                }
                else if (isSealed)
                {
                    Strings.ReplaceAll(ref line, Keywords.Virtual + " ", "", false, false, true);
                    Strings.ReplaceAll(ref line, Keywords.Sealed + " ", "", false, false, true);
                }
            }

            // A method already marked override drops 'virtual', because C# does not allow both.
            bool isOverride = Strings.IndexOfWord(line, Keywords.Override, 0, false, true) > -1;
            if (isVirtual)
            {
                if (isOverride)
                {
                    Strings.ReplaceAll(ref line, Keywords.Virtual + " ", "", false, false, true);
                    isVirtual = false;
                }
            }

            // For a method definition that is not an override or destructor, a matching non-sealed
            // base method decides the modifier. A virtual sealed method becomes 'sealed override',
            // a virtual one 'override', one hiding a virtual base method 'override', and one
            // hiding a non-virtual base method 'new'.
            bool baseIsVirtual, baseIsSealed;
            if (!isPrototype && !isFunctionPointer && statementType == LineCodeType.MethodHeader && !isOverride && !isDestructor &&
                ClassRegistry.FindBaseMethod(context.CurrentMethodName, ownerClassName, out baseIsVirtual, out baseIsSealed) && !baseIsSealed)
            {
                if (isVirtual)
                {
                    if (isSealed)
                        line = Strings.GetIndent(line) + Keywords.Sealed + " " + Keywords.Override + " " + line.TrimStart();
                    else
                        Strings.ReplaceAll(ref line, Keywords.Virtual, Keywords.Override, false, false, true);
                }
                else if (baseIsVirtual)
                    line = Strings.GetIndent(line) + Keywords.Override + " " + line.TrimStart();
                else
                    line = Strings.GetIndent(line) + Keywords.NewModifier + " " + line.TrimStart();
            }

            if (!context.InInterface || isStatic)
            {
                if (context.InInterface && isStatic)
                    Messages.AddWarning(MessageTypes.ToDo, "C# does not allow static methods within interfaces.");

                if (!isStatic)
                {
                    // Methods in the globals class must be static, and so must C# operators.
                    // Operator methods that were turned into indexers or renamed are not given
                    // 'static'.
                    if ((activeText == globalsText && !isOrphaned) || (isOperatorMethod && !isOperator && !renamedOperator))
                        line = Strings.GetIndent(line) + Keywords.Static + " " + line.TrimStart();
                }

                // Main and destructors (C# finalizers take none) get no access modifier added.
                // Orphaned methods are public. In the globals class, static methods (file-local in
                // C++) become internal and the others public.
                if (!modifiersHandled && !suppressModifiers && context.CurrentMethodName != "Main" && !isDestructor)
                {
                    if (isOrphaned)
                        Converters.AddAccessModifier(ref line, Keywords.Public, context.IsManagedRefType, context.IsManagedValueType);
                    else if (activeText == globalsText)
                    {
                        if (isStatic)
                            Converters.AddAccessModifier(ref line, Keywords.Internal, context.IsManagedRefType, context.IsManagedValueType);
                        else
                            Converters.AddAccessModifier(ref line, Keywords.Public, context.IsManagedRefType, context.IsManagedValueType);
                    }
                    else
                        Converters.AddAccessModifier(ref line, context.CurrentAccess, context.IsManagedRefType, context.IsManagedValueType);
                }
            }

            // Default parameters are replaced by overloads written above the method, with a note,
            // unless OmitOverloadNotes (optional parameters) is set.
            if (defaultParameterOverloads.Count > 0 && !UserSettings.OmitOverloadNotes)
            {
                Messages.AddWarning(MessageTypes.Note, "Overloaded method(s) are created above to convert the following method having default parameters:");
                Messages.IncludeOriginalLine();
                // The overloads are written into the active builder now, before MainPass appends
                // this header, so they land above the method.
                Converters.WriteDefaultParameterOverloads(context.CurrentMethodName, line, defaultParameterOverloads, activeText, isConstructor,
                    Strings.IndexOfWord(line, Keywords.Void, 0, false, true) == -1, context.ClassStack, context.CurrentNamespace, "");
            }
        }

        /// <summary>
        /// Handles a '#' line for MainPass. Every path sets skipLine, and the output goes into
        /// headerText while no declaration has been seen, or into heldLines otherwise. '#define'
        /// lines are reduced to a bare symbol; any other directive goes to
        /// ConvertPreprocessorDirective, which may replace the context.
        /// </summary>
        private static void ConvertPreprocessorLine(ref string line, ref BlockStructure context, List<string> lines, int index,
            Stack<BlockStructure> outerContexts, Dictionary<string, int> defineCounters, Dictionary<string, int> renamedDefineCounters,
            List<string> heldLines, out bool skipLine, StringBuilder headerText)
        {
            skipLine = false;
            bool isDefine = false;
            if (line.TrimStart().StartsWith("#define "))
            {
                isDefine = true;
                int defineIndex = line.IndexOf("#define ");
                string definition = line.Substring(defineIndex + "#define ".Length).Trim();
                string symbol = Strings.GetFirstWord(definition);

                // A bare '#define X' inside conditional compilation is numbered when the defines
                // table holds several variants of X. The first such line defines GetDefineName(X,
                // 1), the next GetDefineName(X, 2), and so on. The defines class uses the same
                // numbering in its #if and #elif lines.
                if (definition == symbol && outerContexts.Count > 0 && CleanupPasses.Defines.ContainsKey(symbol) &&
                    CleanupPasses.Defines[symbol].Count > 1)
                {
                    int defineNumber;
                    if (defineCounters.ContainsKey(symbol))
                    {
                        defineCounters[symbol] = defineCounters[symbol] + 1;
                        defineNumber = defineCounters[symbol];
                    }
                    else
                    {
                        defineNumber = 1;
                        defineCounters.Add(symbol, 1);
                    }
                    string numberedDefine = "#define " + Conversion.GetDefineName(symbol, defineNumber);
                    if (context.DeclarationsStarted)
                        heldLines.Add(Strings.GetIndent(line) + numberedDefine);
                    else
                        headerText.Append(Strings.NewLine + numberedDefine);
                }

                // With RenameDuplicateDefines set, known macros inside conditional compilation are
                // numbered too, on a separate counter. A define that has a body gets a note that
                // it was replaced in-line, and is written with only its symbol, because a C#
                // #define carries no value.
                if (Options.RenameDuplicateDefines)
                {
                    if (outerContexts.Count > 0 && CleanupPasses.MacroNames.Contains(symbol))
                    {
                        int defineNumber;
                        if (renamedDefineCounters.ContainsKey(symbol))
                        {
                            renamedDefineCounters[symbol] = renamedDefineCounters[symbol] + 1;
                            defineNumber = renamedDefineCounters[symbol];
                        }
                        else
                        {
                            defineNumber = 1;
                            renamedDefineCounters.Add(symbol, 1);
                        }
                        string numberedDefine = "#define " + Conversion.GetDefineName(symbol, defineNumber);
                        if (context.DeclarationsStarted)
                            heldLines.Add(Strings.GetIndent(line) + numberedDefine);
                        else
                            headerText.Append(Strings.NewLine + numberedDefine);
                    }

                    if (definition != symbol)
                    {
                        string note = "The following #define macro was replaced in-line:";
                        if (context.DeclarationsStarted)
                        {
                            Messages.AddWarning(MessageTypes.Note, note);
                            Messages.IncludeOriginalLine();
                        }
                        else
                        {
                            Messages.AddWarning(headerText, MessageTypes.Note, note);
                            Messages.IncludeOriginalLine(headerText);
                        }
                    }
                    line = Strings.GetIndent(line) + "#define " + symbol;
                }
            }
            else
                Conversion.ConvertPreprocessorDirective(line.TrimStart(), lines, index, outerContexts, ref context);

            // C# accepts #define only before the first other token of a file, so defines met
            // before any declaration go to headerText at the top.
            if (isDefine && !context.DeclarationsStarted)
            {
                headerText.Append(Strings.NewLine + line);
                skipLine = true;
                return;
            }
            Messages.WriteMessages(heldLines);
            heldLines.Add(line);
            skipLine = true;
        }

        /// <summary>
        /// Converts a class, struct or union header and opens its scope. Managed value types and
        /// unions become C# structs, and everything else becomes a class. Unnamed types get
        /// generated names, abstract and sealed move in front of the type word, and a pure abstract
        /// managed class with no bases becomes an interface. The method pushes the block, the class
        /// entry and the default access, and records duplicate type names as conflicting. Pending
        /// template parameters are inserted before the base list.
        /// </summary>
        private static void ConvertTypeHeader(ref string line, BlockStructure context, LineCodeType statementType, List<string> lines, int index,
            Dictionary<string, string> renamedTypes, List<string> conflictingTypeNames, StringBuilder usings,
            Dictionary<string, string> typeRegistry, ref bool hasAttributes, ref string attributes, ref bool interopUsingAdded,
            List<string> templateParameters)
        {
            if (statementType == LineCodeType.UnionHeader)
            {
                int foundIndex;
                // A union that is followed by nested union, struct or class keywords only gets a
                // warning. Otherwise it is simulated with explicit layout. Its fields then get
                // FieldOffset(0) in MainPass, and System.Runtime.InteropServices is added once.
                if (BlockHelper.FindInFollowingLines(lines, new string[] { Keywords.Union, Keywords.Struct, Keywords.Class }, index + 1, false, false, out foundIndex))
                    Messages.AddWarning(MessageTypes.ToDo, "Unions are not supported in C#.");
                else
                {
                    hasAttributes = true;
                    attributes = attributes + "[StructLayout(LayoutKind.Explicit)]";
                    context.IsExplicitLayout = true;
                    if (!interopUsingAdded)
                    {
                        AddUsingInteropServices(usings);
                        interopUsingAdded = true;
                    }
                    Messages.AddWarning(MessageTypes.ToDo, "Unions are not supported in C#, but the following union can be simulated with the StructLayout and FieldOffset attributes.");
                }
                Messages.IncludeOriginalLine();
            }

            string typeKeyword, typeName;
            bool isAbstract, isSealed;
            Analyzer.ParseTypeHeader(ref line, lines, index, statementType, renamedTypes, ref context.IsManagedValueType, ref context.IsManagedRefType,
                                     out typeKeyword, out typeName, out isAbstract, out isSealed);
            Converters.AddTypeAccessModifier(ref line, typeName, typeKeyword, AccessModifiers.HasAccessModifier(line), context.ClassStack.Count,
                                             context.CurrentAccess, context.IsManagedRefType, context.IsManagedValueType);

            List<string> baseTypes = new List<string>();
            if (statementType == LineCodeType.ClassHeader || statementType == LineCodeType.StructureHeader)
            {
                InheritanceKind inheritance;
                Conversion.ConvertBaseList(ref line, statementType == LineCodeType.StructureHeader, baseTypes, out inheritance);
                // Only the first base type becomes the Scope's current base class.
                if (baseTypes.Count > 0)
                    Scope.CurrentBaseClass = baseTypes[0];
            }

            bool isStruct;
            string typeWord;
            // A 'value class' or 'value struct', or a union, becomes a C# struct. Unnamed ones are
            // named AnonymousStruct, AnonymousStruct2 and so on, and SeparateOpeningBrace is
            // applied to the header.
            if (Strings.IndexOfKeyword(line, Keywords.Value + " " + typeKeyword, 0, false, true) > -1 || statementType == LineCodeType.UnionHeader)
            {
                isStruct = true;
                if (statementType == LineCodeType.UnionHeader)
                    Strings.ReplaceKeyword(ref line, Keywords.Union, Keywords.Struct, false, false, true);
                else
                    Strings.ReplaceKeyword(ref line, Keywords.Value + " " + typeKeyword, Keywords.Struct, false, false, true);

                if (typeName.Length == 0)
                {
                    typeName = "AnonymousStruct";
                    AnonymousNames.StructCount++;
                    if (AnonymousNames.StructCount > 1)
                        typeName += AnonymousNames.StructCount.ToString();
                    Messages.AddWarning(MessageTypes.Note, "Structs must be named in C#, so the following struct has been named " + typeName + ":");
                    Strings.ReplaceKeyword(ref line, Keywords.Struct, Keywords.Struct + " " + typeName, false);
                    Converters.SeparateOpeningBrace(ref line);
                }
                typeWord = Keywords.Struct;
            }
            else
            {
                isStruct = false;
                // 'ref class' and 'ref struct' lose 'ref'. Every 'struct' left in a non-value type
                // becomes 'class'.
                if (Strings.IndexOfKeyword(line, Keywords.Ref + " " + typeKeyword, 0, false, true) > -1)
                    Strings.ReplaceKeyword(ref line, Keywords.Ref + " " + typeKeyword, typeKeyword, false, false, true);

                if (typeName.Length == 0)
                {
                    typeName = "AnonymousClass";
                    AnonymousNames.ClassCount++;
                    if (AnonymousNames.ClassCount > 1)
                        typeName += AnonymousNames.ClassCount.ToString();
                    Messages.AddWarning(MessageTypes.Note, "Classes must be named in C#, so the following class has been named " + typeName + ":");
                    Strings.ReplaceKeyword(ref line, typeKeyword, typeKeyword + " " + typeName, false);
                    Converters.SeparateOpeningBrace(ref line);
                }
                Strings.ReplaceAll(ref line, Keywords.Struct, Keywords.Class, false);
                typeWord = Keywords.Class;
            }

            // A trailing 'abstract' or 'sealed' moves in front of the type word. So 'class A
            // abstract sealed' becomes 'abstract sealed class A', which then becomes 'static class
            // A'.
            if (Strings.IndexOfKeyword(line, " " + Keywords.Abstract, 0, false, true) > -1)
            {
                Strings.ReplaceKeyword(ref line, " " + Keywords.Abstract, "", false);
                int typeWordIndex = Strings.IndexOfWord(line, typeWord, 0, false, true);
                line = line.Insert(typeWordIndex, Keywords.Abstract + " ");
            }
            if (Strings.IndexOfKeyword(line, " " + Keywords.Sealed, 0, false, true) > -1)
            {
                Strings.ReplaceKeyword(ref line, " " + Keywords.Sealed, "", false);
                int typeWordIndex = Strings.IndexOfWord(line, typeWord, 0, false, true);
                line = line.Insert(typeWordIndex, Keywords.Sealed + " ");
            }
            Strings.ReplaceKeyword(ref line, Keywords.Abstract + " " + Keywords.Sealed, Keywords.Static, false, false, true);
            // partial goes last, just before the type word.
            line = System.Text.RegularExpressions.Regex.Replace(line, @"\bpartial ((?:(?:abstract|sealed|static) )+)", "$1partial ");

            // C++ members default to private in a class and to public in a struct or union. That
            // default starts this type's entry on AccessStack.
            if (statementType == LineCodeType.ClassHeader)
                context.CurrentAccess = Keywords.Private;
            else
                context.CurrentAccess = Keywords.Public;
            context.AccessStack.Push(context.CurrentAccess);

            bool isInterface = false;
            // A pure abstract managed class without base types becomes a C# interface. The managed
            // flags are cleared and InInterface is set, so members get interface treatment.
            if (Strings.IndexOfWord(line, Keywords.Abstract, 0, false, true) > -1 && ClassRegistry.IsPureAbstract(typeName) && baseTypes.Count == 0)
            {
                if (context.IsManagedRefType || context.IsManagedValueType)
                {
                    Strings.ReplaceAll(ref line, Keywords.Abstract + " ", "", false, false, true);
                    Strings.ReplaceAll(ref line, Keywords.Class, Keywords.Interface, false, false, true);
                    context.IsManagedRefType = false;
                    context.IsManagedValueType = false;
                    isInterface = true;
                    context.InInterface = true;
                }
            }

            if (isInterface)
                context.Blocks.Push(new Block(BlockType.InterfaceBlock, typeName));
            else
                context.Blocks.Push(new Block(BlockType.ClassBlock, typeName));

            if (baseTypes.Count > 0)
            {
                // Class bases are counted until the first interface, so one class followed by
                // interfaces is accepted. A second class base gets the multiple-inheritance
                // warning.
                int classBaseCount = 0;
                foreach (string baseType in baseTypes)
                {
                    if (Analyzer.IsInterfaceName(baseType) || ClassRegistry.IsInterface(baseType))
                        break;
                    classBaseCount++;
                    if (classBaseCount > 1)
                    {
                        Messages.AddWarning(MessageTypes.ToDo, "Multiple inheritance is not available in C#:");
                        break;
                    }
                }
            }

            string typeParameters;
            if (context.PendingTypeParameters.Length == 0)
                typeParameters = "";
            else
            {
                // Type parameters go before the ':' of a base list, or at the end of the line; any
                // constraints follow them.
                typeParameters = context.PendingTypeParameters;
                if (baseTypes.Count > 0)
                {
                    int colonIndex = line.IndexOf(':');
                    if (colonIndex > -1)
                        line = line.Insert(colonIndex, context.PendingTypeParameters);
                }
                else
                    line = line + " " + context.PendingTypeParameters;
                if (context.PendingConstraints.Length > 0)
                    line = line + " " + context.PendingConstraints;
                Strings.CollapseSpaces(ref line);
                context.PendingTypeParameters = "";
                context.PendingConstraints = "";
            }

            // Only classes and structs go on ClassStack. Interfaces are tracked by InInterface and
            // their block.
            if (!isInterface)
                context.ClassStack.Push(new ClassInfo(typeName, baseTypes, typeParameters, isStruct));

            if (!isStruct && conflictingTypeNames != null)
            {
                string currentNamespace = Scope.CurrentNamespace;
                string originalName = context.OriginalClassName;
                // The key is the namespace plus the original class name, such as 'Geo.Shape'. A
                // second class with the same key marks its type name as conflicting; structs are
                // not checked.
                string registryKey = (currentNamespace.Length > 0 ? currentNamespace + "." : "") + originalName;
                if (typeRegistry.ContainsKey(registryKey))
                {
                    if (!conflictingTypeNames.Contains(typeName))
                        conflictingTypeNames.Add(typeName);
                }
                else
                    typeRegistry.Add(registryKey, typeName);
            }

            Scope.EnterType(typeName, templateParameters);
            // A type that ClassRegistry reports as an exception type and that has no base gets
            // System.Exception as its base.
            if (baseTypes.Count == 0 && ClassRegistry.IsExceptionType(Scope.CurrentTypeName))
                line = line + " : System.Exception";
        }

        /// <summary>
        /// Converts an interface header. It sets InInterface and fixes the access modifier, and
        /// turns 'interface class' and 'interface struct' into 'interface'. It also names an
        /// anonymous interface, converts the base list and pushes public access, the block and the
        /// scope. Pending template parameters are inserted before a base list or appended.
        /// </summary>
        private static void ConvertInterfaceHeader(ref string line, BlockStructure context, List<string> lines, int index,
            Dictionary<string, string> renamedTypes, List<string> templateParameters)
        {
            context.InInterface = true;
            Generics.ConvertTypeHeader(ref line, lines, index, Keywords.Interface, renamedTypes);
            if (context.ClassStack.Count == 0)
            {
                if (!AccessModifiers.HasAccessModifier(line))
                    line = Strings.GetIndent(line) + Keywords.Public + " " + line.Trim();
            }
            else
                Converters.AddAccessModifier(ref line, context.CurrentAccess, context.IsManagedRefType, context.IsManagedValueType);

            Strings.ReplaceKeyword(ref line, Keywords.Interface + " " + Keywords.Class, Keywords.Interface, false);
            Strings.ReplaceKeyword(ref line, Keywords.Interface + " " + Keywords.Struct, Keywords.Interface, false);

            string interfaceName = Analyzer.GetInterfaceName(line);
            if (interfaceName.Length == 0)
            {
                interfaceName = "AnonymousInterface";
                AnonymousNames.InterfaceCount++;
                if (AnonymousNames.InterfaceCount > 1)
                    interfaceName += AnonymousNames.InterfaceCount.ToString();
                Messages.AddWarning(MessageTypes.Note, "Interfaces must be named in C#, so the following interface has been named " + interfaceName + ":");
                Strings.ReplaceKeyword(ref line, Keywords.Interface, Keywords.Interface + " " + interfaceName, false);
            }

            List<string> baseTypes = new List<string>();
            InheritanceKind inheritance;
            Conversion.ConvertBaseList(ref line, false, baseTypes, out inheritance);
            context.CurrentAccess = Keywords.Public;
            context.AccessStack.Push(context.CurrentAccess);
            context.Blocks.Push(new Block(BlockType.InterfaceBlock, interfaceName));
            Scope.EnterType(interfaceName, templateParameters);

            if (context.PendingTypeParameters.Length > 0)
            {
                int colonIndex = line.IndexOf(':');
                // A ':' followed by another ':' belongs to a qualified name, not to a base list,
                // so in that case the type parameters go at the end instead.
                if (colonIndex > -1 && line[colonIndex + 1] != ':')
                    line = line.Insert(colonIndex, context.PendingTypeParameters);
                else
                    line = line + " " + context.PendingTypeParameters;
                if (context.PendingConstraints.Length > 0)
                    line = line + " " + context.PendingConstraints;
                Strings.CollapseSpaces(ref line);
                context.PendingTypeParameters = "";
                context.PendingConstraints = "";
            }
        }

        /// <summary>
        /// Converts an event member. An event with a body starts a method block and sets
        /// InEventDeclaration, so add, remove and raise accessors are recognised in MainPass. A
        /// '__event' with a parameter list is split into a delegate and an event line, and handled
        /// reports that the current line is replaced.
        /// </summary>
        private static void ConvertEventDeclaration(ref string line, BlockStructure context, List<string> lines, int index,
            ref int lastIndex, bool isMethodDefinition, out bool handled)
        {
            handled = false;
            if (isMethodDefinition)
            {
                Conversion.ConvertMemberAccess(ref line, false, true);
                context.InMethodBody = true;
                context.InEventDeclaration = true;
                context.CurrentEventName = Analyzer.GetEventName(line);
                Converters.AddAccessModifier(ref line, context.CurrentAccess, context.IsManagedRefType, context.IsManagedValueType);
                context.Blocks.Push(new Block(BlockType.MethodBlock));
                return;
            }

            if (Strings.IndexOfKeyword(line, "__" + Keywords.Event, 0, false, true) > -1)
            {
                if (line.IndexOf('(') > -1)
                {
                    string indent = Strings.GetIndent(line);
                    string eventName = Analyzer.GetDeclaredName(line);
                    // '__event void Click(int x);' becomes 'delegate void ClickDelegate(int x);'
                    // and '__event ClickDelegate Click;'. Both are inserted after lastIndex, and
                    // MainPass converts them next.
                    string delegateLine = line;
                    Strings.ReplaceAll(ref delegateLine, "__" + Keywords.Event, Keywords.Delegate, false, false, true);
                    string delegateName = eventName + "Delegate";
                    Strings.ReplaceAll(ref delegateLine, eventName, delegateName, false, false, true);
                    lastIndex++;
                    lines.Insert(lastIndex, delegateLine);
                    string eventLine = indent + "__" + Keywords.Event + " " + delegateName + " " + eventName + ";";
                    lastIndex++;
                    lines.Insert(lastIndex, eventLine);
                    handled = true;
                    return;
                }
                // '__event' becomes 'event' and '*' markers are removed, so '__event Handler*
                // Click;' becomes 'event Handler Click;'.
                Strings.ReplaceAll(ref line, "__" + Keywords.Event, Keywords.Event, false, false, true);
                line = line.Replace("*", " ");
                Strings.CollapseSpaces(ref line);
                if (!context.InInterface)
                    Converters.AddAccessModifier(ref line, context.CurrentAccess, context.IsManagedRefType, context.IsManagedValueType);
            }
            else
            {
                MemberConverter.ConvertEvent(ref line);
                if (!context.InInterface)
                    Converters.AddAccessModifier(ref line, context.CurrentAccess, context.IsManagedRefType, context.IsManagedValueType);
            }
        }

        /// <summary>
        /// Classifies a brace or keyword line and updates the block stack. A '{' either settles the
        /// header block on top or pushes an unknown block, so that every '}' has something to pop.
        /// A '}' pops the finished blocks and undoes their state. else, try, catch, finally, get,
        /// set and do lines push their blocks. isBraceLine is false for any other line, and nothing
        /// changes then.
        /// </summary>
        private static void HandleBraces(ref string line, BlockStructure context, out bool isBraceLine, out bool skipLine,
            bool convertingMethodBody, ref StringBuilder activeText, StringBuilder mainText, List<string> lines, int index,
            ref int lastIndex, ref string comment, ref bool closeStatementBlock, bool isTrailingDeclaration, List<string> eventLines,
            List<string> trailingLines, List<List<string>> orphanedMethods, List<string> localVariables)
        {
            skipLine = false;
            bool endsStatement, isGet, isSet, isTry, isCatch, isFinally, isElse, isDo, isOpeningBrace, isClosingBrace;
            DeclarationPass.ClassifyKeywordLine(line, out isBraceLine, out endsStatement, out isTry, out isCatch, out isFinally,
                                             out isGet, out isSet, out isElse, out isDo, out isOpeningBrace, out isClosingBrace);
            if (!isBraceLine)
                return;

            if (isOpeningBrace)
            {
                Block currentBlock;
                if (context.Blocks.Count > 0)
                    currentBlock = context.Blocks.Peek();
                else
                    currentBlock = new Block(BlockType.UnknownBlock);

                if (context.Blocks.Count > 0)
                {
                    // An extern or __except block only switches to waiting for its closing brace.
                    // No extra block is pushed for its '{'.
                    if (currentBlock.Kind == BlockType.ExternBlock || currentBlock.Kind == BlockType.ExceptBlock)
                    {
                        currentBlock.State = StabilizeState.WaitingForClosingBrace;
                        return;
                    }
                }
                // A '{' with no header block waiting for it pushes an UnknownBlock that already
                // waits for its closing brace.
                if (context.Blocks.Count == 0 || currentBlock.State != StabilizeState.HeaderState)
                {
                    context.Blocks.Push(new Block(BlockType.UnknownBlock, StabilizeState.WaitingForClosingBrace));
                    return;
                }
                currentBlock.State = StabilizeState.WaitingForClosingBrace;
                return;
            }

            if (isClosingBrace)
            {
                if (context.Blocks.Count > 0)
                {
                    if (context.Blocks.Peek().Kind == BlockType.LambdaBlock)
                    {
                        // When a lambda's '}' is followed by a line starting with ')' or '(', that
                        // line is joined on and marked "ignore". So '}' followed by ');' becomes
                        // '});'.
                        if (index + 1 < lines.Count && (lines[index + 1].TrimStart().StartsWith(")") || lines[index + 1].TrimStart().StartsWith("(")))
                        {
                            line = line + lines[index + 1].TrimStart();
                            lines[index + 1] = "ignore";
                        }
                    }
                    else if (context.Blocks.Peek().Kind == BlockType.DoWhileBlock)
                        return;

                    if (isTrailingDeclaration)
                        context.ClosedTypeName = "";
                    else
                    {
                        switch (context.Blocks.Peek().Kind)
                        {
                            case BlockType.ClassBlock:
                            case BlockType.EnumBlock:
                            case BlockType.InterfaceBlock:
                                context.ClosedTypeName = context.Blocks.Peek().Name;
                                break;
                            // Before a switch's '}', a 'break;' is written at the indent of the
                            // previous non-empty line when HasFallThrough reports one. It goes
                            // straight into the output, ahead of the brace line.
                            case BlockType.SwitchBlock:
                                if (Analyzer.HasFallThrough(line, lines, index))
                                {
                                    int previousIndex = StringServices.GetPreviousNonEmptyLineIndex(lines, index - 1);
                                    if (previousIndex > -1)
                                    {
                                        string indent = Strings.GetIndent(lines[previousIndex]);
                                        activeText.Append(Strings.NewLine + indent + Keywords.Break + ";");
                                    }
                                }
                                break;
                            default:
                                context.ClosedTypeName = "";
                                break;
                        }
                    }

                    bool blockClosed, classClosed, interfaceClosed, methodClosed, enumClosed, namespaceClosed;
                    PassHelpers.PopClosedBlocks(context.Blocks, lines, index, true, out blockClosed, out classClosed, out interfaceClosed,
                                          out methodClosed, out enumClosed, out namespaceClosed);
                    if (enumClosed)
                    {
                        context.InEnum = false;
                        context.CurrentEnumName = "";
                    }
                    else if (namespaceClosed)
                    {
                        // Leaving a namespace returns output to the main text and takes the
                        // enclosing namespace name from Scope.
                        activeText = mainText;
                        Scope.ExitNamespace();
                        context.CurrentNamespace = Scope.GetCurrentNamespace();
                    }
                    else if (methodClosed)
                    {
                        // A method that needs disposal gets a Dispose call on
                        // Keywords.DisposeTarget before its closing brace, one indent deeper than
                        // the brace. Inside the globals class it gets one more indent.
                        if (context.RequiresDispose)
                            activeText.Append(Strings.NewLine + (activeText != mainText ? StringServices.Indent : "") + Strings.GetIndent(line) + StringServices.Indent + Keywords.DisposeTarget + ".Dispose();");
                        ResetMethodContext(context, lines, index, orphanedMethods, localVariables);
                        // The event's extracted raise lines are inserted after lastIndex, so
                        // MainPass converts them next. The first two lines and the last are
                        // re-indented to this brace; the ones in between keep their own indent.
                        if (context.InEventDeclaration && eventLines.Count > 0)
                        {
                            lastIndex++;
                            lines.Insert(lastIndex, Strings.GetIndent(line) + eventLines[0].Trim());
                            lastIndex++;
                            lines.Insert(lastIndex, Strings.GetIndent(line) + eventLines[1].Trim());
                            for (int eventLine = 2; eventLine < eventLines.Count - 1; eventLine++)
                            {
                                lastIndex++;
                                lines.Insert(lastIndex, eventLines[eventLine]);
                            }
                            lastIndex++;
                            lines.Insert(lastIndex, Strings.GetIndent(line) + eventLines[eventLines.Count - 1].Trim());
                            eventLines.Clear();
                        }
                        context.InEventDeclaration = false;
                        context.CurrentEventName = "";
                    }

                    if (blockClosed)
                    {
                        // Closing a class or interface drops its access entry and restores the
                        // access of the enclosing type, or "" when none is open.
                        if (classClosed || interfaceClosed)
                        {
                            if (context.AccessStack.Count > 0)
                            {
                                context.AccessStack.Pop();
                                if (context.AccessStack.Count > 0)
                                    context.CurrentAccess = context.AccessStack.Peek();
                                else
                                    context.CurrentAccess = "";
                            }
                        }
                        if (interfaceClosed)
                        {
                            context.InInterface = false;
                            Scope.ExitType();
                        }
                        else if (classClosed)
                        {
                            // Closing a class clears the managed and layout flags and writes
                            // pending trailing lines. It then leaves the type scope, pops
                            // ClassStack and clears the method context.
                            PassHelpers.ResetMethodState();
                            context.IsManagedRefType = false;
                            context.IsManagedValueType = false;
                            context.IsExplicitLayout = false;
                            AppendPendingLines(activeText, trailingLines);
                            Scope.ExitType();
                            if (context.ClassStack.Count > 0)
                                context.ClassStack.Pop();
                            ResetMethodContext(context, lines, index, orphanedMethods, localVariables);
                        }
                    }
                    else
                    {
                        // When no block closed, the brace is not written. Its messages are still
                        // written and the deeper local variables are dropped.
                        if (!convertingMethodBody)
                            Messages.WriteMessages(activeText);
                        // Local variables recorded at depths below the current block count are
                        // dropped, because their block has ended.
                        Statements.RemoveLocalVariables(context.Blocks.Count + 1);
                        skipLine = true;
                        return;
                    }
                }
                Statements.RemoveLocalVariables(context.Blocks.Count + 1);
                return;
            }

            // For a keyword line, a header block now waits for its statement. A line that ends a
            // statement closes that brace-less block at the end of the turn.
            if (context.Blocks.Count > 0)
            {
                Block currentBlock = context.Blocks.Peek();
                if (currentBlock.State == StabilizeState.HeaderState)
                    currentBlock.State = StabilizeState.WaitingForStatement;
                if (currentBlock.State == StabilizeState.WaitingForStatement)
                {
                    if (endsStatement)
                        closeStatementBlock = true;
                }
            }

            if (isElse)
            {
                context.InMethodBody = true;
                context.Blocks.Push(new Block(BlockType.ElseBlock));
                return;
            }
            if (isTry)
            {
                context.InMethodBody = true;
                context.Blocks.Push(new Block(BlockType.TryBlock));
                return;
            }
            if (isCatch)
            {
                context.Blocks.Push(new Block(BlockType.CatchBlock));
                return;
            }
            if (isFinally)
            {
                context.Blocks.Push(new Block(BlockType.FinallyBlock));
                return;
            }
            if (isGet)
            {
                context.InMethodBody = true;
                context.Blocks.Push(new Block(BlockType.GetBlock));
                return;
            }
            if (isSet)
            {
                context.InMethodBody = true;
                context.Blocks.Push(new Block(BlockType.SetBlock));
                return;
            }
            // A do pushes a DoWhileBlock, which braces and ';' lines do not close. Only the
            // matching 'while' line or the '} while' line closes it.
            if (isDo)
            {
                context.InMethodBody = true;
                context.Blocks.Push(new Block(BlockType.DoWhileBlock));
            }
        }
    }
}
