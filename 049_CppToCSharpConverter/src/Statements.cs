/*
 * Collects declarations from converted C++ lines into shared static tables, then uses those tables
 * to rewrite calls and variable references in later statements. AcquireCodeDetailsPass scans a
 * line list for one pass kind given by statementsPass, tracking braces, namespaces, nested types,
 * enums, interfaces and access sections, and hands headers and definitions to converters that
 * record types, methods and members. RecordMemberDetail and RecordMethodDetail fill five private
 * collections: local variables, variables and methods keyed by qualified class name, and
 * name-keyed lookups that hold only non-static, non-const members. The Replace methods search a
 * statement for entries from these tables and pass each match to ConvertMethodCall or
 * ConvertVariableReference, which edit the statement in place and move the caller's search index.
 * The query methods at the end forward the same tables to MemberQueries and TypeConverter, and
 * ClearLocalVariables and ClearClassMembers empty them.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

static partial class Statements
{
    /// <summary>
    /// Inheritance specifier that CodeConverter.AcquireBaseClassName wrote for the most recent
    /// class or struct header seen by AcquireCodeDetailsPass; each run of that method resets it to
    /// NotApplicable before scanning.
    /// </summary>
    public static BaseClassAccessSpecifier ClassGlobalInheritance
    {
        get {
            return classGlobalInheritance;
        }
    }

    /// <summary>
    /// Scans every line once, keeping nesting state in locals, and acts by pass:
    /// PointerTypeIdentification records type, delegate, interface and parameter-list names;
    /// Members converts member headers and definitions and records methods, "this"/"base" and
    /// structure ids; BaseClassMembers links classes to base-class tables. Each line is handled
    /// inside a try whose catch is empty, so an exception drops the rest of that line's work but
    /// keeps any state already changed. Converters that take lineIndex by ref can move it forward
    /// past lines they consumed.
    /// </summary>
    public static void AcquireCodeDetailsPass(List<string> generatedCSharpFileData, TypeNameClassMemberLevel statementsPass, bool structLevel, List<MethodReturningAddressSpecifierWhenParameterized> methodsReturningAddressSpecifier, bool isOptimizedMethodCollectionParsing, Dictionary<string, string> defines, string currentNamespace)
    {
        // The debug trace file is named after the executable path; it only gets a value when
        // Program.ShowDebugCode is set and is deleted again after the loop.
        string chkFile = "";
        if (Program.ShowDebugCode) {
            chkFile = System.Windows.Forms.Application.ExecutablePath + " AcquireCodeDetailsPass.txt";
        }

        // Namespace constants are converted once for the given namespace before any line is read.
        CodeConverter.ConvertNamespaceDirectiveConstants(currentNamespace);

        string lineCSharp = "";
        // With structLevel the scan starts as if already inside one open body: member lines are
        // skipped until a closing brace brings braceLevel from 1 down to 0.
        bool ignoreMembers = structLevel;
        int braceLevel = structLevel ? 1 : 0;
        // Counters that name unnamed types per kind: the first gets the bare name, the second gets
        // the name plus "2", and so on; they restart on every call.
        int anonymousUnionOrStructCount = 0;
        int anonymousClassCount = 0;
        int anonymousInterfaceCount = 0;
        int anonymousEnumCount = 0;
        string namespaceName = "";
        // One entry per open namespace; its BraceCount counts braces opened since the namespace
        // line, and the namespace ends when it returns to zero.
        Stack<NamespaceDefinition> namespaceSpecifierStack = new Stack<NamespaceDefinition>();
        bool isEnum = false, isAnonymousEnum = false;
        string currentEnumType = "";
        bool isInterface = false;
        int interfaceBraceLevel = 0;
        // Index of the line where the current statement began; converters take it by ref so a
        // statement spanning several lines can be followed.
        int statementStartIndex = -1;
        // CurrentContext is shared state, so it is reset for this scan and flagged as acquiring
        // details; the flag is cleared after the loop.
        CurrentContext.Reset();
        CurrentContext.IsAcquiringCodeDetails = true;
        // One entry per open class, struct or union; its Value counts that type's open braces, and
        // the stack depth serves as the type nesting level passed to several helpers.
        Stack<StackedBool> structTypeSkipMembersStack = new Stack<StackedBool>();
        // Holds the name of a type whose closing line did not end in "};", so the next line can be
        // classified as following a struct; any statement type other than FileLevelDeclaration
        // clears it.
        string precedingStructName = "";
        // Friend functions seen before a type header; the next EnteringContext receives them and
        // the variable is then set to null so they apply to one type only.
        List<string> friendFunctions = null;
        classGlobalInheritance = BaseClassAccessSpecifier.NotApplicable;
        // Tracks the access section in force for each nested type; the top entry equals
        // currentClassHeader while a type is open.
        Stack<string> classHeaderStack = new Stack<string>();
        string currentClassHeader = "";

        if (statementsPass == TypeNameClassMemberLevel.PointerTypeIdentification) {
            // Non-statement lines are cleared only at the start of the PointerTypeIdentification
            // pass; the Members pass adds to them through TypeConverter.RecordNonStatementLine.
            CodeConverter.ClearNonStatementLines();
        }

        // Structure ids are reset so the Members pass pushes ids for this file from an empty
        // state.
        StructureId.Reset();

        for (int lineIndex = 0; lineIndex < generatedCSharpFileData.Count; lineIndex++) {
            try {
                lineCSharp = generatedCSharpFileData[lineIndex];
                // Every line is first taken as the start of its own statement; converters may move
                // this index while handling a multi-line statement.
                statementStartIndex = lineIndex;

                // The exact text "ignore" is skipped before trimming, so only an unpadded marker
                // line matches.
                if (lineCSharp == "ignore") {
                    continue;
                }

                // Only carriage returns are trimmed here; leading and trailing spaces remain for
                // the checks below.
                lineCSharp = lineCSharp.TrimEnd(new char[] {'\r'});

                if (Program.ShowDebugCode) {
                    // Logging happens before blank and comment lines are dropped, so the trace
                    // lists every line that was not an "ignore" marker.
                    DebugLog.AppendAllText(chkFile, lineCSharp);
                }

                if (lineCSharp.Trim().Length == 0) {
                    continue;
                }

                // TrimStart with an empty char array trims whitespace, so indented using lines and
                // comment lines are skipped too.
                if (lineCSharp.TrimStart(new char[] {}).StartsWith("using ")) {
                    continue;
                }

                if (lineCSharp.TrimStart(new char[] {}).StartsWith("//")) {
                    continue;
                }

                // Defines are expanded before the directive test, so a line that becomes a
                // directive after expansion is also skipped.
                CPreProcessor.ProcessDefines(ref lineCSharp, defines);
                if (lineCSharp.TrimStart(new char[] {}).StartsWith("#")) {
                    continue;
                }

                // remove attributes
                string tempAttributeString = "";
                // The first attribute is removed from the line and its text discarded; a second
                // attribute is handled below with AttributeConverter.
                Helpers.GetAndRemoveFirstAttribute(ref lineCSharp, out tempAttributeString);

                if (LineClassifier.IsIgnorableLine(lineCSharp))
                {
                    continue;
                }

                // A using line with no parenthesis that ends in ';' is a directive or alias and is
                // skipped; a using line with parentheses goes on to classification.
                if (lineCSharp.TrimStart().StartsWith(SymbolSearcherStringConstants.UsingString + " ") && lineCSharp.IndexOf('(') == -1
                    && lineCSharp.EndsWith(";"))
                {
                    continue;
                }

                if (lineCSharp.EndsWith(";"))
                {
                    // Matches "friend class ..." or a trimmed friend line with one space as
                    // counted by SymbolSearcher.CountOf, such as "friend Foo;"; only the pointer
                    // pass records the name, and every pass skips the line.
                    if (lineCSharp.TrimStart().StartsWith("friend class") || (lineCSharp.TrimStart().StartsWith("friend ") && SymbolSearcher.CountOf(lineCSharp.Trim(), ' ', false) == 1))
                    {
                        if (statementsPass == TypeNameClassMemberLevel.PointerTypeIdentification)
                        {
                            TypeConverter.RecordPointerIdentifierName(lineCSharp);
                        }
                        continue;
                    }
                }

                if (StatementDetection.IsFriendFunctionStatement(lineCSharp))
                {
                    // Replaces, not adds to, any friend list already held, so only the last friend
                    // function statement before a type header reaches that type.
                    friendFunctions = StatementDetection.GetFriendFunctionStatement(lineCSharp);
                    continue;
                }

                if (StatementDetection.IsDelegateStatement(lineCSharp)) {
                    if (statementsPass == TypeNameClassMemberLevel.PointerTypeIdentification) {
                        // Delegates are recorded only in the pointer pass; in every pass the line
                        // needs no further handling.
                        CodeConverter.RecordDelegateDeclaration(lineCSharp);
                    }
                    continue;
                }

                string tempLineCSharp2 = lineCSharp.Trim();

                string leadingAttributeString = "";

                // A leading attribute is kept in leadingAttributeString for statement
                // classification and conversion; a line that held only the attribute is skipped.
                if (tempLineCSharp2.StartsWith("[")) {
                    AttributeConverter.GetAndRemoveFirstAttribute(ref lineCSharp, out leadingAttributeString);
                    tempLineCSharp2 = lineCSharp.Trim();

                    if (tempLineCSharp2.Length == 0) {
                        continue;
                    }
                }

                // A lone opening brace raises each active counter: the innermost type's count,
                // braceLevel while member lines are being skipped, the interface depth, and the
                // innermost namespace's count. For example, a method header sets braceLevel to 0
                // and turns skipping on; its "{" makes 1 and the matching "}" returns it to 0,
                // which turns skipping off.
                if (tempLineCSharp2 == "{") {
                    if (structTypeSkipMembersStack.Count > 0) {
                        structTypeSkipMembersStack.Peek().Value++;
                    }

                    if (ignoreMembers) {
                        braceLevel++;
                    }

                    if (isInterface) {
                        interfaceBraceLevel++;
                    }

                    if (namespaceSpecifierStack.Count > 0) {
                        namespaceSpecifierStack.Peek().BraceCount++;
                    }

                    continue;
                }


                // A closing brace lowers the same counters; each level whose count reaches zero is
                // closed.
                if (BlockHelpers.IsClosingBrace(tempLineCSharp2)) {
                    // An enum ends at the first closing brace, since braces inside an enum body
                    // are not counted separately.
                    if (isEnum) {
                        isEnum = false;
                        isAnonymousEnum = false;
                        currentEnumType = "";
                    }

                    if (structTypeSkipMembersStack.Count > 0) {
                        structTypeSkipMembersStack.Peek().Value--;

                        // The innermost type is finished: its counter is popped, the context level
                        // is left, and the access section reverts to the enclosing type's, or to
                        // empty at file level.
                        if (structTypeSkipMembersStack.Peek().Value == 0) {
                            // end of struct
                            if (lineCSharp.TrimEnd().EndsWith("};")) {
                                precedingStructName = "";
                            }
                            else {
                                precedingStructName = CurrentContext.GetCurrentClassName();
                            }
                            structTypeSkipMembersStack.Pop();
                            CurrentContext.ExitingContextualLevel();

                            if (classHeaderStack.Count > 0) {
                                classHeaderStack.Pop();

                                if (classHeaderStack.Count > 0) {
                                    currentClassHeader = classHeaderStack.Peek();
                                }
                                else {
                                    currentClassHeader = "";
                                }
                            }
                        }
                    }

                    // Skipping stops when the skipped body's own braces balance, not at the first
                    // closing brace.
                    if (ignoreMembers) {
                        braceLevel--;
                        if (braceLevel == 0) {
                            ignoreMembers = false;
                        }
                    }

                    if (isInterface) {
                        interfaceBraceLevel--;
                        if (interfaceBraceLevel == 0) {
                            isInterface = false;
                            CurrentContext.ExitingContextualLevel();
                        }
                    }

                    // Namespace counts are lowered only while CurrentContext reports a namespace
                    // depth above zero; when the innermost count reaches zero the namespace is
                    // popped and namespaceName reverts to the enclosing one.
                    if (CurrentContext.NamespaceDepth > 0) {
                        namespaceSpecifierStack.Peek().BraceCount--;
                        if (namespaceSpecifierStack.Peek().BraceCount == 0) {
                            namespaceSpecifierStack.Pop();
                            CurrentContext.ExitingNamespace();
                            namespaceName = CurrentContext.GetCurrentNamespace();
                        }
                    }

                    continue;
                }


                // In the Members pass every line of an enum body is handed to
                // BlankOutUnnecessaryPortionsOfEnumValues and not classified; other passes
                // classify enum lines like any other.
                if (isEnum && statementsPass == TypeNameClassMemberLevel.Members) {
                    CodeConverter.BlankOutUnnecessaryPortionsOfEnumValues(ref lineCSharp, currentEnumType, isAnonymousEnum);
                    continue;
                }

                // An access specifier replaces the top of classHeaderStack instead of adding an
                // entry, so the stack keeps one entry per open type.
                if (CodeConverter.IsAccessSpecifierLine(lineCSharp, out string accessSpecifier)) {
                    currentClassHeader = accessSpecifier;
                    if (classHeaderStack.Count > 0) {
                        classHeaderStack.Pop();
                    }
                    classHeaderStack.Push(currentClassHeader);
                    continue;
                }


                // check to see if an extern/UsingBlock
                bool IsExternBlock = BlockHelpers.IsStartOfExternBlock(lineCSharp, generatedCSharpFileData, lineIndex);

                bool isStatement;
                if (IsExternBlock) {
                    isStatement = false;
                }
                else {
                    isStatement = StatementDetection.IsStatement(lineCSharp);
                }

                // While a body is being skipped only statement lines go on; the Members pass
                // records every other line as a non-statement line.
                if (ignoreMembers && !isStatement)
                {
                    if (statementsPass == TypeNameClassMemberLevel.Members) {
                        TypeConverter.RecordNonStatementLine(lineCSharp);
                    }
                    continue;
                }

                string currentClassName = CurrentContext.GetCurrentClassName();
                LineCodeType statementType = LineCodeType.NotApplicable;
                // Lines that StatementDetection.IsStatement accepts are classified as
                // FunctionPointer without further detection; all others go through
                // GetStatementType with the current type, interface and attribute context.
                if (isStatement)
                {
                    statementType = LineCodeType.FunctionPointer;
                }
                else
                {
                    statementType = StatementDetection.GetStatementType(lineCSharp, IsExternBlock, currentClassName, generatedCSharpFileData, lineIndex, isInterface, (precedingStructName.Length > 0), leadingAttributeString);
                }

                // precedingStructName is kept only for a FileLevelDeclaration directly after the
                // type's closing line.
                if (statementType != LineCodeType.FileLevelDeclaration) {
                    precedingStructName = "";
                }

                bool isEvent = false;
                // First switch: in the Members pass, member header lines are converted so their
                // declarations are registered. NotApplicable lines end here, because continue
                // inside the switch moves to the next loop iteration.
                switch (statementType)
                {
                    case LineCodeType.NotApplicable:
                        continue;
                    case LineCodeType.APIDeclaration:
                    case LineCodeType.Property2003:
                    case LineCodeType.ConvertibleIndexer2005:
                    case LineCodeType.NonConvertibleIndexer2005:
                    case LineCodeType.AbstractMethodHeader:
                    case LineCodeType.MethodHeader:
                    case LineCodeType.MethodHeaderDeclaration:
                    case LineCodeType.Constructor:
                    case LineCodeType.Property2005:
                        // Only the Members pass converts headers here, and only lines where the
                        // internal plus InterProcess keyword text is not found.
                        if (statementsPass == TypeNameClassMemberLevel.Members && SymbolSearcher.IndexOfKeyword(lineCSharp, SymbolSearcherStringConstants.InternalString + " " + SymbolSearcherStringConstants.InterProcess, 0, false, true) <= -1)
                        {
                            switch (statementType) {
                                case LineCodeType.Property2003:
                                case LineCodeType.ConvertibleIndexer2005:
                                case LineCodeType.NonConvertibleIndexer2005:
                                case LineCodeType.MethodHeader:
                                case LineCodeType.Property2005:
                                    // Only property, indexer and method header types are checked
                                    // for being events; the other header types keep isEvent false.
                                    isEvent = StatementDetection.IsOnlyEventValue(lineCSharp, structTypeSkipMembersStack.Count);
                                    break;
                            }
                            if (!isEvent) {
                                string outputArgsString = "";
                                string outputExtraCodeBefore = "";
                                // Conversion failures are swallowed here, so the second switch
                                // still runs with whatever lineCSharp and statementType hold at
                                // that point.
                                try {
                                    // Public and private words are removed before conversion, so
                                    // the converted line carries no access modifier.
                                    SymbolSearcher.ReplaceWord(ref lineCSharp, SymbolSearcherStringConstants.PublicString, "", false, false, true);
                                    SymbolSearcher.ReplaceWord(ref lineCSharp, SymbolSearcherStringConstants.PrivateString, "", false, false, true);
                                    LineClassifier.ExtractFunctionPointerInvocationArgs(ref lineCSharp, ref statementType, generatedCSharpFileData, lineIndex);
                                    // Converts the header in place and may change statementType,
                                    // lineIndex and statementStartIndex; several out flags decide
                                    // below whether the declaration step runs.
                                    CodeConverter.ConvertSingleLine(ref lineCSharp, ref statementType, false, generatedCSharpFileData, ref lineIndex, null, ref statementStartIndex, IsExternBlock, currentClassName, isInterface, precedingStructName, leadingAttributeString, null, structTypeSkipMembersStack.Count, ref ignoreMembers, isStatement, defines,
                                        currentClassHeader, namespaceName, ref outputArgsString, ref outputExtraCodeBefore, out bool isReturningFunctionPointer, out bool isCreatingObject, out string returnType,
                                        out bool isVoidFuncPtr, out bool isReturningFunctionPointerArray, out bool isConvertedPercentSign, out bool isArrayDeclaration, out bool isTemplateDeclaration, out bool isOperatorDeclaration,
                                        new ExtractFunctionPointerReturnTypeMethod(CodeConverter.ExtractFunctionPointerReturnType), new ConvertFunctionPointerReturnTypeMethod(AttributeConverter.RetrieveAndConvertFunctionPointerReturnType), out bool isMultipleDeclaration, null);
                                    if (isReturningFunctionPointer && statementType != LineCodeType.MethodHeaderDeclaration)
                                    {
                                        // Headers that return function pointers skip both the
                                        // declaration step and the second switch; a prototype,
                                        // which the conversion leaves out, is still recorded.
                                        continue;
                                    }

                                    // This break leaves the first switch, skipping the declaration
                                    // step, while the second switch still runs.
                                    if (isCreatingObject) {
                                        break;
                                    }

                                    List<string> outputArgs = new List<string>();
                                    // Static is read from the converted line, after public and
                                    // private have been removed.
                                    bool isStaticDeclaration = SymbolSearcher.IndexOf(lineCSharp, SymbolSearcherStringConstants.StaticString, 0) > -1;
                                    // CallingConversionProcedure works on a copy, so the second
                                    // switch sees lineCSharp as ConvertSingleLine left it.
                                    string tempLineCSharp = lineCSharp;

                                    // None of this call's out values are read here.
                                    DeclarationConverter.CallingConversionProcedure(ref tempLineCSharp, generatedCSharpFileData, ref lineIndex, ref statementStartIndex, null, returnType, isVoidFuncPtr, out bool isRequiredToConvertToField,
                                        outputArgs, currentClassName, null, isReturningFunctionPointerArray, isStaticDeclaration, "", "", out bool isAdded, out bool isAllStaticMemberConstructor,
                                        isArrayDeclaration, null, currentClassHeader, true, statementType, null);
                                }
                                catch {
                                }
                            }
                        }
                        break;
                }

                // Second switch: records what each statement type means for the current pass and
                // updates the skipping and nesting state.
                switch (statementType) {
                    case LineCodeType.DelegateDeclaration: {
                            if (statementsPass == TypeNameClassMemberLevel.PointerTypeIdentification) {
                                string funcPointerName = StatementDetection.RetrieveFunctionPointerName(lineCSharp);
                                TypeConverter.RecordNonStructuralDeclaration(funcPointerName);
                            }
                            break;
                        }
                    case LineCodeType.AbstractMethodHeader: {
                            if (statementsPass == TypeNameClassMemberLevel.Members) {
                                TypeConverter.RecordAbstractMethodHeader(lineCSharp);
                            }
                            break;
                        }
                    case LineCodeType.Property2003:
                    case LineCodeType.ConvertibleIndexer2005:
                    case LineCodeType.NonConvertibleIndexer2005:
                    // Inside an interface, property lines are not skipped. Elsewhere, a
                    // Property2005 or ConvertibleIndexer2005 body with get and set code is
                    // scanned, found from the next line on; any other property or indexer body is
                    // skipped, and in the Members pass TypeConverter.EnterMemberContext is called
                    // for it.
                    case LineCodeType.Property2005: {
                            if (isInterface) {
                                ignoreMembers = false;
                            }
                            else {
                                bool containsGetAndSet = false;
                                if (statementType == LineCodeType.Property2005 || statementType == LineCodeType.ConvertibleIndexer2005) {
                                    containsGetAndSet = BlockHelpers.PropertyIsCodeContainingGetAndSetStatements(generatedCSharpFileData, SymbolSearcherStringConstants.AccessorKeywordString, lineIndex + 1, false, false, out int setLineIndex, "", false);
                                }
                                if (containsGetAndSet) {
                                    ignoreMembers = false;
                                    if (statementsPass == TypeNameClassMemberLevel.Members && !isEvent) {
                                        TypeConverter.RecordNonStatementLine();
                                    }
                                }
                                else {
                                    ignoreMembers = true;
                                    if (statementsPass == TypeNameClassMemberLevel.Members && !isEvent) {
                                        TypeConverter.EnterMemberContext();
                                    }
                                }
                            }
                            if (statementsPass == TypeNameClassMemberLevel.PointerTypeIdentification) {
                                bool isIndexer = statementType == LineCodeType.ConvertibleIndexer2005 || statementType == LineCodeType.NonConvertibleIndexer2005;
                                // In the pointer pass, indexers inside a named type have their
                                // argument recorded against that type.
                                if (isIndexer && currentClassName.Length > 0) {
                                    TypeConverter.RecordArgument(lineCSharp, currentClassName);
                                }
                            }
                            break;
                        }
                    case LineCodeType.MethodHeader: {
                            // A method body is always skipped outside an interface; inside one,
                            // only a header containing the static keyword has its body skipped.
                            if (!isInterface) {
                                ignoreMembers = true;
                            }
                            else {
                                if (SymbolSearcher.IndexOfKeyword(lineCSharp, SymbolSearcherStringConstants.StaticString, 0, false, true) > -1) {
                                    ignoreMembers = true;
                                }
                            }

                            // braceLevel restarts at 0 so the method's own braces decide when
                            // skipping ends.
                            braceLevel = 0;

                            if (statementsPass == TypeNameClassMemberLevel.PointerTypeIdentification) {
                                // Indexer operators are found by the literal text "operator []"
                                // with one space; the position is passed to RecordArgument.
                                int indexerIndex = lineCSharp.IndexOf("operator []");
                                if (indexerIndex > -1) {
                                    TypeConverter.RecordArgument(lineCSharp, currentClassName, indexerIndex);
                                }
                                else if (!isEvent) {
                                    TypeConverter.RecordMethodHeaderFullParametersList(lineCSharp);
                                }
                            }
                            else if (statementsPass == TypeNameClassMemberLevel.Members && !isEvent) {
                                // Operator methods are left out of the Members pass, since a name
                                // equal to OperatorString is not recorded.
                                string methodName = StatementDetection.RetrieveFunctionPointerName(lineCSharp);
                                if (methodName != SymbolSearcherStringConstants.OperatorString) {
                                    // The rewritten line is used below; the out string is not
                                    // read.
                                    BlockHelpers.TranslateFillSpecialMethods(ref lineCSharp, out string tempStr);

                                    bool blockDefinitionIsClassNameScopeResolved = false;
                                    // Read from the header as written, as MainPass reads it: the
                                    // conversion above drops the class qualifier.
                                    Conversion.CheckOrphanedImplementation(statementType, generatedCSharpFileData[statementStartIndex], structTypeSkipMembersStack.Count, out bool isOrphaned);
                                    if (isOrphaned)
                                    {
                                        blockDefinitionIsClassNameScopeResolved = true;
                                    }

                                    if (!blockDefinitionIsClassNameScopeResolved)
                                    {
                                        bool isPotentialEntryPoint;
                                        // Only a method outside any type and interface, while
                                        // optimized collection parsing is on, is added to
                                        // methodsReturningAddressSpecifier, together with the
                                        // current namespace.
                                        if (isOptimizedMethodCollectionParsing && structTypeSkipMembersStack.Count == 0 && !isInterface) {
                                            isPotentialEntryPoint = true;
                                        }
                                        else {
                                            isPotentialEntryPoint = false;
                                        }

                                        if (isPotentialEntryPoint && methodName.Length > 0) {
                                            methodsReturningAddressSpecifier.Add(new MethodReturningAddressSpecifierWhenParameterized(methodName, namespaceName));
                                        }

                                        // Non-orphaned method headers record their full parameter
                                        // list under the retrieved name, whether or not they were
                                        // added to the list above.
                                        TypeConverter.RecordMethodHeaderFullParametersList(methodName, lineCSharp);
                                    }
                                }
                            }
                            break;
                        }
                    case LineCodeType.MethodHeaderDeclaration:
                        if (statementsPass == TypeNameClassMemberLevel.PointerTypeIdentification)
                        {
                            // The pointer pass records a prototype's parameter list from the line
                            // alone; the Members pass below records it under the declared name.
                            TypeConverter.RecordMethodHeaderFullParametersList(lineCSharp);
                        }
                        else if (statementsPass == TypeNameClassMemberLevel.Members)
                        {
                            string declaredMethodName = StatementDetection.RetrieveFunctionPointerName(lineCSharp);
                            // A prototype outside any type declares a global function, as an
                            // included header's does for the file that defines or calls it.
                            if (isOptimizedMethodCollectionParsing && structTypeSkipMembersStack.Count == 0 && !isInterface && declaredMethodName.Length > 0 && declaredMethodName != SymbolSearcherStringConstants.OperatorString) {
                                methodsReturningAddressSpecifier.Add(new MethodReturningAddressSpecifierWhenParameterized(declaredMethodName, namespaceName));
                            }
                            TypeConverter.RecordMethodHeaderFullParametersList(declaredMethodName, lineCSharp);
                        }
                        break;
                    // Class, struct and union headers: set the default access section, convert the
                    // header, name an unnamed type, open a new type level, enter its context, then
                    // record it according to the pass.
                    case LineCodeType.ClassHeader:
                    case LineCodeType.StructureHeader:
                    case LineCodeType.UnionHeader: {
                            if (statementType == LineCodeType.ClassHeader) {
                                currentClassHeader = SymbolSearcherStringConstants.DefaultClassAccessString;
                            }
                            else {
                                currentClassHeader = SymbolSearcherStringConstants.DefaultStructAccessString;
                            }
                            classHeaderStack.Push(currentClassHeader);

                            bool isSealed = false, isAbstract = false;
                            bool isStaticConstructor = false, isStaticTypeConstructor = false;
                            string typeOrAccessor, blockName;
                            // Header conversion rewrites the line and returns the type keyword or
                            // accessor, the block name, and the static flags used for default
                            // member visibility.
                            StatementDetection.ConvertStructAndClassHeader(ref lineCSharp, generatedCSharpFileData, lineIndex, statementType, defines, ref isSealed, ref isAbstract, out typeOrAccessor, out blockName, out isStaticConstructor, out isStaticTypeConstructor);

                            bool isUnion = false;
                            // A line containing UnionString plus the returned keyword counts as a
                            // union even when classified as a class or struct header.
                            if (SymbolSearcher.IndexOf(lineCSharp, SymbolSearcherStringConstants.UnionString + " " + typeOrAccessor, 0) > -1 || statementType == LineCodeType.UnionHeader) {
                                isUnion = true;

                                // The first unnamed union becomes "AnonymousStruct", the second
                                // "AnonymousStruct2"; unnamed classes and structs use
                                // "AnonymousClass" with their own counter.
                                if (blockName.Length == 0) {
                                    blockName = "AnonymousStruct";
                                    anonymousUnionOrStructCount++;
                                    if (anonymousUnionOrStructCount > 1) {
                                        blockName += anonymousUnionOrStructCount.ToString();
                                    }
                                }
                            }
                            else {
                                // can be class or struct
                                isUnion = false;
                                if (blockName.Length == 0) {
                                    blockName = "AnonymousClass";
                                    anonymousClassCount++;
                                    if (anonymousClassCount > 1) {
                                        blockName += anonymousClassCount.ToString();
                                    }
                                }
                            }


                            // Each standalone "{" raises this entry's Value and each closing brace
                            // lowers it; the type ends when it reaches zero.
                            structTypeSkipMembersStack.Push(new StackedBool());

                            // Pending friend functions are bound to this type and cleared so the
                            // next type does not inherit them.
                            CurrentContext.EnteringContext(blockName, friendFunctions);
                            friendFunctions = null;

                            string baseClassName = "";
                            List<string> baseClassTemplateParameters = new List<string>();
                            string templateClauses = "";

                            if (statementType == LineCodeType.ClassHeader || statementType == LineCodeType.StructureHeader) {
                                // AcquireBaseClassName also sets the static classGlobalInheritance
                                // read through ClassGlobalInheritance; the first collected
                                // template parameter entry is taken as the base class.
                                CodeConverter.AcquireBaseClassName(ref lineCSharp, statementType == LineCodeType.StructureHeader, baseClassTemplateParameters, out classGlobalInheritance);

                                if (baseClassTemplateParameters.Count > 0) {
                                    baseClassName = baseClassTemplateParameters[0];
                                    if (statementsPass == TypeNameClassMemberLevel.PointerTypeIdentification) {
                                        // A base reached only through private inheritance is not
                                        // recorded as a base class name.
                                        if (classGlobalInheritance != BaseClassAccessSpecifier.PrivateInheritance) {
                                            TypeConverter.RecordBaseClassName(blockName, baseClassName);
                                        }
                                    }
                                    // A templated base is split at its balancing angle bracket: if
                                    // that bracket is found at index 4 of "List<int>",
                                    // templateClauses becomes "<int>" and baseClassName "List".
                                    if (baseClassName.EndsWith(">", StringComparison.Ordinal)) {
                                        int pos = SymbolSearcher.IndexOfBalancingParentheses(baseClassName, baseClassName.Length - 1, ArgumentGrouping.Angle);
                                        if (pos > -1) {
                                            templateClauses = baseClassName.Substring(pos);
                                            baseClassName = baseClassName.Substring(0, pos);
                                        }
                                    }
                                }
                                else {
                                    baseClassName = "";
                                }

                                CurrentContext.CurrentBaseClassName = baseClassName;
                            }

                            if (statementsPass == TypeNameClassMemberLevel.PointerTypeIdentification) {
                                // Default member visibility comes from the static flags of the
                                // header and whether the type is a union.
                                ParameterType membersDefaultVisibility = StatementDetection.ConvertCPPAccessorType(isStaticConstructor, isStaticTypeConstructor, isUnion);

                                if (statementType == LineCodeType.ClassHeader || statementType == LineCodeType.StructureHeader) {
                                    TypeConverter.RecordTypeOrNamespaceDefinition(blockName, CurrentContext.QualifiedClassName, baseClassName, membersDefaultVisibility, baseClassTemplateParameters, templateClauses);
                                }
                                else {
                                    // Unions are recorded with no base class, template parameters
                                    // or clauses.
                                    TypeConverter.RecordTypeOrNamespaceDefinition(blockName, CurrentContext.QualifiedClassName, "", membersDefaultVisibility, null, "");
                                }
                            }
                            else if (statementsPass == TypeNameClassMemberLevel.Members) {
                                // A structure id is pushed for every type header in the Members
                                // pass, including unions.
                                StructureId.PushStructureId(CurrentContext.CurrentDeclarationKind, blockName);

                                if (statementType != LineCodeType.UnionHeader) {
                                    ParameterType accessor;

                                    accessor = StatementDetection.ConvertCPPAccessorType(isStaticConstructor, isStaticTypeConstructor, isUnion);

                                    // "this" is recorded as a static pointer member whose type is
                                    // the block itself; being static, it goes into classVariables
                                    // under the qualified class name and not into the name-keyed
                                    // lookup.
                                    RecordMemberDetail("this", false, true, false, blockName, CurrentContext.IsTemplateContext, blockName, false, 0, false, true, false, accessor, false, false, 0, false, "", "", false, "", -1, false, false);
                                    if (baseClassName.Length > 0) {
                                        // "base" is recorded the same way with the base class name
                                        // as its type, and only when a base exists.
                                        RecordMemberDetail("base", false, true, false, blockName, CurrentContext.IsTemplateContext, baseClassName, false, 0, false, true, false, accessor, false, false, 0, false, "", "", false, "", -1, false, false);
                                    }
                                }
                            }
                            else if (statementsPass == TypeNameClassMemberLevel.BaseClassMembers) {
                                if (statementType == LineCodeType.ClassHeader || statementType == LineCodeType.StructureHeader) {
                                    // The vtable link is made only when the base name part differs
                                    // from the class name; any exception from the association is
                                    // ignored.
                                    if (baseClassName.Length > 0) {
                                        string baseClassNameOnly = SymbolSearcher.GetNameOnly(baseClassName);
                                        try {
                                            if (blockName != baseClassNameOnly) {
                                                MemberQueries.AssociateBaseClassWithVTable(blockName, baseClassName, baseClassNameOnly, templateClauses, TypeConverter.ClassesAndTheirStatements, classVariables, variablesByName, classMethods, methodsByName);
                                            }
                                        }
                                        catch {

                                        }
                                    }
                                }
                            }
                            break;
                        }
                    // Enum headers: remove the enum term, take the name or generate one, record it
                    // by pass, and note whether the enum is scoped.
                    case LineCodeType.EnumHeader: {
                            isEnum = true;
                            CPreProcessor.DeleteCPPStatementTerm(ref lineCSharp, generatedCSharpFileData, lineIndex, SymbolSearcherStringConstants.EnumString, defines);
                            currentEnumType = StatementDetection.RetrieveEnumClassOrStructBlockName(lineCSharp);

                            // Unnamed enums become "AnonymousEnum", then "AnonymousEnum2" and so
                            // on within this call.
                            if (currentEnumType.Length == 0) {
                                currentEnumType = "AnonymousEnum";
                                anonymousEnumCount++;
                                if (anonymousEnumCount > 1) {
                                    currentEnumType += anonymousEnumCount.ToString();
                                }
                            }

                            if (statementsPass == TypeNameClassMemberLevel.PointerTypeIdentification) {
                                TypeConverter.RecordAnonymousEnumName(currentEnumType);
                            }
                            else if (statementsPass == TypeNameClassMemberLevel.Members) {
                                StructureId.PushStructureId(CurrentContext.CurrentDeclarationKind, currentEnumType);
                            }

                            // isAnonymousEnum is set for any enum not written as enum class or
                            // enum struct, named or not; it is cleared when the enum's closing
                            // brace is seen.
                            if (SymbolSearcher.IndexOf(lineCSharp, SymbolSearcherStringConstants.EnumString + " " + SymbolSearcherStringConstants.ClassString, 0) == -1
                                && SymbolSearcher.IndexOf(lineCSharp, SymbolSearcherStringConstants.EnumString + " " + SymbolSearcherStringConstants.StructString, 0) == -1)
                            {
                                isAnonymousEnum = true;
                            }
                            break;
                        }
                    // Interfaces: the name is taken or generated, entered as a context, and given
                    // the struct default access section; interfaceBraceLevel then counts the
                    // braces that follow.
                    case LineCodeType.InterfaceHeader:
                        isInterface = true;

                        CPreProcessor.DeleteCPPStatementTerm(ref lineCSharp, generatedCSharpFileData, lineIndex, SymbolSearcherStringConstants.InterfaceString, defines);
                        string interfaceName = StatementDetection.RetrieveInterfaceName(lineCSharp);

                        // A generated interface name takes this branch, so it is neither recorded
                        // in the pointer pass nor pushed as a structure id in the Members pass.
                        if (interfaceName.Length == 0) {
                            interfaceName = "AnonymousInterface";
                            anonymousInterfaceCount++;
                            if (anonymousInterfaceCount > 1) {
                                interfaceName += anonymousInterfaceCount.ToString();
                            }
                        }
                        else if (statementsPass == TypeNameClassMemberLevel.PointerTypeIdentification) {
                            TypeConverter.RecordInterfaceName(interfaceName);
                        }
                        else if (statementsPass == TypeNameClassMemberLevel.Members) {
                            StructureId.PushStructureId(CurrentContext.CurrentDeclarationKind, interfaceName);
                        }

                        CurrentContext.EnteringContext(interfaceName, friendFunctions);

                        friendFunctions = null;

                        currentClassHeader = SymbolSearcherStringConstants.DefaultStructAccessString;
                        classHeaderStack.Push(currentClassHeader);
                        break;
                    case LineCodeType.EventDeclaration: {
                            // An event declaration in an extern block turns on skipping;
                            // braceLevel is not reset here.
                            if (IsExternBlock) {
                                ignoreMembers = true;
                            }
                            break;
                        }
                    case LineCodeType.NamespaceStatement: {
                            // The namespace becomes current at once; its brace count starts with
                            // the following standalone "{".
                            namespaceName = StatementDetection.RetrieveNamespaceName(lineCSharp);
                            CurrentContext.EnteringNamespace(namespaceName);
                            namespaceSpecifierStack.Push(new NamespaceDefinition());
                            break;
                        }
                    case LineCodeType.FileLevelDeclaration: {
                            if (statementsPass == TypeNameClassMemberLevel.Members) {
                                // Extern declarations are not recorded, nor the definition of a
                                // static member (int Counter::count = 0;), which MainPass leaves out.
                                if (SymbolSearcher.IndexOf(lineCSharp, SymbolSearcherStringConstants.ExternString, 0) <= -1 && !Conversion.StaticDefinition.IsMatch(lineCSharp)) {
                                    bool isPotentialOperatorOverload = false;

                                    // At file level with optimized parsing the definition is a
                                    // candidate at once; inside a type it becomes one only when
                                    // ConvertDefinition returns a simplified type name.
                                    if (isOptimizedMethodCollectionParsing && structTypeSkipMembersStack.Count == 0 && !isInterface) {
                                        isPotentialOperatorOverload = true;
                                    }
                                    else {
                                        isPotentialOperatorOverload = false;
                                    }

                                    DeclarationConverter.ConvertDefinition(ref lineCSharp, generatedCSharpFileData, lineIndex, ref statementStartIndex, currentClassName, precedingStructName, out string outRetType, currentClassHeader,
                                        true, false, out string simplifiedTypeName);
                                    // The preceding struct name has been passed to
                                    // ConvertDefinition, so it is cleared for the lines after.
                                    precedingStructName = "";
                                    if (!isPotentialOperatorOverload && simplifiedTypeName.Length > 0) {
                                        isPotentialOperatorOverload = true;
                                    }

                                    // Candidates with a return type are added with the simplified
                                    // type name as second value when present, and with the current
                                    // namespace otherwise.
                                    if (isPotentialOperatorOverload && outRetType.Length > 0) {
                                        if (simplifiedTypeName.Length > 0) {
                                            methodsReturningAddressSpecifier.Add(new MethodReturningAddressSpecifierWhenParameterized(outRetType, simplifiedTypeName));
                                        }
                                        else {
                                            methodsReturningAddressSpecifier.Add(new MethodReturningAddressSpecifierWhenParameterized(outRetType, namespaceName));
                                        }
                                    }
                                }
                            }
                            break;
                        }
                }
            } catch {

            }
        }

        if (Program.ShowDebugCode) {
            // The trace file is deleted once the scan completes.
            System.IO.File.Delete(chkFile);
        }

        // clean up
        CurrentContext.IsAcquiringCodeDetails = false;
    }

    /// <summary>
    /// Finds calls to methods of one class in a statement and converts each. The table key is the
    /// global class name when className is empty, className itself when it is already qualified,
    /// and the current qualified class name otherwise; FindMethodCall always searches with the
    /// unqualified or global name. In the pointer pass only methods whose return type needs pointer
    /// or reference conversion are considered.
    /// </summary>
    public static void ReplaceClassLevelMethodCalls(ref string statement, string className, bool isClassNameQualified, bool isDeclaration, Dictionary<string, List<int>> excludedArguments, bool isPointerPass)
    {
        if (classMethods.Count == 0) {
            return;
        }

        string lookupClassName, searchClassName;
        if (className.Length == 0) {
            lookupClassName = CodeConverter.GlobalClassName;
            searchClassName = CodeConverter.GlobalClassName;
        }
        else {
            if (isClassNameQualified) {
                lookupClassName = className;
            }
            else {
                lookupClassName = CurrentContext.QualifiedClassName;
            }
            searchClassName = className;
        }

        List<MethodDetail> methods;
        if (!classMethods.TryGetValue(lookupClassName, out methods)) {
            return;
        }

        for (int methodIndex = 0; methodIndex < methods.Count; methodIndex++) {
            MethodDetail method = methods[methodIndex];
            // && binds tighter than ||, so outside the pointer pass every method passes this test.
            if (!isPointerPass || method.ReturnTypeInfo != null && (method.ReturnTypeInfo.RequiresPointerConversion || method.ReturnTypeInfo.RequiresReferenceConversion)) {
                // A cheap word search rules out methods whose name does not appear before the full
                // call search runs.
                if (SymbolSearcher.IndexOf(statement, method.Name, 0, false, true) != -1) {
                    int callIndex = -1;
                    int matchStart, matchEnd;
                    string matchedText;
                    // Each match is converted in place, and ConvertMethodCall moves callIndex so
                    // the next FindMethodCall continues from the converted call.
                    while ((callIndex = MemberReferenceFinder.FindMethodCall(statement, method.Name, ResultIdentifierType.ClassLevel, callIndex, method.IsGlobal, method.NamespaceName, method.QualifiedClassName, method.TemplateArguments, false, out matchedText, searchClassName, out matchStart, out matchEnd, method.OverloadKey, false, isDeclaration, CodeOrigin.UserCode)) > -1) {
                        ConvertMethodCall(ref statement, method, matchedText, ref callIndex, ref matchStart, ref matchEnd, excludedArguments, isPointerPass);
                    }
                }
            }
        }
    }

    /// <summary>
    /// Converts calls from a nested class to static or const methods of its enclosing class. The
    /// enclosing class is the qualified name up to its last dot, so "Outer.Inner" looks up "Outer";
    /// nothing happens when either the class name or the context name has no dot.
    /// </summary>
    public static void ReplaceEnclosingClassMethodCalls(ref string statement, string className, bool isDeclaration, Dictionary<string, List<int>> excludedArguments, bool isPointerPass)
    {
        if (classMethods.Count == 0) {
            return;
        }
        if (className.Length == 0) {
            return;
        }

        string enclosingClassName = CurrentContext.QualifiedClassName;
        if (enclosingClassName.IndexOf('.') == -1 || CurrentContext.QualifiedContextName.IndexOf('.') == -1) {
            return;
        }
        enclosingClassName = enclosingClassName.Substring(0, enclosingClassName.LastIndexOf('.'));

        List<MethodDetail> methods;
        if (!classMethods.TryGetValue(enclosingClassName, out methods)) {
            return;
        }

        for (int methodIndex = 0; methodIndex < methods.Count; methodIndex++) {
            MethodDetail method = methods[methodIndex];
            // Only static or const members that are neither global nor constructors can be called
            // from the nested class without an object.
            if ((method.IsStatic || method.IsConst) && !method.IsGlobal && !method.IsConstructor) {
                if (!isPointerPass || method.ReturnTypeInfo != null && (method.ReturnTypeInfo.RequiresPointerConversion || method.ReturnTypeInfo.RequiresReferenceConversion)) {
                    if (SymbolSearcher.IndexOf(statement, method.Name, 0, false, true) != -1) {
                        int callIndex = -1;
                        int matchStart, matchEnd;
                        string matchedText;
                        // ResultIdentifierType.Global is used here, while the class-level method
                        // search above uses ClassLevel.
                        while ((callIndex = MemberReferenceFinder.FindMethodCall(statement, method.Name, ResultIdentifierType.Global, callIndex, method.IsGlobal, method.NamespaceName, method.QualifiedClassName, method.TemplateArguments, false, out matchedText, className, out matchStart, out matchEnd, method.OverloadKey, false, isDeclaration, CodeOrigin.UserCode)) > -1) {
                            ConvertMethodCall(ref statement, method, matchedText, ref callIndex, ref matchStart, ref matchEnd, excludedArguments, isPointerPass);
                        }
                    }
                }
            }
        }
    }

    /// <summary>
    /// Converts calls from a nested class to global methods recorded under its enclosing class,
    /// found by trimming the qualified class name at its last dot; constructors are excluded.
    /// </summary>
    public static void ReplaceEnclosingClassGlobalMethodCalls(ref string statement, string className, bool isDeclaration, Dictionary<string, List<int>> excludedArguments, bool isPointerPass)
    {
        if (CurrentContext.QualifiedContextName.IndexOf('.') > -1) {
            string qualifiedClassName = CurrentContext.QualifiedClassName;
            int lastDotIndex = qualifiedClassName.LastIndexOf('.');
            string enclosingClassName = qualifiedClassName.Substring(0, lastDotIndex);
            if (classMethods.ContainsKey(enclosingClassName)) {
                List<MethodDetail> methods = classMethods[enclosingClassName];
                for (int methodIndex = 0; methodIndex < methods.Count; methodIndex++) {
                    MethodDetail method = methods[methodIndex];
                    if (method.IsGlobal && !method.IsConstructor) {
                        if (!isPointerPass || method.ReturnTypeInfo != null && (method.ReturnTypeInfo.RequiresPointerConversion || method.ReturnTypeInfo.RequiresReferenceConversion)) {
                            if (SymbolSearcher.IndexOf(statement, method.Name, 0, false, true) != -1) {
                                int callIndex = -1;
                                int matchStart, matchEnd;
                                string matchedText;
                                while ((callIndex = MemberReferenceFinder.FindMethodCall(statement, method.Name, ResultIdentifierType.ClassLevel, callIndex, method.IsGlobal, method.NamespaceName, method.QualifiedClassName, method.TemplateArguments, false, out matchedText, className, out matchStart, out matchEnd, method.OverloadKey, false, isDeclaration, CodeOrigin.UserCode)) > -1) {
                                    ConvertMethodCall(ref statement, method, matchedText, ref callIndex, ref matchStart, ref matchEnd, excludedArguments, isPointerPass);
                                }
                            }
                        }
                    }
                }
            }
        }
    }

    /// <summary>
    /// Converts four kinds of calls in order: "this(" constructor calls, "base(" calls,
    /// constructors after each new keyword, and member calls after a dot. The first three run only
    /// outside the pointer pass and search methodsByName, which holds only non-static, non-const
    /// methods.
    /// </summary>
    public static void ReplaceConstructorAndMemberMethodCalls(ref string statement, string className, string baseClassName, bool isDeclaration, Dictionary<string, List<int>> excludedArguments, bool isPointerPass)
    {
        if (methodsByName.Count == 0) {
            return;
        }

        string searchClassName;
        if (className.Length == 0) {
            searchClassName = CodeConverter.GlobalClassName;
        }
        else {
            searchClassName = className;
        }

        // "this(" is handled only when the statement does not also name the class, and only
        // overloads whose ClassName equals className are tried.
        if (className.Length > 0 && !isPointerPass && SymbolSearcher.IndexOfKeyword(statement, SymbolSearcherStringConstants.ThisString + "(", 0, false, true) > -1 && SymbolSearcher.IndexOf(statement, className, 0, false, true) == -1) {
            List<MethodDetail> constructors = methodsByName.Get(className);
            if (constructors != null) {
                foreach (MethodDetail constructor in constructors) {
                    if (constructor.ClassName == className) {
                        int callIndex = -1;
                        int matchStart, matchEnd;
                        string matchedText;
                        while ((callIndex = MemberReferenceFinder.FindMethodCall(statement, SymbolSearcherStringConstants.ThisString, ResultIdentifierType.ClassLevel, callIndex, constructor.IsGlobal, constructor.NamespaceName, constructor.QualifiedClassName, constructor.TemplateArguments, false, out matchedText, searchClassName, out matchStart, out matchEnd, constructor.OverloadKey, false, isDeclaration, CodeOrigin.UserCode)) > -1) {
                            ConvertMethodCall(ref statement, constructor, matchedText, ref callIndex, ref matchStart, ref matchEnd, excludedArguments, false);
                        }
                    }
                }
            }
        }

        // "base(" follows the same rule with the base class name and its constructors.
        if (baseClassName.Length > 0 && !isPointerPass && SymbolSearcher.IndexOfKeyword(statement, SymbolSearcherStringConstants.BaseString + "(", 0, false, true) > -1 && SymbolSearcher.IndexOf(statement, baseClassName, 0, false, true) == -1) {
            List<MethodDetail> baseConstructors = methodsByName.Get(baseClassName);
            if (baseConstructors != null) {
                foreach (MethodDetail baseConstructor in baseConstructors) {
                    if (baseConstructor.ClassName == baseClassName) {
                        int callIndex = -1;
                        int matchStart, matchEnd;
                        string matchedText;
                        while ((callIndex = MemberReferenceFinder.FindMethodCall(statement, SymbolSearcherStringConstants.BaseString, ResultIdentifierType.ClassLevel, callIndex, baseConstructor.IsGlobal, baseConstructor.NamespaceName, baseConstructor.QualifiedClassName, baseConstructor.TemplateArguments, false, out matchedText, searchClassName, out matchStart, out matchEnd, baseConstructor.OverloadKey, false, isDeclaration, CodeOrigin.UserCode)) > -1) {
                            ConvertMethodCall(ref statement, baseConstructor, matchedText, ref callIndex, ref matchStart, ref matchEnd, excludedArguments, false);
                        }
                    }
                }
            }
        }

        if (!isPointerPass) {
            int newIndex = -1;
            // Each new keyword is visited once; the search restarts one character after the
            // previous match.
            while ((newIndex = SymbolSearcher.IndexOfKeyword(statement, SymbolSearcherStringConstants.NewString, newIndex + 1, false, true)) > -1) {
                int typeStartIndex = newIndex + SymbolSearcherStringConstants.NewString.Length;
                // The type name after the keyword is reduced by GetNameOnly before lookup, and
                // only constructors among that name's entries are tried.
                string createdTypeName = SymbolSearcher.GetLeadingTypeName(statement.Substring(typeStartIndex));
                if (createdTypeName.Length > 0) {
                    string createdClassName = SymbolSearcher.GetNameOnly(createdTypeName);
                    List<MethodDetail> createdTypeMethods = methodsByName.Get(createdClassName);
                    if (createdTypeMethods != null) {
                        foreach (MethodDetail createdTypeMethod in createdTypeMethods) {
                            if (createdTypeMethod.IsConstructor) {
                                int callIndex = -1;
                                int matchStart, matchEnd;
                                string matchedText;
                                while ((callIndex = MemberReferenceFinder.FindMethodCall(statement, createdTypeMethod.Name, ResultIdentifierType.ClassLevel, callIndex, createdTypeMethod.IsGlobal, createdTypeMethod.NamespaceName, createdTypeMethod.QualifiedClassName, createdTypeMethod.TemplateArguments, false, out matchedText, searchClassName, out matchStart, out matchEnd, createdTypeMethod.OverloadKey, false, isDeclaration, CodeOrigin.UserCode)) > -1) {
                                    ConvertMethodCall(ref statement, createdTypeMethod, matchedText, ref callIndex, ref matchStart, ref matchEnd, excludedArguments, false);
                                }
                            }
                        }
                    }
                }
            }
        }

        int dotIndex = -1;
        // Each dot is followed by a member name, and the recorded methods of that name are tried
        // against it.
        while ((dotIndex = SymbolSearcher.IndexOf(statement, '.', dotIndex + 1, true)) > -1) {
            // A dot at the very end has no member after it, so the scan stops there.
            if (dotIndex == statement.Length - 1) {
                return;
            }
            int memberStartIndex = dotIndex + 1;
            string memberName = SymbolSearcher.GetLeadingIdentifier(statement.Substring(memberStartIndex));
            if (memberName.Length != 0) {
                List<MethodDetail> memberMethods = methodsByName.Get(memberName);
                if (memberMethods != null) {
                    foreach (MethodDetail memberMethod in memberMethods) {
                        if (!memberMethod.IsConstructor) {
                            if (!isPointerPass || memberMethod.ReturnTypeInfo != null && (memberMethod.ReturnTypeInfo.RequiresPointerConversion || memberMethod.ReturnTypeInfo.RequiresReferenceConversion)) {
                                int callIndex, matchStart, matchEnd;
                                string matchedText;
                                // The search starts at the dot and is accepted only when the call
                                // begins exactly at the member name; the first overload that
                                // matches is converted and the rest are skipped.
                                if ((callIndex = MemberReferenceFinder.FindMethodCall(statement, memberMethod.Name, ResultIdentifierType.Global, memberStartIndex - 1, memberMethod.IsGlobal, memberMethod.NamespaceName, memberMethod.QualifiedClassName, memberMethod.TemplateArguments, false, out matchedText, searchClassName, out matchStart, out matchEnd, memberMethod.OverloadKey, false, isDeclaration, CodeOrigin.UserCode)) == memberStartIndex) {
                                    ConvertMethodCall(ref statement, memberMethod, matchedText, ref callIndex, ref matchStart, ref matchEnd, excludedArguments, isPointerPass);
                                    break;
                                }
                            }
                        }
                    }
                }
                // Skips most of the name: in "a.foo()" the dot is at 1, dotIndex becomes 3, and
                // the next search starts at 4, the last letter of "foo".
                dotIndex += memberName.Length - 1;
            }
        }
    }

    /// <summary>
    /// Rewrites one matched call. In the pointer pass only the return type conversion runs.
    /// Otherwise arguments are adapted to the method's parameters, a redundant pair of parentheses
    /// around a whole if, else if or while condition is removed, the return type conversion is
    /// applied, and a keyword-named method gets '@'. On success callIndex ends on the call's
    /// closing parenthesis, so the caller's search resumes after it.
    /// </summary>
    private static void ConvertMethodCall(ref string statement, MethodDetail method, string matchedText, ref int callIndex, ref int matchStart, ref int matchEnd, Dictionary<string, List<int>> excludedArguments, bool isPointerPass)
    {
        if (isPointerPass) {
            if (method.ReturnTypeInfo != null) {
                int originalMatchStart = matchStart;
                bool isChanged = false;
                method.ReturnTypeInfo.ApplyConversion(ref statement, matchedText, ref matchStart, ref matchEnd, ref isChanged, true, true);
                // callIndex moves by the same amount matchStart moved, keeping it on the call
                // after text before it changed.
                callIndex = callIndex + (matchStart - originalMatchStart);
            }
            return;
        }

        int openIndex = statement.IndexOf('(', callIndex);
        // Without a matching closing parenthesis the statement is left as it is.
        int closeIndex = SymbolSearcher.IndexOfMatchingParenthesis(statement, openIndex, ArgumentGrouping.Round);
        if (closeIndex == -1) {
            return;
        }

        string argumentsString = SymbolSearcher.GetParenthesesContents(statement, openIndex, ArgumentGrouping.Round).Trim();
        if (argumentsString.Length > 0) {
            // Arguments are split on top-level commas by SymbolSearcher.SplitArguments and
            // converted one by one against the parameter at the same position.
            string[] arguments = SymbolSearcher.SplitArguments(argumentsString, ',');
            // More arguments than the method has parameters: a call of another overload.
            if (method.Parameters == null || arguments.Length > method.Parameters.Length) {
                return;
            }
            string convertedArguments = "";
            for (int argumentIndex = 0; argumentIndex < arguments.Length; argumentIndex++) {
                if (argumentIndex > 0) {
                    convertedArguments += ", ";
                }
                arguments[argumentIndex] = arguments[argumentIndex].Trim();
                ParameterDetail parameter = method.Parameters[argumentIndex];

                // A braced argument for an initializer-list parameter becomes NewString plus "
                // List<ElementType>() " plus the braces; with ElementType "int", "{1, 2}" yields
                // that prefix followed by "{1, 2}".
                if (parameter.IsInitializerList && arguments[argumentIndex].StartsWith("{")) {
                    convertedArguments = convertedArguments + SymbolSearcherStringConstants.NewString + " List<" + parameter.ElementType + ">() " + arguments[argumentIndex];
                }
                else if (parameter.IsByRef) {
                    if (SymbolSearcher.StartsWithWord(arguments[argumentIndex], SymbolSearcherStringConstants.RefString, false, true)) {
                        convertedArguments += arguments[argumentIndex];
                    }
                    else {
                        string byRefArgument = arguments[argumentIndex].TrimStart(new char[] {' ', '&'});
                        if (Helpers.IsConstantExpression(byRefArgument, new IsDefinedConstantOrEnumValue(IsConstantOrEnumValue))) {
                            convertedArguments += byRefArgument;
                        }
                        else {
                            convertedArguments = convertedArguments + SymbolSearcherStringConstants.RefString + " " + byRefArgument;
                        }
                    }
                }
                else {
                    string argument = arguments[argumentIndex];
                    VariableDetail variable;
                    // With CopyObjectArguments on, a known variable passed to a parameter that is
                    // neither pointer nor reference is wrapped in a new copy of its type, unless
                    // its type name equals the method name, the method is the copy method, or its
                    // name ends in the listed suffix.
                    if (ConversionSettings.CopyObjectArguments && !parameter.IsPointerOrReference && MemberQueries.TryGetVariable(argument, out variable, localVariables, classVariables, variablesByName) && variable.TypeInfo.TypeName != method.Name && method.Name != CodeConverter.CopyMethodName && !method.Name.EndsWith("DorbevoNameManglePostfix")) {
                        // excludedArguments maps a method name to argument positions that are
                        // passed unchanged; a null map excludes nothing.
                        if (excludedArguments == null || !excludedArguments.ContainsKey(method.Name) || !excludedArguments[method.Name].Contains(argumentIndex)) {
                            ConversionNotes.AddNote(MessageTypes.Warning, CodeConverter.ObjectCopyWarning);
                            ConversionNotes.RecordNoteLine();
                            convertedArguments = convertedArguments + SymbolSearcherStringConstants.NewString + " " + variable.TypeInfo.TypeName + "(" + argument + ")";
                            // continue skips the plain append below, since the wrapped copy has
                            // already been added.
                            continue;
                        }
                    }
                    convertedArguments += argument;
                }
            }

            // The text between the parentheses is replaced, then the closing parenthesis is found
            // again and matchEnd is moved by the length change; if the arguments grew by 3
            // characters, closeIndex and matchEnd both move 3 to the right.
            SymbolSearcher.ReplaceRange(ref statement, openIndex + 1, closeIndex - openIndex - 1, convertedArguments);
            int previousCloseIndex = closeIndex;
            closeIndex = SymbolSearcher.IndexOfMatchingParenthesis(statement, openIndex, ArgumentGrouping.Round);
            if (closeIndex < previousCloseIndex) {
                matchEnd = matchEnd - (previousCloseIndex - closeIndex);
            }
            else if (closeIndex > previousCloseIndex) {
                matchEnd = matchEnd + (closeIndex - previousCloseIndex);
            }
        }

        string matchedExpression = statement.Substring(matchStart, matchEnd - matchStart);
        // Comparison ignores spaces: when the whole statement is IfString, ElseIfString or
        // WhileString followed by two parentheses around the matched call, it is rebuilt with one
        // pair and its original leading whitespace.
        string compactStatement = statement.Replace(" ", "");
        string compactExpression = matchedExpression.Replace(" ", "");
        if (compactStatement == SymbolSearcherStringConstants.IfString + "((" + compactExpression + "))") {
            statement = SymbolSearcher.GetLeadingWhitespace(statement) + SymbolSearcherStringConstants.IfString + " (" + matchedExpression + ")";
        }
        else if (compactStatement == SymbolSearcherStringConstants.ElseIfString.Replace(" ", "") + "((" + compactExpression + "))") {
            statement = SymbolSearcher.GetLeadingWhitespace(statement) + SymbolSearcherStringConstants.ElseIfString + " (" + matchedExpression + ")";
        }
        else if (compactStatement == SymbolSearcherStringConstants.WhileString + "((" + compactExpression + "))") {
            statement = SymbolSearcher.GetLeadingWhitespace(statement) + SymbolSearcherStringConstants.WhileString + " (" + matchedExpression + ")";
        }

        if (method.ReturnTypeInfo != null) {
            int originalMatchStart = matchStart;
            bool isChanged = false;
            // The return type conversion gets the updated match bounds, and callIndex follows any
            // shift of matchStart.
            method.ReturnTypeInfo.ApplyConversion(ref statement, matchedText, ref matchStart, ref matchEnd, ref isChanged, true, false);
            callIndex = callIndex + (matchStart - originalMatchStart);
        }

        // The '@' is inserted only if the method name still starts at callIndex after the
        // conversions above.
        if (method.IsKeywordName && callIndex < statement.Length && statement.Substring(callIndex).StartsWith(method.Name)) {
            statement = statement.Insert(callIndex, "@");
        }

        try {
            // The call's parenthesis is searched after the name; a failure here leaves callIndex
            // where the earlier steps put it.
            openIndex = SymbolSearcher.IndexOf(statement, "(", callIndex + method.Name.Length);
            if (openIndex == -1) {
                return;
            }
            closeIndex = SymbolSearcher.IndexOfMatchingParenthesis(statement, openIndex, ArgumentGrouping.Round);
            if (closeIndex == -1) {
                return;
            }
            callIndex = closeIndex;
        }
        catch {
        }
    }

    /// <summary>
    /// Builds a VariableDetail and files it. Locals go only to localVariables. With
    /// useClassNameAsIs the given name is both key and qualified name and classVariables is not
    /// touched. An empty class name files the member under the global class name and forces
    /// isGlobal. Otherwise classKey keeps the plain class name while the table key is
    /// CurrentContext.QualifiedClassName. Every non-local name is also passed to
    /// TypeConverter.RecordMemberName.
    /// </summary>
    public static void RecordMemberDetail(string name, bool isLocal, bool isStatic, bool isConst, string className, bool isTemplateContext, string typeName, bool isArray, int arrayRank, bool isGlobal, bool isPointer, bool isDoublePointer, ParameterType accessibility, bool isFunctionPointer, bool isFunctionPointerArray, int functionPointerArrayRank, bool isVolatile, string defaultValue, string memberNamespace, bool isTemplateParameter, string templateArguments, int declarationLineIndex, bool isExtern, bool useClassNameAsIs)
    {
        string classKey, qualifiedClassName;
        if (isLocal) {
            classKey = "";
            qualifiedClassName = "";
        }
        else if (useClassNameAsIs) {
            classKey = className;
            qualifiedClassName = classKey;
        }
        else if (className.Length == 0) {
            classKey = CodeConverter.GlobalClassName;
            qualifiedClassName = classKey;
            isGlobal = true;
        }
        else {
            classKey = className;
            qualifiedClassName = CurrentContext.QualifiedClassName;
        }

        VariableDetail variable = new VariableDetail(name, classKey, qualifiedClassName, isTemplateContext, isStatic, isConst, typeName, isGlobal, isPointer, isDoublePointer, accessibility, isArray, arrayRank, memberNamespace, defaultValue, isFunctionPointer, isFunctionPointerArray, functionPointerArrayRank, isVolatile, isTemplateParameter, templateArguments, declarationLineIndex, isExtern);

        if (isLocal) {
            localVariables.Add(variable);
            return;
        }

        if (!useClassNameAsIs) {
            if (!classVariables.ContainsKey(qualifiedClassName)) {
                classVariables.Add(qualifiedClassName, new List<VariableDetail>());
            }
            classVariables[qualifiedClassName].Add(variable);
        }
        if (!isStatic && !isConst) {
            // Only non-static, non-const members can be found by name through a dot; static and
            // const ones are reached through classVariables.
            variablesByName.Add(variable, name);
        }
        TypeConverter.RecordMemberName(name);
    }

    /// <summary>
    /// Files a MethodDetail with the same key rules as RecordMemberDetail, without a local case:
    /// useClassNameAsIs skips classMethods, an empty class name uses the global class and forces
    /// isGlobal, and only non-static, non-const methods enter methodsByName.
    /// </summary>
    public static void RecordMethodDetail(string methodName, string className, bool isTemplateContext, bool isStatic, bool isConst, bool isGlobal, bool isVariadic, bool hasDefaultArguments, string returnType, int minimumArgumentCount, int maximumArgumentCount, ParameterDetail[] parameters, bool isAbstract, bool isOperator, bool isDestructor, string templateClause, string methodNamespace, string signature, ParameterType accessibility, bool isPointerReturn, bool isReferenceReturn, bool isFunctionPointerArray, int functionPointerArrayRank, bool isInline, int declarationLineIndex, bool isExtern, bool useClassNameAsIs)
    {
        string classKey, qualifiedClassName;
        if (useClassNameAsIs) {
            classKey = className;
            qualifiedClassName = classKey;
        }
        else if (className.Length == 0) {
            classKey = CodeConverter.GlobalClassName;
            qualifiedClassName = classKey;
            isGlobal = true;
        }
        else {
            classKey = className;
            qualifiedClassName = CurrentContext.QualifiedClassName;
        }

        MethodDetail method = new MethodDetail(methodName, classKey, qualifiedClassName, isTemplateContext, isStatic, isConst, isGlobal, isVariadic, hasDefaultArguments, returnType, minimumArgumentCount, maximumArgumentCount, parameters, isAbstract, isOperator, isDestructor, templateClause, methodNamespace, signature, accessibility, isPointerReturn, isReferenceReturn, isFunctionPointerArray, functionPointerArrayRank, isInline, declarationLineIndex, isExtern);

        if (!useClassNameAsIs) {
            if (!classMethods.ContainsKey(qualifiedClassName)) {
                classMethods.Add(qualifiedClassName, new List<MethodDetail>());
            }
            classMethods[qualifiedClassName].Add(method);
        }
        if (!isStatic && !isConst) {
            methodsByName.Add(method, methodName);
        }
    }

    /// <summary>
    /// Empties only the local variable list; class-level tables are kept.
    /// </summary>
    public static void ClearLocalVariables()
    {
        localVariables.Clear();
    }

    /// <summary>
    /// Empties all four class-level tables, both keyed by class and by name; local variables are
    /// left alone.
    /// </summary>
    public static void ClearClassMembers()
    {
        variablesByName.Clear();
        classVariables.Clear();
        methodsByName.Clear();
        classMethods.Clear();
    }

    /// <summary>
    /// Converts references to variables of one class, choosing the table key and search name as
    /// ReplaceClassLevelMethodCalls does. A variable is tried only when its name appears in both
    /// statement and searchableStatement; in the pointer pass only variables whose type needs
    /// pointer or reference conversion are tried.
    /// </summary>
    public static void ReplaceClassLevelVariables(ref string statement, string className, bool isClassNameQualified, string searchableStatement, ref bool isChanged, LineCodeType statementType, bool isAssignmentTarget, bool isDeclaration, bool isPointerPass)
    {
        if (classVariables.Count == 0) {
            return;
        }

        string lookupClassName, searchClassName;
        if (className.Length == 0) {
            lookupClassName = CodeConverter.GlobalClassName;
            searchClassName = CodeConverter.GlobalClassName;
        }
        else {
            if (isClassNameQualified) {
                lookupClassName = className;
            }
            else {
                lookupClassName = CurrentContext.QualifiedClassName;
            }
            searchClassName = className;
        }

        List<VariableDetail> variables;
        if (!classVariables.TryGetValue(lookupClassName, out variables)) {
            return;
        }

        for (int variableIndex = 0; variableIndex < variables.Count; variableIndex++) {
            VariableDetail variable = variables[variableIndex];
            if (!isPointerPass || variable.TypeInfo.RequiresPointerConversion || variable.TypeInfo.RequiresReferenceConversion) {
                if (SymbolSearcher.IndexOf(statement, variable.Name, 0, false, true) != -1) {
                    // "base" is exempt from the searchableStatement check, so it is tried whenever
                    // it appears in the statement.
                    if (variable.Name == "base" || SymbolSearcher.IndexOf(searchableStatement, variable.Name, 0, false, true) != -1) {
                        int referenceIndex = -1;
                        int matchStart, matchEnd;
                        string matchedText;
                        // Each match is converted in place, and ConvertVariableReference shifts
                        // referenceIndex by any movement of the match start before the next
                        // search.
                        while ((referenceIndex = MemberReferenceFinder.FindMemberReference(statement, variable.Name, ResultIdentifierType.ClassLevel, referenceIndex, variable.IsGlobal, variable.NamespaceName, variable.QualifiedClassName, variable.TemplateArguments, out matchedText, searchClassName, out matchStart, out matchEnd, false, isDeclaration, CodeOrigin.UserCode)) > -1) {
                            ConvertVariableReference(ref statement, variable, matchedText, ref referenceIndex, ref matchStart, ref matchEnd, ref isChanged, statementType, isAssignmentTarget, isPointerPass);
                        }
                    }
                }
            }
        }
    }

    /// <summary>
    /// Converts references from a nested class to static or const, non-global variables of its
    /// enclosing class, taken as the qualified name up to its last dot; nothing happens at file
    /// level or without a dot in both names.
    /// </summary>
    public static void ReplaceEnclosingClassVariables(ref string statement, string className, string searchableStatement, ref bool isChanged, LineCodeType statementType, bool isAssignmentTarget, bool isDeclaration, bool isPointerPass)
    {
        if (classVariables.Count == 0) {
            return;
        }
        if (className.Length == 0) {
            return;
        }

        string enclosingClassName = CurrentContext.QualifiedClassName;
        if (enclosingClassName.IndexOf('.') == -1 || CurrentContext.QualifiedContextName.IndexOf('.') == -1) {
            return;
        }
        enclosingClassName = enclosingClassName.Substring(0, enclosingClassName.LastIndexOf('.'));

        List<VariableDetail> variables;
        if (!classVariables.TryGetValue(enclosingClassName, out variables)) {
            return;
        }

        for (int variableIndex = 0; variableIndex < variables.Count; variableIndex++) {
            VariableDetail variable = variables[variableIndex];
            if ((variable.IsStatic || variable.IsConst) && !variable.IsGlobal) {
                if (!isPointerPass || variable.TypeInfo.RequiresPointerConversion || variable.TypeInfo.RequiresReferenceConversion) {
                    if (SymbolSearcher.IndexOf(statement, variable.Name, 0, false, true) != -1 && SymbolSearcher.IndexOf(searchableStatement, variable.Name, 0, false, true) != -1) {
                        int referenceIndex = -1;
                        int matchStart, matchEnd;
                        string matchedText;
                        while ((referenceIndex = MemberReferenceFinder.FindMemberReference(statement, variable.Name, ResultIdentifierType.Global, referenceIndex, variable.IsGlobal, variable.NamespaceName, variable.QualifiedClassName, variable.TemplateArguments, out matchedText, className, out matchStart, out matchEnd, false, isDeclaration, CodeOrigin.UserCode)) > -1) {
                            ConvertVariableReference(ref statement, variable, matchedText, ref referenceIndex, ref matchStart, ref matchEnd, ref isChanged, statementType, isAssignmentTarget, isPointerPass);
                        }
                    }
                }
            }
        }
    }

    /// <summary>
    /// Converts references from a nested class to global variables filed under its enclosing class,
    /// found by trimming the qualified class name at its last dot.
    /// </summary>
    public static void ReplaceEnclosingClassGlobalVariables(ref string statement, string className, string searchableStatement, ref bool isChanged, LineCodeType statementType, bool isAssignmentTarget, bool isDeclaration, bool isPointerPass)
    {
        if (CurrentContext.QualifiedContextName.IndexOf('.') > -1) {
            string qualifiedClassName = CurrentContext.QualifiedClassName;
            int lastDotIndex = qualifiedClassName.LastIndexOf('.');
            string enclosingClassName = qualifiedClassName.Substring(0, lastDotIndex);
            if (classVariables.ContainsKey(enclosingClassName)) {
                List<VariableDetail> variables = classVariables[enclosingClassName];
                for (int variableIndex = 0; variableIndex < variables.Count; variableIndex++) {
                    VariableDetail variable = variables[variableIndex];
                    if (variable.IsGlobal) {
                        if (!isPointerPass || variable.TypeInfo.RequiresPointerConversion || variable.TypeInfo.RequiresReferenceConversion) {
                            if (SymbolSearcher.IndexOf(statement, variable.Name, 0, false, true) != -1 && SymbolSearcher.IndexOf(searchableStatement, variable.Name, 0, false, true) != -1) {
                                int referenceIndex = -1;
                                int matchStart, matchEnd;
                                string matchedText;
                                while ((referenceIndex = MemberReferenceFinder.FindMemberReference(statement, variable.Name, ResultIdentifierType.ClassLevel, referenceIndex, variable.IsGlobal, variable.NamespaceName, variable.QualifiedClassName, variable.TemplateArguments, out matchedText, className, out matchStart, out matchEnd, false, isDeclaration, CodeOrigin.UserCode)) > -1) {
                                    ConvertVariableReference(ref statement, variable, matchedText, ref referenceIndex, ref matchStart, ref matchEnd, ref isChanged, statementType, isAssignmentTarget, isPointerPass);
                                }
                            }
                        }
                    }
                }
            }
        }
    }

    /// <summary>
    /// Converts references to every recorded local variable whose name appears as a keyword match
    /// in both the statement and searchableStatement; scopeName is passed as the search scope and
    /// no template arguments are given.
    /// </summary>
    public static void ReplaceLocalVariables(ref string statement, string scopeName, string searchableStatement, ref bool isChanged, LineCodeType statementType, bool isAssignmentTarget, bool isDeclaration, bool isPointerPass)
    {
        for (int variableIndex = 0; variableIndex < localVariables.Count; variableIndex++) {
            VariableDetail variable = localVariables[variableIndex];
            if (!isPointerPass || variable.TypeInfo.RequiresPointerConversion || variable.TypeInfo.RequiresReferenceConversion) {
                string variableName = variable.Name;
                if (SymbolSearcher.IndexOfKeyword(statement, variableName, 0, false, true) != -1 && SymbolSearcher.IndexOfKeyword(searchableStatement, variableName, 0, false, true) != -1) {
                    int referenceIndex = -1;
                    int matchStart, matchEnd;
                    string matchedText;
                    while ((referenceIndex = MemberReferenceFinder.FindMemberReference(statement, variable.Name, ResultIdentifierType.Local, referenceIndex, variable.IsGlobal, variable.NamespaceName, variable.QualifiedClassName, "", out matchedText, scopeName, out matchStart, out matchEnd, false, isDeclaration, CodeOrigin.UserCode)) > -1) {
                        ConvertVariableReference(ref statement, variable, matchedText, ref referenceIndex, ref matchStart, ref matchEnd, ref isChanged, statementType, isAssignmentTarget, isPointerPass);
                    }
                }
            }
        }
    }

    /// <summary>
    /// Converts variable references that follow a dot, using the name-keyed table of non-static,
    /// non-const members; the first variable of a name that matches exactly at the member position
    /// is converted and the rest are skipped.
    /// </summary>
    public static void ReplaceMemberAccessVariables(ref string statement, string className, string searchableStatement, ref bool isChanged, LineCodeType statementType, bool isAssignmentTarget, bool isDeclaration, bool isPointerPass)
    {
        if (variablesByName.Count == 0) {
            return;
        }

        string searchClassName;
        if (className.Length == 0) {
            searchClassName = CodeConverter.GlobalClassName;
        }
        else {
            searchClassName = className;
        }

        int dotIndex = -1;
        while ((dotIndex = SymbolSearcher.IndexOf(statement, '.', dotIndex + 1, true)) > -1) {
            // A dot at the very end has no member after it, so the scan stops there.
            if (dotIndex == statement.Length - 1) {
                return;
            }
            int memberStartIndex = dotIndex + 1;
            string memberName = SymbolSearcher.GetLeadingIdentifier(statement.Substring(memberStartIndex));
            if (memberName.Length != 0) {
                List<VariableDetail> variables = variablesByName.Get(memberName);
                if (variables != null) {
                    int referenceIndex, matchStart, matchEnd;
                    string matchedText;
                    foreach (VariableDetail variable in variables) {
                        if (!isPointerPass || variable.TypeInfo.RequiresPointerConversion || variable.TypeInfo.RequiresReferenceConversion) {
                            if ((referenceIndex = MemberReferenceFinder.FindMemberReference(statement, variable.Name, ResultIdentifierType.Global, memberStartIndex - 1, variable.IsGlobal, variable.NamespaceName, variable.QualifiedClassName, variable.TemplateArguments, out matchedText, searchClassName, out matchStart, out matchEnd, false, isDeclaration, CodeOrigin.UserCode)) == memberStartIndex) {
                                ConvertVariableReference(ref statement, variable, matchedText, ref referenceIndex, ref matchStart, ref matchEnd, ref isChanged, statementType, isAssignmentTarget, isPointerPass);
                                break;
                            }
                        }
                    }
                }
                // Skips most of the name; "a.bc" with the dot at 1 moves dotIndex to 2 and the
                // next search starts at 3, the last letter.
                dotIndex += memberName.Length - 1;
            }
        }
    }

    /// <summary>
    /// Applies the variable's type conversion to the matched text, then moves referenceIndex by the
    /// same amount as matchStart so it stays on the reference.
    /// </summary>
    private static void ConvertVariableReference(ref string statement, VariableDetail variable, string matchedText, ref int referenceIndex, ref int matchStart, ref int matchEnd, ref bool isChanged, LineCodeType statementType, bool isAssignmentTarget, bool isPointerPass)
    {
        int originalMatchStart = matchStart;
        variable.TypeInfo.ApplyConversion(ref statement, matchedText, ref matchStart, ref matchEnd, ref isChanged, false, isPointerPass);
        referenceIndex = referenceIndex + (matchStart - originalMatchStart);

        if (isPointerPass) {
            return;
        }

        // A variable named after a C# keyword gets an '@' prefix while its name still sits at
        // referenceIndex, unless an earlier pass gave it one.
        if (variable.IsKeywordName && referenceIndex < statement.Length && statement.Substring(referenceIndex).StartsWith(variable.Name) && (referenceIndex == 0 || statement[referenceIndex - 1] != '@')) {
            statement = statement.Insert(referenceIndex, "@");
        }
    }

    public static void RemoveLocalVariables(int braceLevel)
    {
        // Removes locals through BlockHelpers.RemoveLocalVariables, passing the given brace level
        // and this list.
        BlockHelpers.RemoveLocalVariables(braceLevel, localVariables);
    }

    public static bool IsVariable(string expression)
    {
        // This and the following query methods forward the shared tables to MemberQueries or
        // TypeConverter; each passes only the tables its lookup needs.
        return MemberQueries.IsVariable(expression, localVariables, classVariables, variablesByName);
    }

    public static string GetVariableTypeName(string expression)
    {
        return MemberQueries.GetVariableTypeName(expression, localVariables, classVariables, variablesByName);
    }

    public static bool TryGetMethodDetails(string expression, out string typeName, out string className, out string namespaceName)
    {
        return MemberQueries.TryGetMethodDetails(expression, out typeName, out className, out namespaceName, classMethods, methodsByName);
    }

    public static bool TryGetVariableDetails(string expression, out string typeName, out string className, out string namespaceName)
    {
        return MemberQueries.TryGetVariableDetails(expression, out typeName, out className, out namespaceName, localVariables, classVariables, variablesByName);
    }

    public static void GetClassLevelVariableDetails(string expression, out string typeName, out string className, out string namespaceName)
    {
        // null is passed for the local and name-keyed tables, so only classVariables is searched;
        // the bool result is discarded and the out values come from the call.
        MemberQueries.TryGetVariableDetails(expression, out typeName, out className, out namespaceName, null, classVariables, null);
    }

    public static string GetExpressionType(string expression, int startIndex)
    {
        // This overload passes startIndex through; the next one omits it.
        return MemberQueries.GetExpressionType(expression, localVariables, classVariables, variablesByName, classMethods, methodsByName, startIndex);
    }

    public static string GetExpressionType(string expression)
    {
        return MemberQueries.GetExpressionType(expression, localVariables, classVariables, variablesByName, classMethods, methodsByName);
    }

    public static bool IsPointerVariable(string expression)
    {
        return MemberQueries.IsPointerVariable(expression, localVariables, classVariables, variablesByName);
    }

    public static bool IsArrayVariable(string expression)
    {
        return MemberQueries.IsArrayVariable(expression, localVariables, classVariables, variablesByName);
    }

    public static bool IsMethodOfClass(string name, string className)
    {
        return MemberQueries.IsMethodOfClass(name, className, classMethods);
    }

    public static bool IsMethodOfClass(string name, int argumentCount, string className)
    {
        return MemberQueries.IsMethodOfClass(name, argumentCount, className, classMethods);
    }

    public static bool IsFieldOfClass(string name, string className)
    {
        return MemberQueries.IsFieldOfClass(name, className, classVariables);
    }

    public static bool IsStaticFieldOfClass(string name, string className)
    {
        return MemberQueries.IsStaticFieldOfClass(name, className, classVariables);
    }

    public static bool IsClassVariable(string name, out bool isGlobal)
    {
        return MemberQueries.IsClassVariable(name, out isGlobal, classVariables);
    }

    public static bool IsMethodName(string name)
    {
        return TypeConverter.IsMethodName(name, classMethods, methodsByName);
    }

    public static string GetMethodReturnType(string expression)
    {
        return MemberQueries.GetMethodReturnType(expression, classMethods, methodsByName);
    }

    public static bool IsLocalVariable(string name)
    {
        return MemberQueries.IsLocalVariable(name, localVariables);
    }

    public static bool IsConstantOrEnumValue(string expression)
    {
        // Includes TypeConverter.DefinedConstants; ConvertMethodCall uses this to pass constant
        // by-ref arguments without RefString.
        return MemberQueries.IsDefinedConstantOrEnumValue(expression, localVariables, classVariables, variablesByName, TypeConverter.DefinedConstants);
    }

    public static bool IsBaseClassOf(string baseClassName, string className)
    {
        return TypeConverter.IsBaseClassOf(baseClassName, className);
    }

    public static string GetBaseClassName(string className)
    {
        return TypeConverter.GetBaseClassName(className);
    }

    public static bool IsClassName(string name)
    {
        return TypeConverter.IsClassName(name);
    }

    public static bool IsKnownIdentifier(string expression)
    {
        return MemberQueries.IsKnownIdentifier(expression, localVariables, classVariables, variablesByName, classMethods, methodsByName);
    }

    /// <summary>
    /// Local variables of the scope being converted; they are filed only by RecordMemberDetail with
    /// isLocal set and removed by ClearLocalVariables or RemoveLocalVariables.
    /// </summary>
    private static List<VariableDetail> localVariables = new List<VariableDetail>();
    /// <summary>
    /// Members keyed by qualified class name, or by the global class name for file-level members;
    /// lists keep the order in which members were recorded.
    /// </summary>
    private static Dictionary<string, List<VariableDetail>> classVariables = new Dictionary<string, List<VariableDetail>>();
    /// <summary>
    /// Non-static, non-const members grouped by name, searched when a name follows a dot.
    /// </summary>
    private static KeyedLists<VariableDetail> variablesByName = new KeyedLists<VariableDetail>();
    /// <summary>
    /// Methods keyed by qualified class name, or by the global class name for file-level methods.
    /// </summary>
    private static Dictionary<string, List<MethodDetail>> classMethods = new Dictionary<string, List<MethodDetail>>();
    /// <summary>
    /// Non-static, non-const methods grouped by name; constructors are found here under their class
    /// name.
    /// </summary>
    private static KeyedLists<MethodDetail> methodsByName = new KeyedLists<MethodDetail>();
    /// <summary>
    /// Written by AcquireBaseClassName during a class or struct header and reset at the start of
    /// each AcquireCodeDetailsPass.
    /// </summary>
    private static BaseClassAccessSpecifier classGlobalInheritance = BaseClassAccessSpecifier.NotApplicable;
}
