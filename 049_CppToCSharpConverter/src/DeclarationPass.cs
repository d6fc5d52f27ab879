using System;
using System.Collections.Generic;
using System.Text;

/// <summary>
/// Holds only static methods and declares no fields. All the state it reads or changes is in its
/// arguments (line, lines, insertIndex, extraCode, defaultValues) or in the static helper classes
/// it calls.
/// </summary>
static class DeclarationPass
{
    /// <summary>
    /// Converts one field declaration in place. DeclarationHelpers.ParseFieldDeclaration supplies
    /// the name, type and modifier flags, ConvertDeclaration rewrites the declarator, and the
    /// modifier keywords are then put back. Each modifier is prepended to the trimmed line, so the
    /// last one applied ends up first: a field that is static and const becomes _g1560._g1617, then
    /// _g1560._g1571 or _g1560._g1610, then the type. During the pre-scan the member is recorded;
    /// outside the pre-scan a constructed initializer may be added instead.
    /// </summary>
    internal static void ConvertFieldDeclaration(ref string line, List<string> lines, int lineIndex, ref int insertIndex, string className, string scopeName, out string identifier, string accessModifier, bool isPreScan, bool deferInitializer, out string trailingText)
    {
        string typeName;
        bool isStatic, isConst, isInitOnly, hasError, isVolatile;
        // Besides the out values, this may also rewrite line itself; identifier, typeName and the
        // flags read below all come from here.
        DeclarationHelpers.ParseFieldDeclaration(ref line, className, scopeName, lines, lineIndex, out identifier, out typeName, out trailingText, out isStatic, out isConst, out isInitOnly, out hasError, out isVolatile);
        // If there was an error parsing the declaration, do not do anything:
        if (hasError)
        {
            // Returning here leaves line as DeclarationHelpers.ParseFieldDeclaration left it, with no modifiers added and
            // nothing registered.
            return;
        }

        bool isPointer, isReference, hasArray, isString, isStringArray, isHandle;
        string genericArguments;
        bool hasFixedSize;
        int dimensionCount;
        string arrayBrackets;
        // typeKind is computed once and used twice: it goes to ConvertDeclaration (where the
        // copy-assignment check runs only for ParameterType.ClassicType) and, during the pre-scan,
        // to Statements.RecordMemberDetail.
        ParameterType typeKind = CompilationUnitManager.GetTypeKind(typeName);
        // The final true marks this as a field for DeclarationReader.IsUsedAsArray.
        // ConvertDeclaration rebuilds line from its indent and type, so no modifier survives it,
        // which is why the keywords are prepended again below. For a comma list it also inserts
        // one line per extra declarator after insertIndex, and those lines carry their own
        // modifiers.
        ConvertDeclaration(ref line, identifier, typeName, lines, ref insertIndex, out isPointer, out isReference, out hasArray, out isString, out isStringArray, typeKind, out genericArguments, isConst, isInitOnly, isStatic, isVolatile, out hasFixedSize, out dimensionCount, out isHandle, out arrayBrackets, true);

        if (isVolatile)
        {
            // A volatile double gets a warning and no keyword; every other volatile type gets
            // "volatile " in front. Because the later modifiers are prepended after this,
            // "volatile" ends up after them, right before the type.
            if (typeName == "double")
            {
                // _g823._g838 queues the message and _g823._g844 follows it; the same pair is used
                // for every warning in this class.
                _g823._g838(MessageTypes.Warning, "'volatile' cannot be used on fields of type 'double' in C#:");
                _g823._g844();
            }
            else
            {
                line = StringHelpers.GetIndent(line) + "volatile " + line.Trim();
            }
        }

        if (isConst)
        {
            // An array constant, or a constant where StringHelpers.IndexOf finds no '=', is
            // prefixed with _g1560._g1610; a scalar with an initializer takes _g1560._g1571. For
            // example "const int N = 5;" takes _g1571, while "const int a[3] = {1, 2, 3};" and
            // "const int N;" take _g1610.
            if (hasArray || StringHelpers.IndexOf(line, '=', 0, false) == -1)
            {
                line = StringHelpers.GetIndent(line) + _g1560._g1610 + " " + line.Trim();
            }
            else
            {
                line = StringHelpers.GetIndent(line) + _g1560._g1571 + " " + line.Trim();
            }
        }

        if (isStatic)
        {
            // Prepended after the const keyword, so for "static const int N = 5;" the result
            // starts "_g1617 _g1571 int N = 5;".
            line = StringHelpers.GetIndent(line) + _g1560._g1617 + " " + line.Trim();
        }

        if (isInitOnly)
        {
            // Applied last, so an init-only field's _g1560._g1610 ends up ahead of every other
            // modifier on the line.
            line = StringHelpers.GetIndent(line) + _g1560._g1610 + " " + line.Trim();
        }

        // With no identifier there is nothing to initialize or record; the modifiers above have
        // already been written either way.
        if (identifier.Length != 0)
        {
            // typeName comes from ParseFieldDeclaration, and ConvertDeclaration does not change
            // it. An empty type returns before any initializer or recording.
            if (typeName.Length == 0)
            {
                return;
            }

            bool isPrivate, isProtected;

            // Pointer and reference declarators only have their marks removed. Because of the
            // else-if, they never receive the generated initializer.
            if (isReference || isPointer)
            {
                DeclarationHelpers.RemoveDeclaratorMarks(ref line, identifier, typeName, isReference, isPointer, isString, isStringArray);
            }
            else if (!isPreScan && DeclarationHelpers.NeedsNewInitializer(line, typeName, hasArray, hasFixedSize, isReference, isPointer, isHandle, OutputLanguage.GetDefaultValue(typeName)))
            {
                // The type for the declaration needs an initializer:
                if (isStatic || !deferInitializer)
                {
                    // The trailing ';' and spaces are cut before the initializer is appended. For
                    // example, "Foo f;" with generic arguments "<int>" becomes "Foo f = _g1601
                    // Foo<int>();". A non-static field with deferInitializer set gets nothing
                    // here.
                    line = line.TrimEnd(new char[] { ';', ' ' }) + " = " + _g1560._g1601 + " " + typeName + genericArguments + "();";
                }
            }

            if (isPreScan)
            {
                // Access is found only by comparing accessModifier with _g1560._g1606 and
                // _g1560._g1608; any other value records neither flag.
                isPrivate = accessModifier == _g1560._g1606;
                isProtected = accessModifier == _g1560._g1608;
                // The second argument is false here and true in ConvertLocalDeclaration,
                // ConvertParameters and ConvertForLoop. The template parameter index comes from
                // _g1031.GetTemplateParameterIndex(typeName).
                Statements.RecordMemberDetail(identifier, false, isPrivate, isProtected, className, _g1031.InTemplate, typeName, false, 0, isStatic, isPointer, isHandle, typeKind, isString, hasFixedSize, dimensionCount,
                    false, arrayBrackets, genericArguments, isConst, "", _g1031.GetTemplateParameterIndex(typeName), false, false);
            }
        }
    }

    /// <summary>
    /// Rewrites the first declarator of a declaration into C# and returns what it learned through
    /// the out flags. Steps, in order: strip generic-argument marks, strip handle marks, lift
    /// fixed-size brackets after the type, split a comma list into inserted lines, classify the
    /// first declarator as pointer, array, reference or plain, adjust "= null", then choose between
    /// constructor-call, string and array rewrites. line is rebuilt as indent + typeName +
    /// genericArguments + fixedSize + declarator. The trimmed line is expected to begin with
    /// typeName, since both the '&lt;' test and the declarator split cut typeName.Length characters
    /// from it.
    /// </summary>
    private static void ConvertDeclaration(ref string line, string identifier, string typeName, List<string> lines, ref int insertIndex, out bool isPointer, out bool isReference, out bool hasArray, out bool isString, out bool isStringArray, ParameterType typeKind,
        out string genericArguments, bool isConst, bool isInitOnly, bool isStatic, bool isVolatile, out bool hasFixedSize, out int dimensionCount, out bool isHandle, out string arrayBrackets, bool isField)
    {
        isString = false;

        isStringArray = false;

        arrayBrackets = "";
        // Only a '<' directly after the type name counts, so "vector<int*> v;" has generic
        // arguments but "int a = b < c;" does not.
        if (line.TrimStart(new char[0]).Substring(typeName.Length).StartsWith("<"))
        {
            // Remove '^', '*' and '&' from the generic arguments:
            LineScanner.ExtractGenericArguments(ref line, out genericArguments);
            // Pointer, reference and handle marks are dropped from the extracted text, so "<Foo*>"
            // becomes "<Foo>" and "<Node^>" becomes "<Node>".
            genericArguments = genericArguments.Replace("^", "");
            genericArguments = genericArguments.Replace("*", "");
            genericArguments = genericArguments.Replace("&", "");
        }
        else
        {
            genericArguments = "";
        }

        // The return value records whether a handle mark was found. The flag travels back to the
        // callers, which pass it to DeclarationHelpers.NeedsNewInitializer and
        // Statements.RecordMemberDetail.
        isHandle = DeclarationHelpers.RemoveHandleMarks(ref line, true, false);

        string fixedSize = "";

        // This is the first occurrence of typeName, so a name that repeats the type text earlier
        // in the line would shift the position tested below.
        int typeIndex = line.IndexOf(typeName);

        // Brackets right after the type, as in "int[3][4] grid;", are cut out of line and held in
        // fixedSize. They are written back after the type when the line is rebuilt.
        if (StringHelpers.NextNonSpaceChar(line, typeIndex + typeName.Length) == '[')
        {
            // Ignore the square brackets and text within them, for now:
            int openBracket, closeBracket, bracketLength;
            // The search takes the first '[' on the line, which is the one right after the type,
            // because the test above just found it there.
            openBracket = line.IndexOf('[');
            closeBracket = StringHelpers.GetLastClosingIndex(line, openBracket, ArgumentGrouping.Square);
            bracketLength = 1 + closeBracket - openBracket;
            fixedSize = line.Substring(openBracket, bracketLength);
            line = line.Remove(openBracket, bracketLength);
            // dimensionCount counts "][" joins plus one: "[3][4]" gives 2 and "[8]" gives 1.
            dimensionCount = 1 + StringHelpers.CountOf(fixedSize, "][", false);
            hasFixedSize = true;
        }
        else
        {
            dimensionCount = 0;
            hasFixedSize = false;
        }

        // Get everything on the line before the type declaration starts:
        string indent = StringHelpers.GetIndent(line);

        // The message is queued and conversion carries on, so the pin_ptr text is still rewritten
        // as an ordinary declaration.
        if (typeName == "pin_ptr")
        {
            _g823._g838(MessageTypes.ToDo, "C++/CLI pin_ptr variables are not converted (rewrite using the C# 'fixed' keyword):");
        }

        // There may be multiple declarations on one line;
        // split those up into multiple lines:
        string trimmedLine = line.Trim();

        // The type name and trailing ';' are cut off before splitting, so "int a, b = 2;" gives "
        // a" and " b = 2".
        string[] declarators = StringHelpers.SplitArguments(trimmedLine.TrimEnd(new char[] { ';' }).Substring(typeName.Length), ',');

        // Only a comma list takes this path. Extra declarators become their own lines here, and
        // the rest of this method converts only declarators[0].
        if (declarators.Length > 1)
        {
            // The keywords are built in the order static, _g1560._g1594, _g1560._g1571, volatile,
            // because the inserted lines do not pass through the caller's prefixing.
            string modifiers = "";

            if (isStatic)
            {
                modifiers = _g1560._g1617 + " ";
            }

            if (isInitOnly)
            {
                modifiers = modifiers + _g1560._g1594 + " ";
            }

            if (isConst)
            {
                modifiers = modifiers + _g1560._g1571 + " ";
            }

            if (isVolatile)
            {
                modifiers = modifiers + "volatile ";
            }

            // Split comma-separated declarations into multiple declarations in the code:
            for (int declaratorIndex = 1; declaratorIndex < declarators.Length; declaratorIndex++)
            {
                // insertIndex is advanced before each insert, so the new lines come out in source
                // order and the caller's insertIndex points at the last one inserted.
                insertIndex++;
                string declarator = declarators[declaratorIndex].Trim();

                // Each inserted line repeats the indent, modifiers, type, generic arguments and
                // fixed-size brackets. For "static int a, b;" the new line is indent + "_g1617 int
                // b;".
                string newLine = indent + modifiers + typeName + genericArguments + fixedSize + " " + declarator + ";";
                if (isConst)
                {
                    // A declarator that starts with '^', or already contains the _g1560._g1571
                    // word, has the const keyword removed from its inserted line again.
                    if (declarator.StartsWith("^") || StringHelpers.IndexOfWord(declarator, _g1560._g1571, 0, false, true) > -1)
                    {
                        StringHelpers.ReplaceWord(ref newLine, _g1560._g1571 + " ", "", false, false, true);
                    }
                }

                lines.Insert(insertIndex, newLine);
            }
        }

        // Only trailing white space is trimmed, so a leading " *" or " &" is still there for the
        // classification below.
        string declaration = declarators[0].TrimEnd(new char[0]);

        // Handle a double pointer:
        bool isDoublePointer;
        // "**" goes to DeclarationHelpers.DoublePointerToArray. isDoublePointer later turns commas
        // in the extracted bracket text into "][".
        if (declaration.TrimStart(new char[0]).StartsWith("**"))
        {
            isDoublePointer = true;
            declaration = DeclarationHelpers.DoublePointerToArray(declaration);
        }
        else
        {
            isDoublePointer = false;
        }

        // Determine whether the declaration declares an array that is used as a pointer:
        bool declaresArray = false;
        string pointerPrefix;
        // Spaces are removed before the "**" test, so "* *p" counts as a double pointer and is
        // left out of this single-pointer branch.
        if (declaration.TrimStart(new char[0]).StartsWith("*") && !declaration.TrimStart(new char[0]).Replace(" ", "").StartsWith("**"))
        {
            // Brackets only count when they come before any '=', so "*p = a[0]" does not count as
            // an array declarator but "*p[4]" does.
            int assignIndex = declaration.IndexOf('=');
            bool hasBracket;
            if (assignIndex == -1)
            {
                hasBracket = declaration.Contains("[");
            }
            else
            {
                // Make sure '[' occurs before '=':
                hasBracket = declaration.LastIndexOf('[', assignIndex) > -1;
            }

            // A pointer of a non-string type that DeclarationReader.IsUsedAsArray reports in use as an array becomes
            // an array declaration. The '*' is dropped here and "[]" is added further down.
            if (!hasBracket && StringHelpers.IndexOf(typeName, "string", 0) == -1 && DeclarationReader.IsUsedAsArray(identifier, lines, insertIndex, typeName, line, isField))
            {
                pointerPrefix = "";
                isPointer = false;
                // Only the '*' and the spaces are dropped; the "[]" is added at the '=' or at the
                // end further down, where declaresArray is tested.
                declaration = declaration.TrimStart(new char[] { '*', ' ' });
                declaresArray = true;
            }
            else if (DeclarationReader.HasPointerArithmetic(identifier, lines, insertIndex))
            {
                pointerPrefix = "";
                // The '*' stays in declaration because nothing trims it, while isPointer is false.
                // As a result neither caller passes this declarator to
                // DeclarationHelpers.RemoveDeclaratorMarks.
                isPointer = false;

                _g823._g838(MessageTypes.ToDo, "Pointer arithmetic is detected on this variable, so pointers on this variable are left unchanged.");
            }
            else
            {
                string withoutPointer = declaration.TrimStart(new char[] { '*', ' ' });
                // pointerPrefix is the exact run of stars and spaces that was removed. " *p" gives
                // " *" and "*p" gives "*"; the spacing branches below depend on which form it has.
                pointerPrefix = declaration.Substring(0, declaration.Length - withoutPointer.Length);
                isPointer = true;
                declaration = withoutPointer;
            }

            // Set once for every pointer branch above, because none of them is a reference.
            isReference = false;
        }
        else if (declaration.TrimStart(new char[0]).StartsWith("&"))
        {
            // C# does not have an equivalent for C++ references:
            string withoutReference = declaration.TrimStart(new char[] { '&', ' ' });
            // The '&' is written back before the name when the line is rebuilt, and isReference is
            // what both callers pass to DeclarationHelpers.RemoveDeclaratorMarks.
            pointerPrefix = "";
            // The reference is kept as data: isReference makes the rebuild put " &" before the
            // name and makes the callers strip it through
            // DeclarationHelpers.RemoveDeclaratorMarks.
            isPointer = false;
            isReference = true;
            declaration = withoutReference;
        }
        else if (declaration.TrimStart(new char[0]).StartsWith("%"))
        {
            // C# does not have an equivalent for C++/CLI tracking references:
            string withoutTracking = declaration.TrimStart(new char[] { '%', ' ' });
            // A tracking reference leaves no trace: the '%' is gone and no flag is set, so the
            // line is rebuilt as a plain declaration.
            pointerPrefix = "";
            isPointer = false;
            isReference = false;
            declaration = withoutTracking;
        }
        else
        {
            pointerPrefix = "";
            isPointer = false;
            isReference = false;
            // Plain declarators only lose their leading white space, which the rebuild replaces
            // with a single space.
            declaration = declaration.TrimStart(new char[0]);
        }

        // An initialization of "null" becomes "0" for numeric types:
        if (declaration.EndsWith("= null"))
        {
            // The text has to end exactly in "= null". The null becomes "0" only for integer types
            // other than equivalenttype.SByte and for Double, Float and Decimal; "int n = null"
            // becomes "int n = 0".
            equivalenttype primitiveType = BasicTypeInfo.GetBasicType(typeName);
            if ((BasicTypeInfo.IsIntegerType(primitiveType) && primitiveType != equivalenttype.SByte) || primitiveType == equivalenttype.Double || primitiveType == equivalenttype.Float || primitiveType == equivalenttype.Decimal)
            {
                declaration = declaration.Substring(0, declaration.Length - "= null".Length) + "= 0";
            }
        }

        // equalsIndex is taken after the pointer marks were stripped, and every later branch
        // measures from it; it is recomputed only after the "[] " insertion.
        int equalsIndex = StringHelpers.IndexOf(declaration, '=', 0, false);

        if (declaresArray)
        {
            if (equalsIndex > -1)
            {
                // The brackets go right before '=', so "p = buf" becomes "p [] = buf", and the '='
                // position is taken again because it moved three places to the right.
                declaration = declaration.Insert(equalsIndex, "[] ");
                equalsIndex = StringHelpers.IndexOf(declaration, '=', 0, false);
            }
            else
            {
                // Without an initializer the brackets are appended: "p" becomes "p[]".
                declaration = declaration + "[]";
            }
        }

        // Copy-assignment detection needs a non-pointer ParameterType.ClassicType declarator with
        // an initializer; pointers and other type kinds keep their "=" text.
        if (!isPointer && equalsIndex > -1 && typeKind == ParameterType.ClassicType)
        {
            string initialValue = declaration.Substring(equalsIndex + 1).TrimStart(new char[0]).TrimEnd(new char[] { ';', ' ' });
            // This needs the MiscOptions.DetectCopyAssignment switch, an initial value that CodeHelpers.IsQualifiedName accepts, and
            // a derived type equal to typeName. The value is then wrapped in an explicit
            // construction and a warning is logged.
            if (MiscOptions.DetectCopyAssignment && CodeHelpers.IsQualifiedName(initialValue) && StringHelpers.GetShortTypeName(BasicTypeInfo.GetExpressionType(initialValue)) == typeName)
            {
                // For example, with a Point value a, "b = a" becomes "b = new Point(a)". The
                // keyword here is the literal "new", not _g1560._g1601.
                declaration = declaration.Substring(0, equalsIndex).TrimEnd(new char[0]) + " = new " + typeName + genericArguments + "(" + initialValue + ")";

                _g823._g838(MessageTypes.Warning, DeclarationHelpers.CopyConstructorWarning);
                _g823._g844();
            }
        }

        // Handle brace initializers:
        if (equalsIndex > -1 && StringHelpers.NextNonSpaceChar(declaration, equalsIndex + 1) == '{')
        {
            // ExpressionConverter._g153 receives the '=' position along with the type, generic
            // arguments and fixed-size text, and rewrites the declarator in place.
            ExpressionConverter._g153(ref declaration, equalsIndex, typeName, genericArguments, fixedSize);
        }

        // From here on line holds only indent, type, generic arguments and fixed-size brackets.
        // Every branch below appends its separator and the declarator to it.
        line = indent + typeName + genericArguments + fixedSize;

        string arraySize = "";

        // True when the text after '=', passed through StringHelpers._g1241, trims to typeName.
        // Together with the test below, this lets "Foo f = Foo(1)" take the same path as "Foo
        // f(1)".
        bool initializesSameType = equalsIndex > -1 && StringHelpers._g1241(declaration.Substring(equalsIndex + 1)).Trim() == typeName;
        if (initializesSameType && declaration.EndsWith(">"))
        {
            // The opening '<' of the trailing generic list is found, and the text between '=' and
            // it must match typeName before "()" is appended.
            int angleIndex = StringHelpers.GetOpeningIndex(declaration, declaration.Length - 1, ArgumentGrouping.Angle);
            if (angleIndex > -1 && declaration.Substring(equalsIndex + 1, angleIndex - equalsIndex - 1).Trim() == typeName)
            {
                // e.g. vector<int> listSum = vector<int>
                declaration = declaration + "()";
            }
        }

        // Only declarators ending in ')' can be C++ direct initialization or a call; everything
        // else goes to the string and array branch.
        if (declaration.EndsWith(")"))
        {
            // The declaration may be a conversion or a call to a constructor, static function or delegate:
            int parenIndex = declaration.IndexOf('(');

            bool isWholeCall;
            if (parenIndex > -1)
            {
                // The call must span the whole rest of the declarator: "f(1, 2)" qualifies, but "x
                // = f(a) + g(b)" does not, because its first '(' closes before the end.
                isWholeCall = StringHelpers.GetClosingIndex(declaration, parenIndex, ArgumentGrouping.Round) == declaration.Length - 1;
            }
            else
            {
                isWholeCall = false;
            }

            // The constructor-call rewrite applies to "Foo f(1, 2)" (no '=') and to "Foo f =
            // Foo(1, 2)". Any other call-ending initializer is kept as written in the branch
            // further down.
            if (isWholeCall && (equalsIndex == -1 || initializesSameType))
            {
                // If there's no type, it's a function call or possibly a constructor call:
                DeclarationHelpers.ExtractArrayBrackets(ref declaration, out arraySize, out arrayBrackets);

                // DeclarationHelpers.ExtractArrayBrackets may change declaration, so the '(' is searched again.
                parenIndex = declaration.IndexOf('(');
                // With no '(' left after the brackets were extracted, the declarator is appended
                // as written with the usual separator.
                if (parenIndex > -1)
                {
                    string arguments = StringHelpers.GetInnerText(declaration, parenIndex, ArgumentGrouping.Round).Trim();

                    // The separator between type and name depends on what was stripped: array
                    // brackets, the pointer run (with a space added when the run has none), " &"
                    // for a reference, or one space.
                    if (arrayBrackets.Length > 0)
                    {
                        line = line + pointerPrefix + arrayBrackets + " ";
                    }
                    else if (isPointer)
                    {
                        // A prefix such as " *" already contains a space, so "int" + " *" + "p"
                        // gives "int *p"; a bare "*" gets one, so "int*p" becomes "int* p".
                        if (pointerPrefix.IndexOf(' ') > -1)
                        {
                            line = line + pointerPrefix;
                        }
                        else
                        {
                            line = line + pointerPrefix + " ";
                        }
                    }
                    else if (isReference)
                    {
                        line = line + " &";
                    }
                    else
                    {
                        line = line + " ";
                    }

                    string[] argumentList = StringHelpers.SplitArguments(arguments, ',');

                    // A single argument to a basic value type is a conversion, not a construction:
                    // "int n(5)" becomes "int n = 5".
                    if (arraySize.Length == 0 && BasicTypeInfo.IsBasicValueType(typeName) && argumentList.Length == 1)
                    {
                        // Primitive types: the constructor call is an explicit conversion in C++.
                        if (arguments.Length == 0)
                        {
                            // For "int n()" the argument text is empty and the name is given "=
                            // 0".
                            line = line + identifier + " = 0";
                        }
                        else if (arguments.StartsWith("{"))
                        {
                            // It's an initializer:
                            string initializer = identifier + " = " + arguments;
                            int initializerEquals = initializer.IndexOf('=');
                            // The identifier, " = " and the braces are assembled first so that
                            // ExpressionConverter._g153 sees an ordinary "name = {…}" declarator
                            // and finds the '=' in it.
                            ExpressionConverter._g153(ref initializer, initializerEquals, typeName, genericArguments, fixedSize);
                            line = line + initializer;
                        }
                        else
                        {
                            line = line + identifier + " = " + arguments;
                        }
                    }
                    else
                    {
                        bool converted = false;

                        // Only a string with exactly three arguments is considered here; other
                        // string constructions fall through to the general construction below.
                        if (typeName == "string" && argumentList.Length == 3)
                        {
                            // C# string has a (char[], int, int) constructor. A three-argument
                            // string whose source is of unknown, string or DeclarationHelpers.CharTypeName type
                            // therefore takes the source's ToCharArray(): "string s(buf, 0, n)"
                            // passes "buf.ToCharArray(), 0, n".
                            string sourceType = BasicTypeInfo.GetExpressionType(argumentList[0].Trim());

                            // Special case: conversion from a C string:
                            if (sourceType.Length == 0 || sourceType == "string" || sourceType == DeclarationHelpers.CharTypeName)
                            {
                                converted = true;

                                string charArguments = argumentList[0].Trim() + ".ToCharArray(), " + argumentList[1].Trim() + ", " + argumentList[2].Trim();

                                line = line + identifier + " = " + _g1560._g1601 + " " + typeName + arraySize + "(" + charArguments + ")";
                            }
                        }
                        else if (typeName == "var" && argumentList.Length == 1)
                        {
                            converted = true;
                            // A var declaration cannot be constructed by type, so "var x(y)"
                            // simply becomes "var x = y".
                            line = line + identifier + " = " + arguments;
                        }

                        if (!converted)
                        {
                            // Convert function call or constructor call:
                            line = line + identifier + " = " + _g1560._g1601 + " " + typeName + genericArguments + arraySize + "(" + arguments + ")";
                        }
                    }
                }
                else if (arrayBrackets.Length > 0)
                {
                    // Reached when DeclarationHelpers.ExtractArrayBrackets removed the only '(';
                    // the declarator text is still appended whole.
                    line = line + pointerPrefix + arrayBrackets + " " + declaration.Trim();
                }
                else if (isPointer)
                {
                    if (pointerPrefix.IndexOf(' ') > -1)
                    {
                        line = line + pointerPrefix + declaration.Trim();
                    }
                    else
                    {
                        line = line + pointerPrefix + " " + declaration.Trim();
                    }
                }
                else if (isReference)
                {
                    line = line + " &" + declaration.Trim();
                }
                else
                {
                    line = line + " " + declaration.Trim();
                }
            }
            else
            {
                // A call-ending initializer that is not a matching construction, such as "Foo f =
                // make(1)", only has its array brackets lifted before being appended.
                DeclarationHelpers.ExtractArrayBrackets(ref declaration, out arraySize, out arrayBrackets);
                if (arrayBrackets.Length > 0)
                {
                    line = line + pointerPrefix + arrayBrackets + " " + declaration.Trim();
                }
                else if (isPointer)
                {
                    if (pointerPrefix.IndexOf(' ') > -1)
                    {
                        line = line + pointerPrefix + declaration.Trim();
                    }
                    else
                    {
                        line = line + pointerPrefix + " " + declaration.Trim();
                    }
                }
                else if (isReference)
                {
                    line = line + " &" + declaration.Trim();
                }
                else
                {
                    line = line + " " + declaration.Trim();
                }
            }
        }
        else
        {
            // The declaration is not a call to a constructor or to a static function.
            // Sort out string initialization (also works for character array declarations):
            bool isCharString = false, isCharPointer = false;

            // Array brackets are lifted here too, and arraySize and arrayBrackets decide the
            // string and array cases below.
            DeclarationHelpers.ExtractArrayBrackets(ref declaration, out arraySize, out arrayBrackets);

            if (isDoublePointer)
            {
                // After a double pointer, comma-separated dimensions become jagged ones, so "[,]"
                // becomes "[][]" in both the size and the brackets.
                arraySize = arraySize.Replace(",", "][");
                arrayBrackets = arrayBrackets.Replace(",", "][");
            }

            // Remove the pointer character in pointer array declarations:
            if (isPointer && arraySize.Length == 0 && arrayBrackets.Length > 0)
            {
                pointerPrefix = "";

                if (equalsIndex > -1)
                {
                    // The three spacings of "Foo *[" are first normalized to "Foo*[" so that the
                    // last replacement can turn "_g1601 Foo*[" into "_g1601 Foo[" inside the
                    // initializer.
                    StringHelpers.ReplaceAll(ref declaration, typeName + " *[", typeName + "*[", false);
                    StringHelpers.ReplaceAll(ref declaration, typeName + " * [", typeName + "*[", false);
                    StringHelpers.ReplaceAll(ref declaration, typeName + "* [", typeName + "*[", false);
                    StringHelpers.ReplaceAll(ref declaration, _g1560._g1601 + " " + typeName + "*[", _g1560._g1601 + " " + typeName + "[", false);
                }
            }

            bool hasInitializer;

            // hasInitializer uses equalsIndex from before the brackets were extracted. That is
            // enough for a yes-or-no test, but equalsIndex is no longer a valid position in
            // declaration at this point.
            if (equalsIndex > -1)
            {
                hasInitializer = true;
            }
            else
            {
                hasInitializer = false;
            }

            string stringArrayBrackets = "", charArraySize = "";
            // Only the type named by DeclarationHelpers.CharTypeName gets string handling. Every
            // other type skips to the array and pointer branches below.
            if (typeName == DeclarationHelpers.CharTypeName)
            {
                if (arrayBrackets.Length == 0)
                {
                    if (isPointer)
                    {
                        // A bare char pointer with no brackets becomes a string declaration
                        // through isCharPointer.
                        isCharPointer = true;
                    }
                }
                else
                {
                    // Spaces are removed before matching, so "names[] = { \"a\", \"b\" }" is found
                    // by the text "={\"" and becomes a string array.
                    if (declaration.Replace(" ", "").IndexOf("={\"") > -1)
                    {
                        // e.g. char* names[] = { "words" }; becomes a string array:
                        isStringArray = true;
                        stringArrayBrackets = "[]";
                    }
                    else if (declaration.Replace(" ", "").IndexOf("={'") > -1)
                    {
                        // Convert e.g. char text[3] = {'a', 'b', 'c'} to a string literal:
                        equalsIndex = StringHelpers.IndexOf(declaration, '=', 0, false);

                        // braceOpen is searched from the freshly computed '=', so a '{' inside the
                        // array size cannot be mistaken for the initializer.
                        int braceOpen = declaration.IndexOf('{', equalsIndex);
                        int braceClose = StringHelpers.GetClosingIndex(declaration, braceOpen, ArgumentGrouping.Curly);
                        string characters = StringHelpers.GetInnerText(declaration, braceOpen, ArgumentGrouping.Curly);

                        int separatorIndex = -1;
                        int quoteCount = 0, previousIndex = 0;
                        // Each "','" is a separator only after an odd running count of quotes, and
                        // then a space goes after the comma. For example "'a','b'" becomes "'a',
                        // 'b'", while a ',' literal such as "','" at the start is left alone
                        // because the count before it is even.
                        while ((separatorIndex = characters.IndexOf("','", separatorIndex + 1)) > -1)
                        {
                            quoteCount = quoteCount + StringHelpers.CountOf(characters.Substring(previousIndex, separatorIndex - previousIndex), '\'', false);

                            if (quoteCount % 2 != 0)
                            {
                                characters = characters.Insert(separatorIndex + 2, " ");
                            }

                            previousIndex = separatorIndex;
                        }

                        // Each element is trimmed and loses its first and last character, the
                        // quotes; a final '\0' element is skipped. So {'h', 'i', '\0'} becomes the
                        // literal "hi".
                        string[] characterList = StringHelpers.SplitArguments(characters, ',');
                        string literal = "\"";

                        for (int charIndex = 0; charIndex < characterList.Length; charIndex++)
                        {
                            if (charIndex == characterList.Length - 1 && characterList[charIndex].Trim() == "'\\0'")
                            {
                                // Ignore the terminating null character:
                                continue;
                            }
                            literal = literal + characterList[charIndex].Trim().Substring(1, characterList[charIndex].Trim().Length - 2);
                        }
                        literal = literal + "\"";

                        // The whole brace list, including both braces, is replaced by the quoted
                        // literal.
                        StringHelpers.ReplaceRange(ref declaration, braceOpen, 1 + braceClose - braceOpen, literal);

                        isCharString = true;
                    }
                    else if (declaration.Replace(" ", "").IndexOf("=\"") > -1)
                    {
                        // Explicit string declaration:
                        isCharString = true;
                    }
                    else if (isPointer)
                    {
                        // Multi-dimensional char arrays map to string arrays:
                        isStringArray = true;
                        // The rank counts "][" joins, and the string array keeps one bracket pair
                        // per rank: "[3]" gives "[]" and "[3][10]" gives "[][]".
                        int rank = 1 + StringHelpers.CountOf(arrayBrackets, "][", false);
                        if (rank == 1)
                        {
                            stringArrayBrackets = "[]";
                        }
                        else
                        {
                            stringArrayBrackets = "[" + StringHelpers.Repeat(rank - 1, "][") + "]";
                        }
                    }
                    else
                    {
                        // A non-pointer array of DeclarationHelpers.CharTypeName with more than one dimension stays an
                        // array of that type.
                        int dimensions = 1 + StringHelpers.CountOf(arrayBrackets, ',', false);
                        if (dimensions <= 1)
                        {
                            isCharString = true;

                            // A char array without initializer becomes a string created from a char array:
                            if (declaration.IndexOf('=') == -1 && arraySize.Length > 0)
                            {
                                charArraySize = arraySize;
                            }
                        }
                    }

                    if (isCharString)
                    {
                        // Strings are not arrays, so strip off the array parts:
                        arrayBrackets = "";
                        arraySize = "";
                    }
                }
            }

            bool isStringType;
            if (isCharString || isCharPointer)
            {
                isStringType = true;
            }
            else
            {
                isStringType = false;
            }
            isString = isStringType;
            if (isString)
            {
                // Replace the C++ char type with the .NET string type:
                StringHelpers.ReplaceWord(ref line, DeclarationHelpers.CharTypeName, "string", false, false, true);
                // ExpressionConverter.ZeroToNull is applied to the declarator only on this string path.
                ExpressionConverter.ZeroToNull(ref declaration);

                // The string branch is checked before the array branch, so a char array already
                // turned into a string never gets brackets.
                line = line + " " + declaration.Trim();
            }
            else if (isStringArray)
            {
                // Special case for string arrays:
                StringHelpers.ReplaceWord(ref line, DeclarationHelpers.CharTypeName, "string" + stringArrayBrackets, false, false, true);

                line = line + " " + declaration.Trim();
            }
            else if (arrayBrackets.Length > 0)
            {
                // Spaces are removed before the test, so "= { 1, 2 }" counts as a brace list.
                if (declaration.Replace(" ", "").IndexOf("={") > -1)
                {
                    string defaultValue;
                    // The default is "0" for types BasicTypeInfo.IsIntegerType accepts and _g1560._g1602 for
                    // others; either goes with arraySize to DeclarationHelpers._g947.
                    if (BasicTypeInfo.IsIntegerType(typeName))
                    {
                        defaultValue = "0";
                    }
                    else
                    {
                        defaultValue = _g1560._g1602;
                    }

                    // DeclarationHelpers._g947 receives the declarator, the array size and the
                    // default value chosen above.
                    DeclarationHelpers._g947(ref declaration, arraySize, defaultValue);
                }

                line = line + arrayBrackets + " " + declaration.Trim();
            }
            else if (isPointer)
            {
                if (pointerPrefix.IndexOf(' ') > -1)
                {
                    line = line + pointerPrefix + declaration.Trim();
                }
                else
                {
                    line = line + pointerPrefix + " " + declaration.Trim();
                }
            }
            else if (isReference)
            {
                line = line + " &" + declaration.Trim();
            }
            else
            {
                line = line + " " + declaration.Trim();
            }

            // Only declarators without an initializer get an implicit allocation. A string that
            // came from a sized char array takes priority over the plain array case.
            if (!hasInitializer)
            {
                // Allow for an array in which the initialization is implicit in C++:
                if (charArraySize.Length > 0)
                {
                    line = line + " = new string(new char" + charArraySize + ")";
                }
                else if (arraySize.Length > 0)
                {
                    if (isString || isStringArray)
                    {
                        // "char* names[3];" takes this branch and gains " = _g1601 string[3]".
                        line = line + " = " + _g1560._g1601 + " string" + arraySize;
                    }
                    else
                    {
                        // For example "int a[5];" gains " = " + _g1560._g1601 + " int[5]" after
                        // its declarator.
                        line = line + " = " + _g1560._g1601 + " " + typeName + arraySize;
                    }
                }
            }
        }

        // hasArray reflects the bracket text of the last branch taken, so a char array converted
        // to a string reports false.
        hasArray = arrayBrackets.Length > 0;
        // The ';' is added only when _g823._g843 ends with one; every branch above built line
        // without it.
        if (_g823._g843.EndsWith(";"))
        {
            line = line + ";";
        }

        // Escape type names that are C# keywords:
        if (KeywordCheck.IsCSharpKeyword(typeName) && !BasicTypeInfo.IsBasicType(typeName) && typeName != "var")
        {
            StringHelpers.ReplaceWord(ref line, typeName, "@" + typeName, false, false, true);
        }
    }

    /// <summary>
    /// Converts a local declaration. The C++ type is read with
    /// DeclarationReader.GetDeclarationType, the declarator goes through ConvertDeclaration with
    /// isField false and no static or init-only flags, and the variable is recorded at
    /// nestingLevel. When addInitializer is set, class types get a constructed initializer and
    /// strings get "". An identifier of "" tells the caller that no declaration was found.
    /// </summary>
    internal static void ConvertLocalDeclaration(ref string line, List<string> lines, ref int insertIndex, bool addInitializer, int nestingLevel, out string identifier)
    {
        bool isConst, isVolatile;
        // This yields the const and volatile flags and may rewrite line; any keyword it leaves is
        // handled below.
        DeclarationHelpers.ParseLocalDeclaration(ref line, out isConst, out isVolatile);
        // 'auto' declarations not matched by DeclarationHelpers.ParseLocalDeclaration:
        if (line.TrimStart(new char[0]).StartsWith(_g1560._g1565 + " "))
        {
            // A leading _g1560._g1565 word that is still there becomes "var", so the type lookup
            // below sees "var" as the type.
            StringHelpers.ReplaceWord(ref line, _g1560._g1565, "var", false, false, true);
        }

        bool keepType;
        // keepType tells whether the declared type is used as it stands or is mapped through
        // DeclarationReader._g208 below.
        string declaredType = DeclarationReader.GetDeclarationType(line, out keepType);

        if (declaredType.Length == 0)
        {
            // Returning here leaves line as ParseLocalDeclaration left it, and nothing is
            // recorded.
            identifier = "";
            return;
        }

        string remainder;

        // The name after the type is taken from line before ConvertDeclaration rewrites it;
        // remainder is not used further.
        identifier = DeclarationReader.GetNameAfterType(line, declaredType, out remainder);

        string typeName;
        if (keepType)
        {
            typeName = declaredType;
        }
        else
        {
            typeName = DeclarationReader._g208(declaredType);
        }

        bool isPointer, isReference, hasArray, isString, isStringArray, isHandle;
        string genericArguments;
        bool hasFixedSize;
        int dimensionCount;
        string arrayBrackets;
        ParameterType typeKind = CompilationUnitManager.GetTypeKind(typeName);
        // isInitOnly and isStatic are false and isField is false. Extra declarators still produce
        // inserted lines at insertIndex, as they do for fields.
        ConvertDeclaration(ref line, identifier, typeName, lines, ref insertIndex, out isPointer, out isReference, out hasArray, out isString, out isStringArray, typeKind, out genericArguments, isConst, false, false, isVolatile, out hasFixedSize, out dimensionCount, out isHandle, out arrayBrackets, false);

        if (identifier.Length != 0 && typeName.Length != 0)
        {
            if (isReference || isPointer)
            {
                DeclarationHelpers.RemoveDeclaratorMarks(ref line, identifier, typeName, isReference, isPointer, isString, isStringArray);
            }
            else if (addInitializer && DeclarationHelpers.NeedsNewInitializer(line, typeName, hasArray, hasFixedSize, isReference, isPointer, isHandle, OutputLanguage.GetDefaultValue(typeName)))
            {
                // The ';' is trimmed before the initializer is added, so "Foo f;" becomes "Foo f =
                // _g1601 Foo();".
                line = line.TrimEnd(new char[] { ';', ' ' }) + " = " + _g1560._g1601 + " " + typeName + genericArguments + "();";
            }
            else if (addInitializer && typeName == "string" && StringHelpers.IndexOf(line, '=', 0, true) == -1 && StringHelpers.IndexOf(line, '(', 0, true) == -1)
            {
                // A C++ string is constructed empty, where C# leaves the variable unassigned.
                line = line.TrimEnd(new char[] { ';', ' ' }) + " = \"\";";
            }

            // Locals are always recorded with an empty initializer text.
            string initializerText = "";

            // Unlike fields, locals are recorded outside the pre-scan too, with the nesting level
            // so the scope of the name is known.
            Statements.RecordMemberDetail(identifier, true, false, false, "", false, typeName, false, nestingLevel, false, isPointer, isHandle, typeKind, isString, hasFixedSize, dimensionCount, false, arrayBrackets, genericArguments, isConst, initializerText, _g1031.GetTemplateParameterIndex(typeName), false, false);
        }

        if (isVolatile)
        {
            // C# has no volatile locals, so only the warning is issued and no keyword is written.
            _g823._g838(MessageTypes.Warning, "'volatile' cannot be used on local variables in C#:");
            _g823._g844();
        }

        if (isConst && !hasArray)
        {
            // Prepended after ConvertDeclaration has rebuilt the line, so "const int n = 3;" ends
            // as _g1560._g1571 + " int n = 3;". Arrays keep no const keyword.
            line = StringHelpers.GetIndent(line) + _g1560._g1571 + " " + line.Trim();
        }
    }

    /// <summary>
    /// Convert a property declaration to a C# property:
    /// </summary>
    internal static void ConvertProperty(string line, string modifiers, StringBuilder extraCode, bool isInterface)
    {
        // The result is only appended to extraCode; line is a value parameter, so with a null
        // extraCode the converted text is dropped.
        bool isStatic;

        if (line.TrimStart(new char[0]).StartsWith(_g1560._g1617 + " "))
        {
            isStatic = true;
            // The static keyword is removed before the property keyword is cut off, so the
            // Substring below starts at the right place.
            StringHelpers.ReplaceWord(ref line, _g1560._g1617 + " ", "", false, false, true);
        }
        else
        {
            isStatic = false;
        }

        // Remove the 'property' keyword:
        string declaration = line.Trim().Substring(_g1560._g1607.Length);

        // Split up the type and property name:
        string withoutSemicolon = declaration.TrimEnd(new char[] { ';' });
        // StringHelpers._g1241 supplies the type and the last word supplies the property name, so
        // "_g1607 int Count;" gives type "int" and name "Count".
        string typeName = StringHelpers._g1241(withoutSemicolon);
        string propertyName = StringHelpers.GetLastWord(withoutSemicolon);

        string genericArguments = "";
        int searchStart;
        // Generic arguments run from the first '<' to its matching close. The bracket search then
        // starts from that close, so brackets inside the generic list are skipped.
        int angleIndex = line.IndexOf('<');
        if (angleIndex > -1)
        {
            int closeAngle = StringHelpers.GetTemplateClosingIndex(line, angleIndex);

            if (closeAngle > -1)
            {
                genericArguments = line.Substring(angleIndex, 1 + closeAngle - angleIndex);
            }
            searchStart = closeAngle;
        }
        else
        {
            searchStart = 0;
        }

        string arrayBrackets = "";
        // Array brackets on the property are copied into every form of the output. The line's
        // original bracket text is kept as it is.
        int bracketIndex = line.IndexOf('[', searchStart);

        if (bracketIndex > -1)
        {
            int closeBracket = StringHelpers.GetClosingIndex(line, bracketIndex, ArgumentGrouping.Square);
            if (closeBracket > -1)
            {
                arrayBrackets = line.Substring(bracketIndex, 1 + closeBracket - bracketIndex);
            }
        }

        string indent = StringHelpers.GetIndent(line);
        string result;

        if (isInterface)
        {
            // Interface members get a bare accessor list, with no modifiers and no backing field.
            result = indent + typeName + genericArguments + arrayBrackets + " " + propertyName + " {get; set;}";
        }
        else if (_g19._g35)
        {
            // When _g19._g35 is set, the class member is an auto-property carrying the modifiers
            // and the static keyword.
            result = indent + modifiers + " " + (isStatic ? _g1560._g1617 + " " : "") + typeName + genericArguments + arrayBrackets + " " + propertyName + " {get; set;}";
        }
        else
        {
            // Add a backing field and a property that uses it:
            string fieldName = "_" + propertyName;

            // The backing field is named with a leading underscore and uses _g1560._g1606, so
            // "Count" gets field "_Count" declared just before the property.
            result = indent + _g1560._g1606 + " " + (isStatic ? _g1560._g1617 + " " : "") + typeName + genericArguments + arrayBrackets + " " + fieldName + ";";

            if (modifiers.Length > 0)
            {
                result = result + StringHelpers.NewLine + indent + modifiers + " " + (isStatic ? _g1560._g1617 + " " : "") + typeName + genericArguments + arrayBrackets + " " + propertyName;
            }
            else
            {
                result = result + StringHelpers.NewLine + indent + (isStatic ? _g1560._g1617 + " " : "") + typeName + genericArguments + arrayBrackets + " " + propertyName;
            }

            result = result + StringHelpers.NewLine + indent + "{";
            // The body is a getter that returns the field and a setter that assigns _g1560._g1629
            // to it, each one CodeHelpers.Indent deeper than the property line.
            result = result + StringHelpers.NewLine + CodeHelpers.Indent + indent + _g1560._g1589;
            result = result + StringHelpers.NewLine + CodeHelpers.Indent + indent + "{";
            result = result + StringHelpers.NewLine + CodeHelpers.Indent + CodeHelpers.Indent + indent + _g1560._g1614 + " " + fieldName + ";";
            result = result + StringHelpers.NewLine + CodeHelpers.Indent + indent + "}";
            result = result + StringHelpers.NewLine + CodeHelpers.Indent + indent + _g1560._g1616;
            result = result + StringHelpers.NewLine + CodeHelpers.Indent + indent + "{";
            result = result + StringHelpers.NewLine + CodeHelpers.Indent + CodeHelpers.Indent + indent + fieldName + " = " + _g1560._g1629 + ";";
            result = result + StringHelpers.NewLine + CodeHelpers.Indent + indent + "}";
            result = result + StringHelpers.NewLine + indent + "}";
        }

        if (extraCode != null)
        {
            // A new line goes before the result, so consecutive properties appended to extraCode
            // stay on separate lines.
            extraCode.Append(StringHelpers.NewLine + result);
        }
    }

    /// <summary>
    /// Strips handle marks and passes the line through DeclarationHelpers._g956. If a '=' comes
    /// before the first "::", everything from the '=' on is cut. For example "virtual void F() =
    /// I::F;" becomes "void F();" once the _g1560._g1630 and _g1560._g1615 words are removed.
    /// </summary>
    internal static void _g1501(ref string line)
    {
        DeclarationHelpers.RemoveHandleMarks(ref line, true, false);
        bool found;
        // found is not read again in this method.
        DeclarationHelpers._g956(ref line, 0, out found);

        int scopeIndex = line.IndexOf("::");

        if (scopeIndex > -1)
        {
            // LastIndexOf searches backward from the "::", so only a '=' before it is found; when
            // there is none, nothing is cut and the words stay.
            int assignIndex = line.LastIndexOf('=', scopeIndex);
            if (assignIndex > -1)
            {
                // Remove everything following the '=':
                line = line.Substring(0, assignIndex).TrimEnd(new char[0]) + ";";

                StringHelpers.ReplaceWord(ref line, _g1560._g1630 + " ", "", false);
                StringHelpers.ReplaceWord(ref line, _g1560._g1615 + " ", "", false);
            }
        }
    }

    /// <summary>
    /// Converts a method header in line. It normalizes modifiers and return type, removes throw
    /// clauses and extern "C" markers, and converts the parameter list through ConvertParameters.
    /// It then handles explicit interface implementations (possibly adding wrapper methods to
    /// extraCode) and constructor initializers. It also finds the return type by looking at the
    /// character before the method name. In the pre-scan it records the method through
    /// Statements.RecordMethodDetail. lineIndex and insertIndex are ref because initializer
    /// handling and function pointer parameters insert lines.
    /// </summary>
    internal static void ConvertMethodHeader(ref string line, List<string> lines, ref int lineIndex, ref int insertIndex, StringBuilder extraCode, string
        methodName, bool isIndexer, out bool hasParamArray, List<string> defaultValues, string className, List<string> baseClassNames, bool isPrototype, bool omitThisQualifier, string genericParameters, string
        genericConstraints, out bool returnsArray, out bool isExplicitImplementation, bool isOperator, Dictionary<string, FunctionPointerSignature>
        functionPointers, string accessModifier, bool isPreScan, LineCodeType declarationKind, BlockStructure context)
    {
        hasParamArray = false;
        returnsArray = false;
        isExplicitImplementation = false;

        // These three rewrites run before any position is taken, so every index computed below
        // refers to the normalized line.
        DeclarationHelpers.MoveTrailingModifiers(ref line);
        DeclarationHelpers.MoveTrailingReturnType(ref line);
        DeclarationHelpers._g930(ref line);

        // The entry is created before the parameters are parsed. That way the rebuild at the end
        // of ConvertParameters finds the key and stores the parameter list in it; the return type is stored
        // further down.
        if (declarationKind == LineCodeType.FunctionPointer && functionPointers != null)
        {
            // The entry must exist before ConvertParameters runs: that method stores the rebuilt
            // parameter list only into an existing key.
            if (!functionPointers.ContainsKey(methodName))
            {
                functionPointers.Add(methodName, new FunctionPointerSignature());
            }
        }

        // DeclarationHelpers._g995 gets the prototype and pre-scan flags and works on the line
        // before extern and throw are handled.
        DeclarationHelpers._g995(ref line, isPrototype, isPreScan);
        // 'extern "C"' has no meaning in C#:
        StringHelpers.ReplaceWord(ref line, _g1560._g1582 + " \"C\" ", "", false);
        StringHelpers.ReplaceWord(ref line, _g1560._g1582 + " \"C++\" ", "", false);

        int throwIndex = DeclarationReader.IndexOfThrow(line);
        // Remove throw clauses (with a warning):
        if (throwIndex > -1)
        {
            // The clause runs from the throw keyword to the ')' matching the first '(' after it,
            // so "void f() throw(int);" becomes "void f() ;".
            int throwOpen = line.IndexOf('(', throwIndex);
            int throwClose = StringHelpers.GetClosingIndex(line, throwOpen, ArgumentGrouping.Round);
            if (throwClose > -1)
            {
                StringHelpers.ReplaceRange(ref line, throwIndex, throwClose - throwIndex + 1, "");
                if (!isPreScan)
                {
                    // The clause is removed in the pre-scan as well; only the warning is held back
                    // until the main pass.
                    _g823._g838(MessageTypes.Warning, "Throw clauses are not available in C#:");
                    _g823._g844();
                }
            }
        }

        int openIndex;
        string parameterText = "";

        if (isIndexer)
        {
            // An indexer takes its parameters from the first square brackets instead of the round
            // ones.
            openIndex = line.IndexOf('[');
            parameterText = StringHelpers.GetInnerText(line, openIndex, ArgumentGrouping.Square);
        }
        else if (line.Replace(" ", "").IndexOf(_g1560._g1604 + "()") > -1)
        {
            // Conversion operators, e.g. operator Type*():
            int closeIndex = line.LastIndexOf(')');
            // For a conversion operator the last ')' closes the parameter list, so the '(' is
            // found by matching backward from it. Searching forward would stop at the operator's
            // own "()".
            if (closeIndex > -1)
            {
                openIndex = StringHelpers.GetOpeningIndex(line, closeIndex, ArgumentGrouping.Round);
                parameterText = StringHelpers.GetInnerText(line, openIndex, ArgumentGrouping.Round);
            }
            else
            {
                openIndex = -1;
            }
        }
        else
        {
            openIndex = line.IndexOf('(');

            if (openIndex > -1)
            {
                parameterText = StringHelpers.GetInnerText(line, openIndex, ArgumentGrouping.Round);

                // Check for a typedef function type:
                if (DeclarationHelpers._g932(ref line, openIndex))
                {
                    openIndex = line.IndexOf('(');
                }
            }
        }

        string[] parameters = null;
        ParameterDetail[] parameterInfos = null;

        // An empty list skips ConvertParameters, so parameters and parameterInfos stay null; the
        // recording below then counts zero parameters.
        if (parameterText.Length > 0)
        {
            // ConvertParameters replaces exactly the original text's length after openIndex, so
            // the unmodified text is passed even when a comma is added below.
            string originalParameterText = parameterText;

            // An ellipsis must follow a separating comma:
            if (parameterText.TrimEnd(new char[0]).EndsWith("...") && parameterText.Trim() != "...")
            {
                int ellipsisIndex = parameterText.LastIndexOf("...");
                if (StringHelpers.PreviousNonSpaceChar(parameterText, ellipsisIndex - 1) != ',')
                {
                    // The comma keeps "..." as its own item after splitting: "const char* fmt..."
                    // becomes "const char* fmt,...".
                    parameterText = parameterText.Insert(ellipsisIndex, ",");
                }
            }

            parameters = StringHelpers.SplitArguments(parameterText, ',');

            // One ParameterDetail per parameter, filled by ConvertParameters and later passed to
            // Statements.RecordMethodDetail.
            parameterInfos = new ParameterDetail[parameters.Length];

            ConvertParameters(ref line, openIndex, originalParameterText, parameters, parameterInfos, methodName, extraCode, lines, lineIndex, ref insertIndex, defaultValues,
                className, baseClassNames, accessModifier, isPreScan, isPrototype, declarationKind, isIndexer, ref hasParamArray, functionPointers);
        }

        int lengthBefore = line.Length;

        bool hadHandle;

        if (DeclarationHelpers.RemoveHandleMarks(ref line, false, true))
        {
            hadHandle = true;

            int lengthAfter = line.Length;

            if (lengthAfter < lengthBefore)
            {
                // openIndex moves left by the number of characters removed, so it still points at
                // the parameter list's '(' when the removal came before it.
                openIndex -= lengthBefore - lengthAfter;
            }
        }
        else
        {
            hadHandle = false;
        }

        int scopeIndex = line.IndexOf("::");

        // Special case for delegate with class identifier:
        if (scopeIndex > -1 && StringHelpers.IsInsideBrackets(line, scopeIndex, ArgumentGrouping.Round))
        {
            // A "::" inside round brackets belongs to a parameter type, such as a delegate's class
            // qualifier, and does not mark an implementation list.
            scopeIndex = -1;
        }

        // Handle explicit interface implementations:
        if (scopeIndex > -1)
        {
            // A '=' before the "::" introduces the list of interface members this method
            // implements, as in "void F() = I::F, J::G;".
            int assignIndex = line.LastIndexOf('=', scopeIndex);
            if (assignIndex > -1)
            {
                bool endsWithSemicolon = line.EndsWith(";");
                if (endsWithSemicolon)
                {
                    line = line.TrimEnd(new char[] { ';' });
                }

                // The list after '=' is kept for the loop below, while the header keeps only the
                // part before '=' plus its ';'.
                string implementedText = line.Substring(assignIndex + 1).Trim();

                // Remove everything following the '=':
                line = line.Substring(0, assignIndex).TrimEnd(new char[0]);

                if (endsWithSemicolon)
                {
                    line = line + ";";
                }

                string[] implementedMembers = StringHelpers.SplitArguments(implementedText, ',');
                // The parameter names are joined with ", " so that wrapper bodies can forward
                // every argument: names a and b give "a, b".
                string[] argumentNames = DeclarationReader.GetParameterNames(line);
                string argumentList = "";

                for (int argumentIndex = 0; argumentIndex < argumentNames.Length; argumentIndex++)
                {
                    if (argumentIndex == 0)
                    {
                        argumentList = argumentNames[argumentIndex];
                    }
                    else
                    {
                        argumentList = argumentList + ", " + argumentNames[argumentIndex];
                    }
                }

                for (int memberIndex = 0; memberIndex < implementedMembers.Length; memberIndex++)
                {
                    implementedMembers[memberIndex] = implementedMembers[memberIndex].Trim();

                    string memberName = StringHelpers.GetLastWord(implementedMembers[memberIndex]);

                    // A member whose last word equals the method name turns this method itself
                    // into the explicit implementation: the name in the header is replaced by the
                    // qualified member text.
                    if (memberName == methodName)
                    {
                        // Qualify the method with the implemented interface member:
                        StringHelpers.ReplaceWord(ref line, _g1560._g1630 + " ", "", false);
                        StringHelpers.ReplaceWord(ref line, _g1560._g1615 + " ", "", false);

                        // The search starts at the end of the line, and the name found there is
                        // replaced, which keeps a parameter or type of the same name from being
                        // matched first.
                        int nameIndex = StringHelpers._g1220(line, methodName, line.Length - 1, false, true);

                        StringHelpers.ReplaceRange(ref line, nameIndex, methodName.Length, implementedMembers[memberIndex]);

                        isExplicitImplementation = true;
                    }
                    else
                    {
                        // Add a wrapper that calls the method:
                        string wrapper = line.TrimEnd(new char[] { ';', ' ' });

                        // Every member with another name gets a forwarding wrapper built from a
                        // copy of the header.
                        bool isOverride = false;
                        string targetName;
                        if (StringHelpers.IndexOf(wrapper, _g1560._g1561, 0, false, true) > -1)
                        {
                            // When the header carries the _g1560._g1561 word, it is dropped and
                            // the wrapper keeps the full qualified member name.
                            StringHelpers.ReplaceAll(ref wrapper, _g1560._g1561, "", false);
                            wrapper = wrapper.TrimEnd(new char[0]);
                            targetName = implementedMembers[memberIndex];
                        }
                        else
                        {
                            int qualifierIndex = implementedMembers[memberIndex].LastIndexOf("::");
                            // The qualifier is the last word before the last "::", so "Base::Get"
                            // gives "Base".
                            string qualifierName = StringHelpers.GetLastWord(implementedMembers[memberIndex].Substring(0, qualifierIndex));

                            if (CompilationUnitManager.TypeExists(qualifierName))
                            {
                                targetName = memberName;
                                // A qualifier that CompilationUnitManager.TypeExists accepts makes the wrapper an
                                // override named after the bare member: _g1630 becomes _g1605 and
                                // accessModifier is applied.
                                isOverride = true;
                            }
                            else
                            {
                                targetName = implementedMembers[memberIndex];
                            }
                        }

                        if (isOverride)
                        {
                            StringHelpers.ReplaceWord(ref wrapper, _g1560._g1630, _g1560._g1605, false);
                            ExpressionConverter.AddAccessModifier(ref wrapper, accessModifier, true, false);
                        }
                        else
                        {
                            StringHelpers.ReplaceWord(ref wrapper, _g1560._g1630 + " ", "", false);
                        }

                        StringHelpers.ReplaceWord(ref wrapper, _g1560._g1615 + " ", "", false);

                        // Every occurrence of the method name in the wrapper header is replaced by
                        // the target name.
                        StringHelpers.ReplaceAll(ref wrapper, methodName, targetName, false);

                        string wrapperIndent = StringHelpers.GetIndent(line);

                        if (extraCode != null)
                        {
                            // The wrapper body calls the method with the joined argument names.
                            // The call is prefixed with _g1560._g1614 unless the wrapper header
                            // contains the _g1560._g1631 word. The wrapper is appended to
                            // extraCode, not to lines.
                            extraCode.Append(StringHelpers.NewLine + wrapper + StringHelpers.NewLine + wrapperIndent + "{" + StringHelpers.NewLine + wrapperIndent + CodeHelpers.Indent + (StringHelpers.IndexOfWord(wrapper, _g1560._g1631, 0, false, true) > -1 ? "" : _g1560._g1614 + " ") + methodName + "(" + argumentList + ");" + StringHelpers.NewLine + wrapperIndent + "}");
                        }
                    }
                }
            }
        }

        if (openIndex > -1)
        {
            // DeclarationHelpers._g962 may move the '(' and updates openIndex through ref.
            DeclarationHelpers._g962(ref line, ref openIndex);

            // Check whether this is a constructor with initializers:
            int closeParen = StringHelpers.GetClosingIndex(line, openIndex, ArgumentGrouping.Round);
            int colonIndex;
            if (closeParen > -1)
            {
                // The ':' must come after the parameter list's closing ')', and a "::" does not
                // count. Only the character after the ':' is checked, so "A::B" is excluded.
                colonIndex = StringHelpers.IndexOf(line, ':', closeParen, false);
                // Ignore the scope operator:
                if (colonIndex > -1 && line.Length > colonIndex + 1 && line[colonIndex + 1] == ':')
                {
                    colonIndex = -1;
                }
            }
            else
            {
                colonIndex = -1;
            }

            // Constructor initializers:
            if (colonIndex > -1 && declarationKind != LineCodeType.MethodHeaderDeclaration)
            {
                // Find the '{' of the constructor body:
                int braceIndex;
                // braceIndex receives the index of the first "{" line found from lineIndex + 1;
                // the insertions below go right after it.
                LineScanner.PropertyIsCodeContainingGetAndSetStatements(lines, "{", lineIndex + 1, true, false, out braceIndex, "", false);

                // If the initializers are inside #if blocks, copy the '{' into each branch:
                int endifIndex;
                // Only when an "#endif" lies between the header and its '{' are the initializers
                // taken to sit inside conditional blocks.
                if (braceIndex > lineIndex + 1 && CodeHelpers.FindLineStartingWith(lines, "#endif", lineIndex + 1, braceIndex - lineIndex, true, false, out endifIndex))
                {
                    string braceLine = lines[braceIndex];
                    // The old '{' line is overwritten with the marker "ignore" rather than
                    // removed, so no index into lines shifts. SplitIndexedProperty leaves lines holding this
                    // marker alone when it strips accessor indentation.
                    lines[braceIndex] = "ignore";

                    // The '{' is inserted before the "#endif", which puts it at the end of the
                    // last branch.
                    lines.Insert(endifIndex, braceLine);

                    int depth = 0;
                    bool hasElse = false;

                    // Look backwards for "#if", "#elif" or "#else":
                    for (int index = endifIndex - 1; index >= 0; index--)
                    {
                        if (lines[index].TrimStart(new char[0]).StartsWith("#endif"))
                        {
                            depth++;
                        }
                        else if (lines[index].TrimStart(new char[0]).StartsWith("#elif") && depth == 0)
                        {
                            lines.Insert(index, braceLine);
                            endifIndex++;

                            if (lineIndex >= index)
                            {
                                lineIndex++;
                            }
                        }
                        else if (lines[index].TrimStart(new char[0]).StartsWith("#else") && depth == 0)
                        {
                            hasElse = true;

                            lines.Insert(index, braceLine);
                            endifIndex++;

                            if (lineIndex >= index)
                            {
                                lineIndex++;
                            }
                        }
                        else if (lines[index].TrimStart(new char[0]).StartsWith("#if"))
                        {
                            if (depth == 0)
                            {
                                // With no "#else", one is added with its own '{'. For example,
                                // "#if A", "#endif", "{" become "#if A", "{", "#else", "{",
                                // "#endif", "ignore".
                                if (!hasElse)
                                {
                                    lines.Insert(endifIndex, "#else");
                                    lines.Insert(endifIndex, braceLine);
                                    hasElse = true;
                                }

                                break;
                            }

                            depth--;
                        }
                    }

                    // Find the '{' again:
                    LineScanner.PropertyIsCodeContainingGetAndSetStatements(lines, "{", lineIndex + 1, true, false, out braceIndex, "", false);
                }

                string initializerText = line.Substring(colonIndex + 1);
                // The header keeps only the text before the ':'. This also happens in the
                // pre-scan, where nothing else from the initializer list is used.
                line = line.Substring(0, colonIndex);

                // Assignments are indented one CodeHelpers.Indent deeper than the header.
                string bodyIndent = StringHelpers.GetIndent(line) + CodeHelpers.Indent;

                // Items are split on top-level commas, so "a(1, 2), b(3)" gives two items.
                string[] initializers = StringHelpers.SplitArguments(initializerText, ',');

                int baseMatchCount = 0;

                int baseIndex = -1;

                bool[] isBaseInitializer = new bool[initializers.Length];

                int thisIndex = -1;

                if (!isPreScan)
                {
                    // An item named after the class is a call to another constructor of this
                    // class; an item named after a base class is a base call. Other names are
                    // treated as members.
                    if (className.Length > 0 || baseClassNames != null && baseClassNames.Count > 0)
                    {
                        for (int index = 0; index < initializers.Length; index++)
                        {
                            int parenPosition = initializers[index].IndexOf('(');

                            if (parenPosition > -1)
                            {
                                string initializerName = initializers[index].Substring(0, parenPosition).Trim();
                                if (initializerName == className)
                                {
                                    thisIndex = index;
                                }
                                else if (baseClassNames != null)
                                {
                                    // Could be the constructor of any base class:
                                    for (int baseNameIndex = 0; baseNameIndex < baseClassNames.Count; baseNameIndex++)
                                    {
                                        if (initializerName == baseClassNames[baseNameIndex].Trim())
                                        {
                                            baseMatchCount = baseMatchCount + 1;
                                            isBaseInitializer[index] = true;
                                            baseIndex = index;
                                            break;
                                        }
                                    }

                                    // With more than one base call, baseIndex is cleared and the
                                    // search stops, so no item is written as a base call; the
                                    // matched items are still left out of the member assignments.
                                    if (baseMatchCount > 1)
                                    {
                                        if (!isPreScan)
                                        {
                                            _g823._g838(MessageTypes.ToDo, "The original C++ constructor header had calls to multiple base class constructors.");
                                            _g823._g844();
                                        }

                                        baseIndex = -1;
                                        break;
                                    }
                                }
                            }
                        }
                    }

                    // insertedCount keeps the inserted assignments in source order below the '{'.
                    int insertedCount = 0;
                    for (int index = 0; index < initializers.Length; index++)
                    {
                        int parenPosition = initializers[index].IndexOf('(');

                        if (parenPosition > -1)
                        {
                            if (thisIndex == index)
                            {
                                // Call to another constructor of the same class:
                                int argumentStart = initializers[index].IndexOf('(');
                                string call;
                                if (argumentStart > -1)
                                {
                                    // "Foo(a, 0)" becomes _g1560._g1621 + "(a, 0)". MainPass
                                    // converts it as a statement, and the trimmed result without
                                    // its ';' is appended to the header after " : ".
                                    call = _g1560._g1621 + initializers[index].Substring(argumentStart).Trim();
                                }
                                else
                                {
                                    call = initializers[index].Trim();
                                }

                                bool firstFlag = false, secondFlag = false;

                                string converted = Dorbevo.Engine.MainPass(call + ";", true, true, context, true, false, new List<MethodReturningAddressSpecifierWhenParameterized>(), new Dictionary<string, string>(), "", null, ref firstFlag, ref secondFlag);
                                line = line.TrimEnd(new char[0]) + " : " + converted.Trim().TrimEnd(';');
                            }
                            else if (baseIndex == index)
                            {
                                // Call to a base class constructor:
                                int argumentStart = initializers[index].IndexOf('(');

                                string call;
                                if (argumentStart > -1)
                                {
                                    // A base call is handled the same way with _g1560._g1566 in
                                    // front of the argument list.
                                    call = _g1560._g1566 + initializers[index].Substring(argumentStart).Trim();
                                }
                                else
                                {
                                    call = initializers[index].Trim();
                                }

                                bool firstFlag = false, secondFlag = false;

                                string converted = Dorbevo.Engine.MainPass(call + ";", true, true, context, true, false, new List<MethodReturningAddressSpecifierWhenParameterized>(), new Dictionary<string, string>(), "", null, ref firstFlag, ref secondFlag);
                                line = line.TrimEnd(new char[0]) + " : " + converted.Trim().TrimEnd(';');
                            }
                            else if (!isBaseInitializer[index])
                            {
                                // Member initializers become assignments in the constructor body:
                                string memberName = initializers[index].Substring(0, parenPosition).Trim();
                                // The value is the text inside the item's parentheses, so "m_x(5)"
                                // gives member "m_x" and value "5".
                                string value = StringHelpers.GetInnerText(initializers[index], parenPosition, ArgumentGrouping.Round).Trim();
                                bool isBraceList = value.StartsWith("{");
                                string[] values;
                                if (isBraceList)
                                {
                                    // For a brace list, the braces themselves are removed before
                                    // splitting, so "{1, 2}" gives "1" and "2".
                                    values = StringHelpers.SplitArguments(StringHelpers.GetInnerText(value, 0, ArgumentGrouping.Curly), ',');
                                }
                                else
                                {
                                    values = StringHelpers.SplitArguments(value, ',');
                                }

                                string memberType, memberGenerics, memberArray;
                                // The member's declared type, generic arguments and array brackets
                                // come from the class-level records made by
                                // Statements.RecordMemberDetail.
                                Statements.GetClassLevelVariableDetails(memberName, out memberType, out memberGenerics, out memberArray);

                                if (isBraceList && memberArray.Length > 0)
                                {
                                    for (int valueIndex = 0; valueIndex < values.Length; valueIndex++)
                                    {
                                        // An array member with a brace list gets one indexed
                                        // assignment per value: "arr({1, 2})" gives "arr[0] = 1;"
                                        // and "arr[1] = 2;", without a "this." qualifier.
                                        lines.Insert(braceIndex + 1 + insertedCount, bodyIndent + memberName + "[" + valueIndex + "] = " + values[valueIndex] + ";");
                                        insertedCount++;
                                    }
                                }
                                else
                                {
                                    if (!omitThisQualifier)
                                    {
                                        // Members are qualified with "this." unless
                                        // omitThisQualifier is set, which avoids a clash with a
                                        // parameter of the same name.
                                        memberName = "this." + memberName;
                                    }

                                    if (values.Length == 1 && value.Length > 0)
                                    {
                                        // A single non-empty value is assigned directly. It is
                                        // passed to a construction only when Statements.IsPointerVariable rejects
                                        // the member, CompilationUnitManager.IsFunctionPointerType rejects its type and CompilationUnitManager.TypeExists
                                        // accepts it.
                                        if (Statements.IsPointerVariable(memberName) || memberType.Length > 0 && CompilationUnitManager.IsFunctionPointerType(memberType))
                                        {
                                            lines.Insert(braceIndex + 1 + insertedCount, bodyIndent + memberName + " = " + value + ";");
                                        }
                                        else if (memberType.Length > 0 && CompilationUnitManager.TypeExists(memberType))
                                        {
                                            // For example "m_p(q)" with a Point member gives
                                            // "this.m_p = _g1601 Point(q);".
                                            lines.Insert(braceIndex + 1 + insertedCount, bodyIndent + memberName + " = " + _g1560._g1601 + " " + memberType + memberGenerics + "(" + value + ");");
                                        }
                                        else
                                        {
                                            lines.Insert(braceIndex + 1 + insertedCount, bodyIndent + memberName + " = " + value + ";");
                                        }
                                    }
                                    else if (memberType.Length > 0)
                                    {
                                        // Several values, or an empty one, are passed to a
                                        // construction of the member's type: "m_p(1, 2)" gives
                                        // "this.m_p = _g1601 Point(1, 2);".
                                        lines.Insert(braceIndex + 1 + insertedCount, bodyIndent + memberName + " = " + _g1560._g1601 + " " + memberType + memberGenerics + "(" + value + ");");
                                    }
                                    else
                                    {
                                        // When no type is recorded, the placeholder "<type
                                        // missing>" is written into the construction.
                                        lines.Insert(braceIndex + 1 + insertedCount, bodyIndent + memberName + " = " + _g1560._g1601 + " <type missing>(" + value + ");");
                                    }

                                    insertedCount++;
                                }
                            }
                        }
                    }
                }
            }
        }

        if (genericParameters.Length > 0)
        {
            if (openIndex > -1)
            {
                // Generic parameters go right before the '(', and openIndex moves past them so the
                // return-type search below still starts at the parameter list.
                line = line.Insert(openIndex, genericParameters);
                openIndex += genericParameters.Length;
            }
            else
            {
                line = line + genericParameters;
            }

            if (genericConstraints.Length > 0)
            {
                // Constraints are only added when generic parameters exist, and they go at the
                // very end of the header.
                line = line + " " + genericConstraints;
            }
        }

        string returnType = "";
        string genericSuffix = "";
        string arraySuffix = "";

        bool returnsString = false;

        bool returnsFixedArray = false;

        int rank = 0;

        if (methodName.Length > 0 && !isOperator)
        {
            // Find the method name to determine the return type:
            int namePosition;
            if (openIndex > -1)
            {
                // The name is searched from the '(' when there is one, so the name found is the
                // one just before the parameter list.
                namePosition = StringHelpers._g1220(line, methodName, openIndex, false, true);
            }
            else
            {
                namePosition = StringHelpers._g1220(line, methodName, line.Length - 1, false, true);
            }

            if (namePosition == -1)
            {
                // As a fallback, the first word-match of the name is used, moved back to just
                // after the preceding space.
                namePosition = StringHelpers.IndexOf(line, methodName, 0, false, true);

                if (namePosition > -1)
                {
                    int spaceIndex = line.LastIndexOf(' ', namePosition);

                    if (spaceIndex > -1)
                    {
                        namePosition = spaceIndex + 1;
                    }
                }
            }

            if (namePosition > -1 && line.Length > namePosition - 1)
            {
                char previousChar = StringHelpers.PreviousNonSpaceChar(line, namePosition - 1);

                // The character before the name decides the return form: '*' means a pointer, '&'
                // a reference, '%' a tracking reference, ']' a fixed array, and anything else a
                // plain type.
                if (previousChar == '*')
                {
                    // The method returns a pointer:
                    int starCount = 1;

                    int starIndex = line.LastIndexOf('*', namePosition);

                    // Stars are counted backward while each is directly preceded by another, so
                    // "int** Get()" has starCount 2.
                    while (StringHelpers.PreviousNonSpaceChar(line, starIndex - 1) == '*')
                    {
                        starCount = starCount + 1;
                        starIndex = line.LastIndexOf('*', starIndex - 1);
                    }

                    returnType = StringHelpers.TextBefore(line, starIndex, false).Trim();

                    if (returnType.Length > 0)
                    {
                        // The stars are removed, and CodeHelpers.KeepWordsApartAt and
                        // CollapseSpaces keep a single space between type and name.
                        line = line.Remove(starIndex, starCount);

                        CodeHelpers.KeepWordsApartAt(ref line, starIndex);

                        StringHelpers.CollapseSpaces(ref line);

                        // returnsArray is set for every pointer return with a type, including the
                        // char type that becomes string below.
                        returnsArray = true;

                        // The '[]' goes after the return type:
                        if (starCount == 1)
                        {
                            // One star becomes "[]" only when DeclarationReader.ReturnsArray agrees and the type is
                            // not DeclarationHelpers.CharTypeName, which becomes string instead.
                            if (returnType != DeclarationHelpers.CharTypeName && DeclarationReader.ReturnsArray(lines, lineIndex))
                            {
                                arraySuffix = "[]";

                                // The suffix goes at the first space found from two characters
                                // before the removed star, which is the gap after the type: "Foo*
                                // Get()" becomes "Foo[] Get()".
                                int insertAt = line.IndexOf(' ', starIndex - 2);
                                line = line.Insert(insertAt, arraySuffix);
                            }
                        }
                        else if (starCount > 1)
                        {
                            // Two or more stars take their suffix from DeclarationHelpers.GetJaggedArraySuffix, without the
                            // DeclarationReader.ReturnsArray check.
                            arraySuffix = DeclarationHelpers.GetJaggedArraySuffix(starCount);
                            // The same placement is used for two or more stars; the suffix comes
                            // from DeclarationHelpers.GetJaggedArraySuffix.
                            int insertAt = line.IndexOf(' ', starIndex - 2);
                            line = line.Insert(insertAt, arraySuffix);
                        }

                        // "char*" is replaced with "string":
                        if (returnType == DeclarationHelpers.CharTypeName)
                        {
                            StringHelpers.ReplaceWord(ref line, DeclarationHelpers.CharTypeName, "string", false);
                            returnsString = true;
                        }
                        else if (OutputLanguage.IsValueType(returnType))
                        {
                            _g823._g838(MessageTypes.Warning, "C# has no equivalent to methods returning pointers to value types:");
                            _g823._g844();
                        }
                    }
                }
                else if (previousChar == '&')
                {
                    // The method returns a C++ reference:
                    int ampersandIndex = line.LastIndexOf('&', namePosition);
                    // The text before '&' is the return type; the '&' is removed and nothing else
                    // marks the reference.
                    returnType = StringHelpers.TextBefore(line, ampersandIndex, false).Trim();
                    line = line.Remove(ampersandIndex, 1);

                    CodeHelpers.KeepWordsApartAt(ref line, ampersandIndex);

                    StringHelpers.CollapseSpaces(ref line);
                }
                else if (previousChar == '%')
                {
                    int percentIndex = line.LastIndexOf('%', namePosition);
                    returnType = StringHelpers.TextBefore(line, percentIndex, false).Trim();
                    line = line.Remove(percentIndex, 1);

                    CodeHelpers.KeepWordsApartAt(ref line, percentIndex);

                    StringHelpers.CollapseSpaces(ref line);

                    _g823._g838(MessageTypes.Warning, OutputLanguage.Name + " does not allow returning a 'tracking reference':");
                    _g823._g844();
                }
                else if (previousChar == ']')
                {
                    returnsFixedArray = true;

                    int closeBracket = line.LastIndexOf(']', namePosition);
                    // openBracket is found by matching backward from the ']' before the name; rank
                    // counts "][" joins plus one.
                    int openBracket = StringHelpers._g1257(line, closeBracket, ArgumentGrouping.Square);

                    if (openBracket > -1)
                    {
                        returnType = StringHelpers.TextBefore(line, openBracket, false).Trim();
                        arraySuffix = line.Substring(openBracket, 1 + closeBracket - openBracket);

                        rank = 1 + StringHelpers.CountOf(arraySuffix, "][", false);
                    }
                }
                else
                {
                    returnType = StringHelpers.TextBefore(line, namePosition, false).Trim();
                }

                if (returnType.EndsWith(">"))
                {
                    // Remove pointers from the generic arguments of the return type:
                    int angleIndex = StringHelpers.GetOpeningIndex(returnType, returnType.Length - 1, ArgumentGrouping.Angle);

                    if (angleIndex > -1)
                    {
                        // The generic suffix is split from returnType, so "vector<Foo*>" gives
                        // returnType "vector" and genericSuffix "<Foo>", and the stars are also
                        // removed from the header.
                        genericSuffix = returnType.Substring(angleIndex);

                        if (genericSuffix.Contains("*"))
                        {
                            string originalSuffix = genericSuffix;
                            genericSuffix = genericSuffix.Replace("*", "");

                            StringHelpers.CollapseSpaces(ref genericSuffix);

                            line = line.Replace(originalSuffix, genericSuffix);
                        }

                        returnType = returnType.Substring(0, angleIndex).TrimEnd(new char[0]);
                    }
                }
            }
        }

        if (declarationKind == LineCodeType.FunctionPointer && functionPointers != null)
        {
            if (functionPointers.ContainsKey(methodName))
            {
                // This fills the entry created before ConvertParameters ran, which by now holds
                // the parameter list.
                functionPointers[methodName].ReturnType = returnType;
            }
        }

        // Void return types are removed:
        if (returnType == _g1560._g1631)
        {
            // A return type equal to _g1560._g1631 is recorded as empty, so hasReturnType below is
            // false for it.
            returnType = "";
        }
        else if (!isPreScan && !methodName.StartsWith(_g1560._g1604) && KeywordCheck.IsCSharpKeyword(returnType) && !BasicTypeInfo.IsBasicType(returnType))
        {
            if (returnType != "static")
            {
                // The return type becomes a verbatim '@' identifier wherever it appears as a word.
                // Conversion operators and the pre-scan are skipped, and "static" is never
                // escaped.
                StringHelpers.ReplaceWord(ref line, returnType, "@" + returnType, false, false, true);
            }
        }

        if (line.EndsWith("]") && !isIndexer && declarationKind != LineCodeType._g192 && declarationKind != LineCodeType.Property2005)
        {
            // Move the array brackets from the identifier to the return type:
            StringHelpers.ReplaceAll(ref line, " * " + methodName, " " + methodName, false);
            StringHelpers.ReplaceAll(ref line, " *" + methodName, " " + methodName, false);
            StringHelpers.ReplaceAll(ref line, "* " + methodName, " " + methodName, false);
            StringHelpers.ReplaceAll(ref line, "*" + methodName, " " + methodName, false);

            int bracketStart;
            bracketStart = StringHelpers.GetOpeningIndex(line, line.Length - 1, ArgumentGrouping.Square);
            // The suffix runs from the '[' matching the final ']' to the end of the line, and it
            // is appended to the first whole-word occurrence of the return type.
            arraySuffix = line.Substring(bracketStart);

            line = StringHelpers.GetIndent(line) + line.Substring(0, bracketStart).Trim();

            StringHelpers.ReplaceWord(ref line, returnType, returnType + arraySuffix, false, false, true);
        }

        if (methodName.Length > 0)
        {
            if (isPreScan)
            {
                int parameterCount = parameters == null ? 0 : parameters.Length;

                // requiredCount assumes every collected default belongs to this method: 3
                // parameters with 1 default give 2.
                int requiredCount = parameterCount - defaultValues.Count;

                bool isProperty = declarationKind == LineCodeType.Property2003 || declarationKind == LineCodeType.Property2005;

                // Properties are recorded without a return type even when one was found.
                bool hasReturnType = returnType.Length > 0 && !isProperty;

                ParameterType returnKind;

                if (returnType.Length > 0)
                {
                    returnKind = CompilationUnitManager.GetTypeKind(returnType);
                }
                else
                {
                    returnKind = ParameterType.None;
                }

                bool isPrivate = accessModifier == _g1560._g1606;
                bool isProtected = accessModifier == _g1560._g1608;
                // Flags recorded include whether the method is abstract (AbstractMethodHeader) and
                // the template parameter index of the return type.
                Statements.RecordMethodDetail(methodName, className, _g1031.InTemplate, isPrivate, isProtected, omitThisQualifier, false, false, "", parameterCount, requiredCount, parameterInfos, returnsString, hasReturnType, isProperty,
                    returnType, genericSuffix, arraySuffix, returnKind, returnsArray, hadHandle,
                    returnsFixedArray, rank, declarationKind == LineCodeType.AbstractMethodHeader, _g1031.GetTemplateParameterIndex(returnType), false, false);
            }
        }

        if (declarationKind == LineCodeType.FunctionPointer)
        {
            // Function pointer headers get _g1560._g1574 in front.
            line = StringHelpers.GetIndent(line) + _g1560._g1574 + " " + line.TrimStart(new char[0]);
        }

        if (declarationKind == LineCodeType.APIDeclaration)
        {
            // For an API declaration, the _g1560._g1617 word is followed by _g1560._g1582.
            StringHelpers.ReplaceWord(ref line, _g1560._g1617, _g1560._g1617 + " " + _g1560._g1582, false);
        }

        // Escape method names that are C# keywords:
        if (methodName.Length > 0 && KeywordCheck.IsCSharpKeyword(methodName) && methodName != _g1560._g1573)
        {
            // Only the name followed directly by "(" is escaped, and _g1560._g1573 is excluded.
            StringHelpers.ReplaceWord(ref line, methodName + "(", "@" + methodName + "(", false);
        }
    }

    /// <summary>
    /// Rewrites each parameter in place (references, pointers, arrays, char strings, defaults,
    /// attributes, params lists, unnamed parameters), fills parameterInfos and appends defaults to
    /// defaultValues in order. The list in line is rebuilt only when something changed. The rebuild
    /// replaces parameterText.Length characters after openIndex, so openIndex must be the opening
    /// bracket and parameterText the unmodified inner text.
    /// </summary>
    internal static void ConvertParameters(ref string line, int openIndex, string parameterText, string[] parameters, ParameterDetail[] parameterInfos, string methodName, StringBuilder extraCode, List<string> lines, int lineIndex, ref int insertIndex, List<string> defaultValues, string className, List<string> baseClassNames, string accessModifier, bool isPreScan, bool isPrototype, LineCodeType declarationKind, bool isIndexer, ref bool hasParamArray, Dictionary<string, FunctionPointerSignature> functionPointers)
    {
        // Attribute text is kept apart so it can go back in front of the parameter when the list
        // is rebuilt; unset entries add nothing.
        string[] attributes = new string[parameters.Length];

        // One counter serves the whole list, so generated names run UnnamedParameter1,
        // UnnamedParameter2 and so on across parameters.
        int unnamedCount = 0;

        // changed decides whether line is rewritten at all; a list with nothing to convert leaves
        // the header text untouched.
        bool changed = false;

        for (int index = 0; index < parameters.Length; index++)
        {
            parameterInfos[index] = new ParameterDetail();

            parameters[index] = parameters[index].Trim();

            // Function pointer declarations are skipped:
            if (DeclarationHelpers.IsUnnamedFunctionPointer(parameters[index]))
                continue;

            bool isCharString = false;

            bool isMultiDimensional = false;

            int rank = 0;

            bool isArray = false;

            // A "Main" parameter mentioning "args" is exempt from the modifier flag set for char
            // arrays and pointers below.
            bool isMainArguments = methodName == "Main" && parameters[index].Contains("args");
            if (DeclarationReader.IsNamedFunctionPointer(parameters[index]))
            {
                // Function pointer parameter: declare a delegate type for it.
                DeclarationHelpers.ToDelegateHeader(ref parameters[index], lines, ref insertIndex, false, true, false, _g1560._g1606);

                string pointerName = DeclarationReader.GetDeclaredName(parameters[index]);

                bool nestedParamArray, nestedReturnsArray, nestedExplicit;
                // The nested header is converted as a function pointer with no dictionary. It
                // shares defaultValues, insertIndex and lineIndex with the outer call.
                ConvertMethodHeader(ref parameters[index], lines, ref lineIndex, ref insertIndex, extraCode, pointerName, false, out nestedParamArray, defaultValues, className, baseClassNames, false, false, "", "", out nestedReturnsArray, out nestedExplicit, false, null, accessModifier, isPreScan, LineCodeType.FunctionPointer, null);

                int parenIndex = parameters[index].IndexOf('(');
                if (parenIndex > -1)
                {
                    // The delegate declaration is the converted header with "Delegate" inserted
                    // before its '(' and _g1560._g1606 in front; it goes to extraCode at the
                    // method line's indent.
                    string delegateDeclaration = _g1560._g1606 + " " + parameters[index].Insert(parenIndex, "Delegate") + ";";
                    if (extraCode != null)
                    {
                        extraCode.Append(StringHelpers.NewLine + StringHelpers.GetIndent(line) + delegateDeclaration);
                    }

                    string delegateName = pointerName + "Delegate";

                    string namespaceName = _g1031.CurrentTypeName;

                    string fullName;
                    if (namespaceName.Length > 0)
                    {
                        fullName = namespaceName + "." + delegateName;
                    }
                    else
                    {
                        fullName = delegateName;
                    }

                    // The delegate is registered as a function pointer type, qualified by
                    // _g1031.CurrentTypeName when that is non-empty; a pointer named "cb" becomes
                    // the parameter "cbDelegate cb".
                    CompilationUnitManager.AddStructure(delegateName, fullName, "", ParameterType.FunctionPointerType, null, "");
                    parameters[index] = delegateName + " " + pointerName;

                    changed = true;
                }
            }

            // Handle marks are removed first, so "array<int>^ xs" is matched without its '^'
            // below.
            bool hadHandle = DeclarationHelpers.RemoveHandleMarks(ref parameters[index], false, true);

            if (parameters[index].StartsWith("["))
            {
                // The parameter has an attribute:
                int attributeEnd = StringHelpers.GetClosingIndex(parameters[index], 0, ArgumentGrouping.Square);

                if (attributeEnd > -1)
                {
                    string compact = parameters[index].Replace(" ", "");
                    // The spaceless comparison allows any spacing: "[ParamArray] object* args[]"
                    // becomes "params object[] args".
                    if (compact.StartsWith("[ParamArray]object*") || compact.StartsWith("[ParamArrayAttribute]object*") || compact.StartsWith("[System::ParamArrayAttribute]object*"))
                    {
                        string paramArrayName = StringHelpers.GetLastWord(parameters[index].TrimEnd(new char[] { ']', '[' }));
                        parameters[index] = "params object[] " + paramArrayName;
                        changed = true;
                    }
                    else if (compact.StartsWith("[ParamArray]array<") || compact.StartsWith("[ParamArrayAttribute]array<") || compact.StartsWith("[System::ParamArrayAttribute]array<"))
                    {
                        string paramArrayName = StringHelpers.GetLastWord(parameters[index].TrimEnd(new char[] { ']', '[' }));
                        int angleIndex = parameters[index].IndexOf('<');
                        string elementType = StringHelpers.GetInnerText(parameters[index], angleIndex, ArgumentGrouping.Angle);
                        // The element type is the text inside the angle brackets: "[ParamArray]
                        // array<int> xs" becomes "params int[] xs".
                        parameters[index] = "params " + elementType + "[] " + paramArrayName;
                        changed = true;
                    }
                    else
                    {
                        // Other attributes are set aside and the parameter continues without them.
                        attributes[index] = parameters[index].Substring(0, attributeEnd + 1);
                        parameters[index] = parameters[index].Substring(attributeEnd + 1).TrimStart(new char[0]);
                    }
                }
            }

            StringHelpers.ReplaceWord(ref parameters[index], "volatile ", "", false, false, true);

            bool isConst = StringHelpers.IndexOfWord(parameters[index], _g1560._g1571, 0, false, true) > -1;

            if (isConst)
            {
                // 'const' is not supported on method parameters in C#:
                ExpressionConverter._g154(ref parameters[index]);

                changed = true;
            }

            bool isNonConstReference = false;

            int percentIndex = parameters[index].IndexOf('%');
            if (percentIndex > -1)
            {
                // Tracking reference:
                if (!isConst)
                {
                    // A non-const tracking reference sets _g1713, which puts _g1560._g1611 in
                    // front of the rebuilt parameter.
                    parameterInfos[index]._g1713 = true;
                }

                StringHelpers.ReplaceAll(ref parameters[index], " % ", " ", false);
                StringHelpers.ReplaceAll(ref parameters[index], "%", "", false);

                // Keep a space between the type and the name:
                if (percentIndex < parameters[index].Length && parameters[index][percentIndex] != ' ' && parameters[index][percentIndex - 1] != ' ')
                {
                    parameters[index] = parameters[index].Insert(percentIndex, " ");
                }

                StringHelpers.CollapseSpaces(ref parameters[index]);

                changed = true;
            }
            else
            {
                int ampersandIndex = parameters[index].IndexOf('&');

                // _g1714 records that '&' appeared, whether or not the reference is const.
                parameterInfos[index]._g1714 = ampersandIndex > -1;

                if (parameterInfos[index]._g1714)
                {
                    if (!isConst)
                    {
                        isNonConstReference = true;
                        parameterInfos[index]._g1713 = true;
                    }

                    StringHelpers.ReplaceAll(ref parameters[index], " & ", " ", false);
                    StringHelpers.ReplaceAll(ref parameters[index], "&", "", false);

                    // Keep a space between the type and the name:
                    if (ampersandIndex < parameters[index].Length && parameters[index][ampersandIndex] != ' ' && parameters[index][ampersandIndex - 1] != ' ' && parameters[index][ampersandIndex - 1] != '*')
                    {
                        parameters[index] = parameters[index].Insert(ampersandIndex, " ");
                    }

                    StringHelpers.CollapseSpaces(ref parameters[index]);

                    changed = true;
                }
            }

            if (isPrototype || declarationKind == LineCodeType.FunctionPointer)
            {
                // Name unnamed prototype parameters:
                string bareType = parameters[index].TrimEnd(new char[] { '*', '&', ' ' });
                changed = true;
                // A bare type gets a generated name, numbered by position when there are several
                // parameters: "int, char*" gives "int NamelessParameter1" and "char*
                // NamelessParameter2".
                if (!isIndexer && bareType.IndexOf(' ') == -1 && bareType != "...")
                {
                    parameters[index] = parameters[index].TrimEnd(new char[0]) + " NamelessParameter" + (parameters.Length > 1 ? System.Convert.ToString(index + 1) : "");
                }
            }

            int defaultIndex = StringHelpers.IndexOf(parameters[index], '=', 0, false);

            bool hasDefault;

            if (defaultIndex > -1)
            {
                // Defaults are appended in parameter order and cut from the text; the last entry
                // is read again for the optional-parameter form below.
                defaultValues.Add(parameters[index].Substring(defaultIndex + 1).Trim());

                parameters[index] = parameters[index].Substring(0, defaultIndex).Trim();
                changed = true;

                hasDefault = true;
            }
            else if (parameters[index].Trim() == "..." && defaultValues.Count > 0)
            {
                // A "..." after defaulted parameters adds an empty default, which keeps
                // requiredCount in ConvertMethodHeader from counting it as required.
                defaultValues.Add("");
                changed = true;

                hasDefault = true;
            }
            else
            {
                hasDefault = false;
            }

            string arrayBrackets = "";

            bool isDoublePointer = false;

            if (parameters[index].Replace(" ", "").StartsWith("...array<"))
            {
                string paramArrayName = StringHelpers.GetLastWord(parameters[index].TrimEnd(new char[] { ']', '[' }));
                int angleIndex = parameters[index].IndexOf('<');
                string elementType = StringHelpers.GetInnerText(parameters[index], angleIndex, ArgumentGrouping.Angle);
                // For example "...array<int> xs" becomes "params int[] xs".
                parameters[index] = "params " + elementType + "[] " + paramArrayName;
                changed = true;
            }
            // Variable number of arguments expressed with '...':
            else if (parameters[index] == "...")
            {
                hasParamArray = true;
                // hasParamArray tells the caller that a C-style variable argument list was
                // replaced.
                parameters[index] = "params object[] LegacyParamArray";
                changed = true;
            }
            else
            {
                int doubleIndex = parameters[index].IndexOf("**");

                if (doubleIndex > -1)
                {
                    // It's a pointer array parameter:
                    isDoublePointer = true;

                    // Only the text from the "**" on is rewritten, so the type before it stays.
                    string pointerText = parameters[index].Substring(doubleIndex);

                    pointerText = DeclarationHelpers.DoublePointerToArray(pointerText);

                    // DeclarationHelpers.DoublePointerToArray rewrites only the text from the "**" onward.
                    parameters[index] = parameters[index].Substring(0, doubleIndex) + pointerText;
                }
                else
                {
                    isDoublePointer = false;
                }

                if (parameters[index].EndsWith("]"))
                {
                    int openBracket = parameters[index].IndexOf('[');
                    if (openBracket > -1)
                    {
                        string prefix = parameters[index].Substring(0, openBracket).TrimEnd(new char[0]);

                        // When the text before '[' (without stars) equals the StringHelpers._g1241
                        // result, the array has no name: "int[10]" becomes "int
                        // UnnamedParameter1[10]".
                        if (prefix.TrimEnd(new char[] { ' ', '*' }) == StringHelpers._g1241(parameters[index]))
                        {
                            // Unnamed array parameter:
                            int closeBracket = parameters[index].LastIndexOf(']');
                            string bracketText = parameters[index].Substring(openBracket, 1 + closeBracket - openBracket);

                            unnamedCount++;
                            parameters[index] = prefix + " UnnamedParameter" + unnamedCount.ToString() + bracketText;
                            changed = true;
                        }
                    }
                }

                // Check for brackets that are not at the end (multi-dimensional):
                int lastBracket = parameters[index].LastIndexOf(']');

                // Brackets that do not end the parameter mark it as multi-dimensional. The bracket
                // text and rank are recorded, but the parameter is not rewritten here.
                if (lastBracket > -1 && lastBracket < parameters[index].Length - 1)
                {
                    int firstBracket = parameters[index].IndexOf('[');

                    int matchingBracket;
                    matchingBracket = StringHelpers.GetLastClosingIndex(parameters[index], firstBracket, ArgumentGrouping.Square);

                    int bracketLength;
                    bracketLength = 1 + matchingBracket - firstBracket;

                    arrayBrackets = parameters[index].Substring(firstBracket, bracketLength);

                    rank = 1 + StringHelpers.CountOf(arrayBrackets, "][", false);

                    isMultiDimensional = true;
                    changed = true;
                }
                else if (parameters[index].EndsWith("]"))
                {
                    isArray = true;

                    string sizeText = "";
                    // sizeText receives any size inside the brackets and arrayBrackets the bare
                    // form; both are changed together for double pointers just below.
                    DeclarationHelpers.ExtractArrayBrackets(ref parameters[index], out sizeText, out arrayBrackets);

                    if (isDoublePointer)
                    {
                        sizeText = sizeText.Replace(",", "][");
                        arrayBrackets = arrayBrackets.Replace(",", "][");
                    }

                    // Spacing stars this way keeps the type and the name apart when the stars are
                    // removed later.
                    parameters[index] = parameters[index].Replace(" *", " * ");

                    if (StringHelpers.IndexOfWord(parameters[index], DeclarationHelpers.CharTypeName, 0, false, true) > -1)
                    {
                        // Char arrays are converted to strings:
                        if (parameters[index].IndexOf('*') > -1)
                        {
                            // For DeclarationHelpers.CharTypeName arrays, a pointer keeps all its brackets on string.
                            // Otherwise one dimension folds into the string: two dimensions give
                            // string[] and three give string[,], since PadLeft adds dimensions - 2
                            // commas.
                            StringHelpers.ReplaceWord(ref parameters[index], DeclarationHelpers.CharTypeName, "string" + arrayBrackets, false, false, true);
                        }
                        else if (arrayBrackets.IndexOf(',') > -1)
                        {
                            int dimensions;
                            dimensions = 1 + StringHelpers.CountOf(arrayBrackets, ',', false);

                            if (dimensions == 2)
                            {
                                StringHelpers.ReplaceWord(ref parameters[index], DeclarationHelpers.CharTypeName, "string[]", false, false, true);
                            }
                            else
                            {
                                // For example three dimensions give PadLeft(1, ',') and so
                                // "string[,]".
                                StringHelpers.ReplaceWord(ref parameters[index], DeclarationHelpers.CharTypeName, "string[" + "".PadLeft(dimensions - 2, ',') + "]", false, false, true);
                            }
                        }
                        else
                        {
                            StringHelpers.ReplaceWord(ref parameters[index], DeclarationHelpers.CharTypeName, "string", false, false, true);
                            isCharString = true;
                        }

                        if (!isMainArguments)
                        {
                            // Char arrays and pointers, other than the Main arguments, are marked
                            // with _g1713.
                            parameterInfos[index]._g1713 = true;
                        }
                    }
                    else
                    {
                        if (parameters[index].EndsWith(")"))
                        {
                            // e.g. int (name[]) (int)
                            int parenOpen = StringHelpers.GetOpeningIndex(parameters[index], parameters[index].Length - 1, ArgumentGrouping.Round);
                            if (parenOpen > -1)
                            {
                                // A parenthesized declarator never gets the modifier flag. When it
                                // holds "(*", one extra dimension is added: "[]" becomes "[,]".
                                parameterInfos[index]._g1713 = false;

                                if (parameters[index].Contains("(*"))
                                {
                                    arrayBrackets = "[," + arrayBrackets.Substring(1);
                                }

                                parameters[index] = parameters[index].Replace("(*", "(* ");
                                parameters[index] = parameters[index].Replace("(&", "(& ");

                                // Remove the outer parentheses:
                                parameters[index] = parameters[index].Remove(parameters[index].Length - 1, 1);
                                parameters[index] = parameters[index].Remove(parenOpen, 1);
                            }
                        }

                        // Move the brackets from the identifier to the type:
                        string identifierName = StringHelpers.GetLastWord(parameters[index]);

                        // The brackets go right before the space in front of the name, and the
                        // stars are removed: "int * values" with "[]" becomes "int[] values".
                        parameters[index] = parameters[index].Insert(parameters[index].Length - identifierName.Length - 1, arrayBrackets);

                        parameters[index] = parameters[index].Replace("*", "");

                        parameters[index] = parameters[index].Replace("  [", "[");
                        parameters[index] = parameters[index].Replace(" [", "[");

                        StringHelpers.CollapseSpaces(ref parameters[index]);
                    }

                    changed = true;
                }
            }

            string converted = parameters[index];

            // DeclarationHelpers._g930 is applied to a copy, so changed can compare the result
            // with the original.
            DeclarationHelpers._g930(ref converted);

            if (converted != parameters[index])
            {
                changed = true;
            }
            parameters[index] = converted;

            string typeName;
            if (parameters[index].EndsWith("*"))
            {
                // A parameter ending in '*' has no name yet, so the type is the whole text without
                // trailing marks.
                typeName = parameters[index].TrimEnd(new char[] { '*', '&', '^', ' ' });
            }
            else
            {
                typeName = StringHelpers._g1241(parameters[index]);
            }

            string genericArguments = "";

            int genericStart = parameters[index].IndexOf('<');

            if (genericStart > -1)
            {
                int genericEnd = StringHelpers.GetTemplateClosingIndex(parameters[index], genericStart);

                if (genericEnd > -1)
                {
                    // The generic text is cleaned of '^', '*' and '&' and then written back into
                    // the parameter.
                    string originalGenerics = parameters[index].Substring(genericStart, 1 + genericEnd - genericStart);

                    genericArguments = originalGenerics;

                    genericArguments = genericArguments.Replace("^", "");
                    genericArguments = genericArguments.Replace("*", "");
                    genericArguments = genericArguments.Replace("&", "");

                    parameters[index] = parameters[index].Replace(originalGenerics, genericArguments);

                    if (typeName == "std::initializer_list" || typeName == "initializer_list")
                    {
                        parameterInfos[index]._g1715 = true;
                        parameterInfos[index]._g1716 = StringHelpers.GetInnerText(genericArguments, 0, ArgumentGrouping.Angle).Trim();

                        // An initializer_list parameter becomes ClassicVector with the same
                        // generic arguments, and the element type is kept in _g1716:
                        // "std::initializer_list<int> xs" gives "ClassicVector<int> xs" and "int".
                        string vectorType = "ClassicVector";
                        if (typeName == "std::initializer_list")
                        {
                            parameters[index] = parameters[index].Replace("std::initializer_list", vectorType);
                        }
                        else
                        {
                            parameters[index] = parameters[index].Replace("initializer_list", vectorType);
                        }

                        typeName = vectorType;
                        changed = true;
                    }
                }
            }

            string argumentName;
            // When the text without trailing marks is the type itself, the parameter has no name.
            // A prototype leaves it unnamed; otherwise a generated name is appended.
            if (parameters[index].TrimEnd(new char[] { '*', '&', '^', ' ' }) == typeName)
            {
                // The parameter has no name:
                if (isPrototype)
                {
                    argumentName = "";
                }
                else
                {
                    unnamedCount++;
                    argumentName = "UnnamedParameter" + unnamedCount;

                    parameters[index] = parameters[index] + " " + argumentName;
                    changed = true;
                }
            }
            else
            {
                argumentName = StringHelpers.GetLastWord(parameters[index]);
            }

            if (argumentName.Length != 0 || isPrototype)
            {
                if (typeName.Length != 0)
                {
                    ParameterType typeKind;

                    typeKind = CompilationUnitManager.GetTypeKind(typeName);

                    bool isPrimitive;

                    isPrimitive = BasicTypeInfo.IsBasicType(typeName);

                    // A non-const '&' keeps its modifier only for types that BasicTypeInfo.IsBasicType
                    // accepts. '%' parameters are unaffected because isNonConstReference is set
                    // only on the '&' path.
                    if (isNonConstReference && parameterInfos[index]._g1713 && !isPrimitive)
                    {
                        // For non-basic types a non-const '&' loses the modifier flag set earlier,
                        // so only basic types keep it.
                        parameterInfos[index]._g1713 = false;
                    }

                    int starIndex = parameters[index].IndexOf('*');

                    // A '*' outside generic arguments makes this a pointer:
                    bool isPointer;

                    // A star inside angle brackets belongs to a generic argument and does not make
                    // the parameter a pointer.
                    if (starIndex > -1 && !StringHelpers.IsInsideBrackets(parameters[index], starIndex, ArgumentGrouping.Angle))
                    {
                        isPointer = true;
                    }
                    else
                    {
                        isPointer = false;
                    }

                    if (isPointer)
                    {
                        if (isPrototype && argumentName.Length == 0)
                        {
                            // An unnamed pointer in a prototype only loses its trailing stars; a
                            // basic non-const type also gets the modifier flag.
                            parameters[index] = parameters[index].TrimEnd(new char[] { '*', ' ' });
                            changed = true;

                            if (!isConst)
                            {
                                if (isPrimitive)
                                {
                                    parameterInfos[index]._g1713 = true;
                                }
                            }
                        }
                        else if (DeclarationHelpers.RemovePointerMark(ref parameters[index], argumentName))
                        {
                            // "char*" becomes string:
                            if (StringHelpers.IndexOfWord(parameters[index], DeclarationHelpers.CharTypeName, 0, false, true) > -1)
                            {
                                // A char pointer becomes string, which also keeps it out of the
                                // array conversion below.
                                StringHelpers.ReplaceWord(ref parameters[index], DeclarationHelpers.CharTypeName, "string", false, false, true);
                                isCharString = true;
                            }
                            changed = true;

                            // A pointer that DeclarationReader.IsUsedAsArray reports in use as an array becomes
                            // "Type[] name" instead of being flagged. String types and char
                            // strings are excluded.
                            if (!isCharString && !parameters[index].Contains("[") && StringHelpers.IndexOf(typeName, "string", 0) == -1 && DeclarationReader.IsUsedAsArray(argumentName, lines, lineIndex, typeName, "", false))
                            {
                                // The pointer is used as an array:
                                isPointer = false;
                                isArray = true;

                                string arrayName = StringHelpers.GetLastWord(parameters[index]);

                                // "[] " goes before the name: "int v" becomes "int[] v" once the
                                // spacing is tidied.
                                parameters[index] = parameters[index].Insert(parameters[index].Length - arrayName.Length - 1, "[] ");

                                parameters[index] = parameters[index].Replace("  [", "[");
                                parameters[index] = parameters[index].Replace(" [", "[");

                                StringHelpers.CollapseSpaces(ref parameters[index]);
                            }
                            else if (!isConst && !isMainArguments)
                            {
                                if (isPrimitive)
                                {
                                    // For example a non-const "int* count" is flagged, so the
                                    // rebuilt list reads _g1560._g1611 + " int count".
                                    parameterInfos[index]._g1713 = true;
                                }
                            }
                        }
                    }

                    if (!isPrototype && !isPreScan && declarationKind != LineCodeType.FunctionPointer)
                    {
                        // Parameters are recorded only in the main pass of a real method body,
                        // with a pointer flag for single and double pointers and the array
                        // brackets only when the parameter became an array.
                        Statements.RecordMemberDetail(argumentName, true, false, false, "", false, typeName, true, 0, false, isPointer || isDoublePointer, hadHandle,
                            typeKind, isCharString, isMultiDimensional, rank, false, isArray ? arrayBrackets : "", genericArguments, false, "", _g1031.GetTemplateParameterIndex(typeName), false, false);
                    }

                    if (ParameterOptions.UseOptionalParameters)
                    {
                        if (hasDefault && defaultValues != null)
                        {
                            // The default just collected for this parameter is the last entry in
                            // defaultValues, so it is appended here as " = value".
                            parameters[index] = parameters[index] + " = " + defaultValues[defaultValues.Count - 1];
                        }
                    }
                }
            }

            // Escape names that are C# keywords:
            if (KeywordCheck.IsCSharpKeyword(argumentName))
            {
                // Parameter names that are C# keywords become verbatim identifiers; the
                // replacement covers the whole parameter text.
                StringHelpers.ReplaceWord(ref parameters[index], argumentName, "@" + argumentName, true, false, true);
                changed = true;
            }

            if (KeywordCheck.IsCSharpKeyword(typeName) && !BasicTypeInfo.IsBasicType(typeName) && typeName != "params")
            {
                // The same escape applies to the type, except for basic types and "params".
                StringHelpers.ReplaceWord(ref parameters[index], typeName, "@" + typeName, false, false, true);
                changed = true;
            }
        }

        bool isFunctionPointerEntry = declarationKind == LineCodeType.FunctionPointer && functionPointers != null && functionPointers.ContainsKey(methodName);

        // A function pointer entry needs the list even when nothing changed, so the list is built
        // in either case but line is rewritten only on change.
        if (changed || isFunctionPointerEntry)
        {
            string parameterList = "";

            for (int index = 0; index < parameters.Length; index++)
            {
                if (index > 0)
                {
                    parameterList += ", ";
                }

                // Each item is attribute text, then _g1560._g1611 when _g1713 is set, then the
                // parameter.
                parameterList = parameterList + attributes[index] + (parameterInfos[index]._g1713 ? _g1560._g1611 + " " : "") + parameters[index];
            }

            if (changed)
            {
                StringHelpers.ReplaceRange(ref line, openIndex + 1, parameterText.Length, parameterList);
            }

            if (isFunctionPointerEntry)
            {
                functionPointers[methodName].ParameterList = parameterList;
            }
        }
    }

    /// <summary>
    /// Turns an operator[] method into a C# indexer. The header is renamed to _g1560._g1621 with
    /// square brackets, and the body is wrapped in a _g1560._g1589 accessor. When hasSetter is set,
    /// an empty _g1560._g1616 accessor follows with a comment saying its logic could not be
    /// determined. A prototype instead gets "{get; set;}" appended and the lines are left alone.
    /// </summary>
    internal static void ConvertToIndexer(ref string line, List<string> lines, int lineIndex, bool isPrototype, bool hasSetter)
    {
        int depth = 0;

        string indent = StringHelpers.GetIndent(line);

        // The spacing around the operator is normalized first, so the two replacements below can
        // find both "&" + _g1604 + "[]" and _g1604 + "[]" in one form each.
        line = line.Replace("& " + _g1560._g1604, "&" + _g1560._g1604);
        line = line.Replace(_g1560._g1604 + " [", _g1560._g1604 + "[");
        line = line.Replace(_g1560._g1604 + "[ ", _g1560._g1604 + "[");
        StringHelpers.ReplaceAll(ref line, "&" + _g1560._g1604 + "[]", _g1560._g1621, false);
        StringHelpers.ReplaceAll(ref line, _g1560._g1604 + "[]", _g1560._g1621, false);

        // Turn the parameter parentheses into indexer brackets:
        int closeParen = line.LastIndexOf(')');
        int openParen = StringHelpers.GetOpeningIndex(line, closeParen, ArgumentGrouping.Round);
        if (closeParen > -1 && openParen > -1)
        {
            StringHelpers.ReplaceRange(ref line, openParen, 1, "[");
            StringHelpers.ReplaceRange(ref line, closeParen, 1, "]");
        }

        if (isPrototype)
        {
            line = line.TrimEnd(new char[] { ';' }) + "{get; set;}";
            return;
        }
        int index;
        string text, comment;
        // Wrap the existing method body in a get accessor:
        for (index = lineIndex + 1; index < lines.Count; index++)
        {
            text = lines[index];

            CodeHelpers.ExtractComment(ref text, out comment);

            if (text.Trim() == "{")
            {
                depth++;
                if (depth == 1)
                {
                    lines.Insert(index + 1, indent + _g1560._g1589);
                    lines.Insert(index + 2, indent + "{");
                }
                else
                {
                    // Prefix normal code with tabs:
                    lines[index] = CodeHelpers.Indent + lines[index];
                }
            }
            else if (LineScanner.IsClosingBraceLine(text.Trim()))
            {
                depth--;

                if (depth == 1)
                {
                    // The method's own '}' brings depth back to 1. The accessor's '}' is inserted
                    // before it, so the method brace stays last and unindented.
                    lines.Insert(index, CodeHelpers.Indent + indent + "}");

                    if (!hasSetter)
                    {
                        break;
                    }
                    else
                    {
                        // The setter stub goes between the accessor's '}' and the method's '}',
                        // and the method returns without indenting that closing brace.
                        lines.Insert(index + 1, CodeHelpers.Indent + indent + _g1560._g1616);
                        lines.Insert(index + 2, CodeHelpers.Indent + indent + "{");
                        lines.Insert(index + 3, "//" + _g823._g826 + System.Windows.Forms.Application.ProductName + " cannot determine the 'set' logic for this indexer:");
                        lines.Insert(index + 4, CodeHelpers.Indent + indent + "}");
                        return;
                    }
                }
                else
                {
                    // Prefix normal code with tabs:
                    lines[index] = CodeHelpers.Indent + lines[index];
                }
            }
            else
            {
                // Prefix normal code with tabs:
                lines[index] = CodeHelpers.Indent + lines[index];
            }
        }
    }

    /// <summary>
    /// Collapses a property block into a one-line auto-property. Every line after lineIndex is
    /// removed up to and including the block's closing brace, while the code notes which accessors
    /// were present and, for an indexer, the index parameter. The header is then rebuilt from its
    /// indent, _g1560._g1561 unless in an interface, the type, and the name or _g1560._g1621[…],
    /// followed by the accessor list.
    /// </summary>
    internal static void CollapseProperty(ref string line, string propertyName, List<string> lines, int lineIndex, bool isInterface, bool isIndexer)
    {
        int depth = 0;

        bool hasGetter = false;

        bool hasSetter = false;

        int nameIndex = StringHelpers.IndexOfWord(line, propertyName, 0, false, true);

        // Remove a '^' before the property name:
        if (StringHelpers.PreviousNonSpaceChar(line, nameIndex - 1) == '^')
        {
            // The last '^' before the name is removed and the name's position is found again,
            // because the removal moved it.
            int caretIndex = line.Substring(0, nameIndex).LastIndexOf('^');
            if (caretIndex > -1)
            {
                line = line.Remove(caretIndex, 1);

                StringHelpers.CollapseSpaces(ref line);

                nameIndex = line.IndexOf(propertyName);
            }
        }

        // The type is the text before the name, read after the '^' was removed.
        string typeName = DeclarationReader.GetTypeBefore(line, nameIndex);

        string indexParameter = "";

        // Remove the existing accessor bodies:
        for (int index = lineIndex + 1; index < lines.Count; index++)
        {
            string text = lines[index];

            string comment;

            CodeHelpers.ExtractComment(ref text, out comment);

            // The line is removed before it is classified, so both braces and the accessor headers
            // are removed too.
            lines.RemoveAt(index);
            index--;

            if (text.Trim() == "{")
            {
                depth++;
            }
            else if (LineScanner.IsClosingBraceLine(text.Trim()))
            {
                depth--;
                if (depth == 0)
                {
                    break;
                }
            }
            else if (StringHelpers.IndexOf(text, _g1560._g1631 + " " + _g1560._g1616, 0, false, true) > -1)
            {
                // A line containing _g1560._g1631 + " " + _g1560._g1616 counts as the setter.
                hasSetter = true;
            }
            else if (StringHelpers.IndexOf(text, " " + _g1560._g1589, 0, false, true) > -1 || StringHelpers.IndexOf(text, "^" + _g1560._g1589, 0, false, true) > -1)
            {
                // A getter is matched with a leading space or '^' before _g1560._g1589, so the
                // keyword is not matched inside a longer word.
                hasGetter = true;
                if (isIndexer)
                {
                    // Use the getter's parameter as the index:
                    int parenIndex = StringHelpers.IndexOf(text, '(', 0, false);

                    if (parenIndex > -1)
                    {
                        string getterParameters = StringHelpers.GetInnerText(text, parenIndex, ArgumentGrouping.Round).Trim();

                        int closeBracket = line.LastIndexOf(']');
                        if (closeBracket > -1)
                        {
                            int openBracket = StringHelpers.GetOpeningIndex(line, closeBracket, ArgumentGrouping.Square);

                            if (openBracket > -1)
                            {
                                indexParameter = getterParameters;
                                // Any '^' in the getter's parameters becomes a space and the
                                // spaces collapse, so "int^ i" becomes "int i".
                                StringHelpers.ReplaceAll(ref indexParameter, "^", " ", true);

                                StringHelpers.CollapseSpaces(ref indexParameter);
                            }
                        }
                    }
                }
            }
        }

        // Use the indexer brackets if no named index was found above:
        if (isIndexer)
        {
            // A parameter without a space has no name. The bracket text plus " index" is used
            // instead, so "[int]" becomes "[int index]".
            if (indexParameter.Length == 0 || indexParameter.IndexOf(' ') == -1)
            {
                int closeBracket = line.LastIndexOf(']');

                if (closeBracket > -1)
                {
                    int openBracket = StringHelpers.GetOpeningIndex(line, closeBracket, ArgumentGrouping.Square);

                    if (openBracket > -1)
                    {
                        indexParameter = line.Substring(openBracket + 1, closeBracket - openBracket - 1) + " index";
                    }
                }
            }
        }

        line = StringHelpers.GetIndent(line);

        if (!isInterface)
        {
            line = line + _g1560._g1561 + " ";
        }
        line = line + typeName + " ";

        if (isIndexer)
        {
            line = line + _g1560._g1621 + "[" + indexParameter + "]";
        }
        else
        {
            line = line + propertyName;
        }

        if (hasGetter)
        {
            if (hasSetter)
            {
                // With both accessors the result ends in "{_g1589; _g1616;}". With neither, the
                // header ends without any accessor list.
                line = line + " {" + _g1560._g1589 + "; " + _g1560._g1616 + ";" + "}";
                return;
            }
        }

        if (hasGetter)
        {
            line = line + " {" + _g1560._g1589 + ";" + "}";
        }
        else if (hasSetter)
        {
            line = line + " {" + _g1560._g1616 + ";" + "}";
        }
    }

    /// <summary>
    /// Rewrites the accessor headers of a property block into C# accessor lines and leaves the
    /// bodies in place. Access labels are applied to the accessors. The setter's parameter name
    /// becomes _g1560._g1629 in its body. Override, virtual, sealed and new flags found on the
    /// accessors are moved onto the property line, and an explicit implementation shared by the
    /// accessors renames the property. Lines after lineIndex are rewritten up to the block's
    /// closing brace.
    /// </summary>
    internal static void ConvertPropertyBlock(ref string line, string propertyName, List<string> lines, int lineIndex, string getterModifiers, string setterModifiers, bool isIndexer, out bool
        isExplicitImplementation)
    {
        isExplicitImplementation = false;

        int depth = 0;

        bool inSetter = false;

        int nameIndex = line.LastIndexOf(propertyName);

        string typeName = DeclarationReader.GetTypeBefore(line, nameIndex);

        string accessorType = "";
        string commentType = "";

        string valueName = "";

        bool isOverride = false;
        bool isVirtual = false;
        bool isSealed = false;
        bool isNew = false;

        // The _g1560._g1607 keyword is removed from the header before anything else is added to
        // it.
        StringHelpers.ReplaceAll(ref line, _g1560._g1607 + " ", "", false);

        string implementedName = "";

        for (int index = lineIndex + 1; index < lines.Count; index++)
        {
            string text = lines[index];

            string comment;

            CodeHelpers.ExtractComment(ref text, out comment);

            if (DeclarationHelpers.IsAccessLabelLine(text, out commentType))
            {
                accessorType = commentType;

                // A line matched by DeclarationHelpers.IsAccessLabelLine is removed, and its type applies to the accessors
                // that follow.
                lines.RemoveAt(index);
                index--;
            }
            else
            {
                if (DeclarationHelpers.RemoveAccessLabel(ref text, out commentType))
                {
                    accessorType = commentType;
                }

                // String properties: replace the char pointer type in the accessor:
                if (typeName == "string" && StringHelpers.IndexOfWord(text, _g1560._g1589, 0, false, true) > -1)
                {
                    // Only getter lines of string properties have their DeclarationHelpers.CharTypeName pointer type
                    // replaced.
                    StringHelpers.ReplaceWord(ref text, DeclarationHelpers.CharTypeName + "*", "string ", false, false, true);
                    // Both spacings of the char pointer type become "string " before the spaces
                    // are collapsed.
                    StringHelpers.ReplaceWord(ref text, DeclarationHelpers.CharTypeName + " *", "string ", false, false, true);

                    StringHelpers.CollapseSpaces(ref text);
                }

                if (text.Trim() == "{")
                {
                    depth++;
                }
                else if (LineScanner.IsClosingBraceLine(text.Trim()))
                {
                    depth--;
                    if (depth == 0)
                    {
                        // The closing brace ends the walk without being rewritten, so it keeps its
                        // original text.
                        break;
                    }
                }
                else if (StringHelpers.IndexOf(text, _g1560._g1631 + " " + _g1560._g1616, 0, false, true) > -1)
                {
                    inSetter = true;
                    // For a target such as "= I::Count::set", the text between '=' and "::set"
                    // gives "I.Count". Accessors that name different properties clear
                    // implementedName.
                    string target = DeclarationReader.GetExplicitImplementation(text);
                    if (target.Length > 0)
                    {
                        int setIndex = target.LastIndexOf("::set");
                        int assignIndex = target.IndexOf('=');
                        if (setIndex > 0 && assignIndex >= 0)
                        {
                            // Get the implemented property name:
                            string implemented = target.Substring(assignIndex + 1, setIndex - assignIndex - 1).Trim().Replace("::", ".");
                            if (implementedName.Length == 0)
                            {
                                implementedName = implemented;
                            }
                            else if (implementedName != implemented)
                            {
                                implementedName = "";
                            }
                        }
                    }

                    if (StringHelpers.IndexOfWord(text, _g1560._g1605, 0, false, true) > -1)
                    {
                        isOverride = true;
                    }
                    if (StringHelpers.IndexOfWord(text, _g1560._g1630, 0, false, true) > -1)
                    {
                        isVirtual = true;
                    }
                    if (StringHelpers.IndexOfWord(text, _g1560._g1615, 0, false, true) > -1)
                    {
                        isSealed = true;
                    }
                    if (StringHelpers.IndexOfWord(text, _g1560._g1601, 0, false, true) > -1)
                    {
                        isNew = true;
                    }

                    if (text.IndexOf('(') > -1)
                    {
                        string[] parameterNames = DeclarationReader.GetParameterNames(text);

                        if (parameterNames.Length >= 1)
                        {
                            // The setter's last parameter name is the one replaced by
                            // _g1560._g1629 in the setter body.
                            valueName = parameterNames[parameterNames.Length - 1];
                        }
                    }

                    if (setterModifiers.Length > 0)
                    {
                        // setterModifiers take precedence over a type found by DeclarationHelpers.IsAccessLabelLine or
                        // DeclarationHelpers.RemoveAccessLabel.
                        text = StringHelpers.GetIndent(text) + setterModifiers + " " + _g1560._g1616;
                    }
                    else if (accessorType.Length > 0)
                    {
                        text = StringHelpers.GetIndent(text) + accessorType + " " + _g1560._g1616;
                    }
                    else
                    {
                        text = StringHelpers.GetIndent(text) + _g1560._g1616;
                    }
                }
                else if (StringHelpers.IndexOf(text, " " + _g1560._g1589, 0, false, true) > -1 || StringHelpers.IndexOf(text, "^" + _g1560._g1589, 0, false, true) > -1)
                {
                    // A getter line ends the setter, so the renaming below stops applying.
                    inSetter = false;

                    string target = DeclarationReader.GetExplicitImplementation(text);

                    if (target.Length > 0)
                    {
                        int getIndex = target.LastIndexOf("::get");
                        int assignIndex = target.IndexOf('=');
                        if (getIndex > 0 && assignIndex >= 0)
                        {
                            // Get the implemented property name:
                            string implemented = target.Substring(assignIndex + 1, getIndex - assignIndex - 1).Trim().Replace("::", ".");
                            if (implementedName.Length == 0)
                            {
                                implementedName = implemented;
                            }
                            else if (implementedName != implemented)
                            {
                                implementedName = "";
                            }
                        }
                    }

                    if (StringHelpers.IndexOfWord(text, _g1560._g1605, 0, false, true) > -1)
                    {
                        isOverride = true;
                    }

                    if (StringHelpers.IndexOfWord(text, _g1560._g1630, 0, false, true) > -1)
                    {
                        isVirtual = true;
                    }

                    if (StringHelpers.IndexOfWord(text, _g1560._g1615, 0, false, true) > -1)
                    {
                        isSealed = true;
                    }

                    if (StringHelpers.IndexOfWord(text, _g1560._g1601, 0, false, true) > -1)
                    {
                        isNew = true;
                    }

                    if (isIndexer)
                    {
                        // Use the getter's parameter as the index:
                        int parenIndex = StringHelpers.IndexOf(text, '(', 0, false);

                        if (parenIndex > -1)
                        {
                            string getterParameters = StringHelpers.GetInnerText(text, parenIndex, ArgumentGrouping.Round);

                            int closeBracket = line.LastIndexOf(']');
                            if (closeBracket > -1)
                            {
                                int openBracket = StringHelpers.GetOpeningIndex(line, closeBracket, ArgumentGrouping.Square);

                                if (openBracket > -1)
                                {
                                    // Remove any pointer character from the index:
                                    StringHelpers.ReplaceAll(ref getterParameters, "^", " ", true);

                                    StringHelpers.CollapseSpaces(ref getterParameters);

                                    // The brackets in the header take the getter's parameters with
                                    // any '^' removed.
                                    StringHelpers.ReplaceRange(ref line, openBracket, 1 + closeBracket - openBracket, "[" + getterParameters + "]");
                                }
                            }
                        }
                    }

                    if (getterModifiers.Length > 0)
                    {
                        text = StringHelpers.GetIndent(text) + getterModifiers + " " + _g1560._g1589;
                    }
                    else if (accessorType.Length > 0)
                    {
                        text = StringHelpers.GetIndent(text) + accessorType + " " + _g1560._g1589;
                    }
                    else
                    {
                        text = StringHelpers.GetIndent(text) + _g1560._g1589;
                    }
                }
                else if (inSetter && valueName.Length > 0)
                {
                    // Use 'value' in the setter body:
                    StringHelpers.ReplaceAll(ref text, valueName, _g1560._g1629, true);
                }

                // Restore the comment that was removed for parsing:
                if (comment.Length > 0)
                {
                    // The comment removed by CodeHelpers.ExtractComment is put back after the
                    // rewritten text.
                    lines[index] = text + " //" + comment;
                }
                else
                {
                    lines[index] = text;
                }
            }
        }

        bool hasImplementedName;

        if (implementedName.Length > 0)
        {
            hasImplementedName = true;
        }
        else
        {
            hasImplementedName = false;
        }

        if (hasImplementedName)
        {
            isExplicitImplementation = true;

            nameIndex = line.LastIndexOf(propertyName);
            // The property name becomes the implemented name, and override, virtual, new and
            // sealed are all removed, because an explicit implementation carries none of them.
            StringHelpers.ReplaceRange(ref line, nameIndex, propertyName.Length, implementedName);

            StringHelpers.ReplaceWord(ref line, _g1560._g1605 + " ", "", false, false, true);
            StringHelpers.ReplaceWord(ref line, _g1560._g1630 + " ", "", false, false, true);
            StringHelpers.ReplaceWord(ref line, _g1560._g1601 + " ", "", false, false, true);
            StringHelpers.ReplaceWord(ref line, _g1560._g1615 + " ", "", false, false, true);

            return;
        }

        if (isOverride && StringHelpers.IndexOfWord(line, _g1560._g1605, 0, false, true) == -1)
        {
            // The sealed keyword is only added alongside override; without override it only
            // removes virtual.
            line = StringHelpers.GetIndent(line) + _g1560._g1605 + " " + line.TrimStart(new char[0]);

            if (isSealed)
            {
                if (StringHelpers.IndexOfWord(line, _g1560._g1615, 0, false, true) == -1)
                {
                    line = StringHelpers.GetIndent(line) + _g1560._g1615 + " " + line.TrimStart(new char[0]);
                }
            }
        }
        else
        {
            bool hasVirtual;

            if (StringHelpers.IndexOfWord(line, _g1560._g1630, 0, false, true) > -1)
            {
                hasVirtual = true;
            }
            else
            {
                hasVirtual = false;
            }

            if (isSealed)
            {
                if (hasVirtual)
                {
                    StringHelpers.ReplaceWord(ref line, _g1560._g1630 + " ", "", false, false, true);
                }
            }
            else if (isVirtual && !hasVirtual)
            {
                // Virtual is added when an accessor had it, unless sealed is set.
                line = StringHelpers.GetIndent(line) + _g1560._g1630 + " " + line.TrimStart(new char[0]);
            }

            if (isNew && StringHelpers.IndexOfWord(line, _g1560._g1601, 0, false, true) == -1)
            {
                line = StringHelpers.GetIndent(line) + _g1560._g1601 + " " + line.TrimStart(new char[0]);
            }
        }
    }

    /// <summary>
    /// Splits an indexed property into a getter method and a separate setter method. The header is
    /// renamed with _g1560._g1589 + "_", its brackets become parentheses, and they receive the
    /// getter's parameters. Accessor braces and headers are removed, and getter body lines stay in
    /// place with their extra indentation removed. Setter body lines are moved into a method with
    /// _g1560._g1616 + "_" and the setter's parameters, inserted after the block's closing brace.
    /// Prototypes only get the header rewrite.
    /// </summary>
    internal static void SplitIndexedProperty(ref string line, string propertyName, List<string> lines, int lineIndex, string getterModifiers, string setterModifiers, bool isPrototype)
    {
        int depth = 0;

        bool inSetter = false;

        string setterParameters = "";
        string accessorType = "";
        string commentType = "";

        // closingIndex starts right after the header, so the setter method still goes there when
        // no closing brace is found.
        int closingIndex = lineIndex + 1;
        string indent = StringHelpers.GetIndent(line);

        string accessorIndent = "";

        StringHelpers.ReplaceAll(ref line, _g1560._g1607 + " ", "", false);
        // Every occurrence of the property name in the header gets the prefix.
        StringHelpers.ReplaceAll(ref line, propertyName, _g1560._g1589 + "_" + propertyName, false);

        // Turn the indexer brackets into parentheses:
        int closeBracket = line.LastIndexOf(']');

        int openBracket = StringHelpers.GetOpeningIndex(line, closeBracket, ArgumentGrouping.Square);

        // The ']' is replaced before the '[', so the '[' position found earlier is still right.
        StringHelpers.ReplaceRange(ref line, closeBracket, 1, ")");
        StringHelpers.ReplaceRange(ref line, openBracket, 1, "(");

        if (isPrototype)
        {
            return;
        }
        List<string> setterBody = new List<string>();

        for (int index = lineIndex + 1; index < lines.Count; index++)
        {
            string text = lines[index];
            string comment;
            CodeHelpers.ExtractComment(ref text, out comment);

            if (DeclarationHelpers.IsAccessLabelLine(text, out commentType))
            {
                accessorType = commentType;
                lines.RemoveAt(index);
                index--;
            }
            else
            {
                if (DeclarationHelpers.RemoveAccessLabel(ref text, out commentType))
                {
                    accessorType = commentType;
                }

                if (text.Trim() == "{")
                {
                    depth++;
                    // Depth 2 is an accessor's '{', which is removed; the block's own '{' at depth
                    // 1 stays.
                    if (depth == 2)
                    {
                        lines.RemoveAt(index);
                        index--;
                    }
                }
                else if (LineScanner.IsClosingBraceLine(text.Trim()))
                {
                    depth--;
                    if (depth == 0)
                    {
                        // Record the location of the ending brace:
                        closingIndex = index;
                        break;
                    }

                    // An accessor's closing brace brings depth back to 1 and is removed, ending
                    // the setter.
                    if (depth == 1)
                    {
                        if (inSetter)
                        {
                            inSetter = false;
                        }
                        lines.RemoveAt(index);
                        index--;
                    }
                }
                else if (text.TrimStart(new char[0]).StartsWith(_g1560._g1631 + " " + _g1560._g1616))
                {
                    inSetter = true;
                    // accessorIndent is the extra indent the accessor has beyond the header's; it
                    // is removed from each body line that follows.
                    accessorIndent = CodeHelpers.GetExtraIndent(indent, text);
                    int parenIndex = text.IndexOf('(');
                    if (parenIndex > -1)
                    {
                        setterParameters = StringHelpers.GetInnerText(text, parenIndex, ArgumentGrouping.Round);
                    }

                    lines.RemoveAt(index);
                    index--;
                }
                else if (StringHelpers.IndexOf(text, " " + _g1560._g1589, 0, false, true) > -1 || StringHelpers.IndexOf(text, "^" + _g1560._g1589, 0, false, true) > -1)
                {
                    inSetter = false;
                    accessorIndent = CodeHelpers.GetExtraIndent(indent, text);
                    int parenIndex = text.IndexOf('(');
                    if (parenIndex > -1)
                    {
                        string getterParameters = StringHelpers.GetInnerText(text, parenIndex, ArgumentGrouping.Round);
                        StringHelpers.ReplaceAll(ref getterParameters, "^", " ", true);

                        StringHelpers.CollapseSpaces(ref getterParameters);

                        // The bracket positions were found before the brackets became parentheses;
                        // the replacement puts the getter's parameters between them.
                        StringHelpers.ReplaceRange(ref line, openBracket + 1, closeBracket - openBracket - 1, getterParameters);

                        if (getterModifiers.Length > 0)
                        {
                            line = indent + getterModifiers + " " + line.Trim();
                        }
                        else if (accessorType.Length > 0)
                        {
                            line = indent + accessorType + " " + line.Trim();
                        }
                    }
                    lines.RemoveAt(index);
                    index--;
                }
                else
                {
                    // Remove the accessor's extra indentation:
                    if (text != "ignore" && accessorIndent.Length > 0)
                    {
                        StringHelpers.ReplaceAll(ref text, accessorIndent, "", false);
                    }

                    if (inSetter)
                    {
                        // Move the setter body into a separate method (below):
                        if (comment.Length > 0)
                        {
                            setterBody.Add(text + " //" + comment);
                        }
                        else
                        {
                            setterBody.Add(text);
                        }

                        lines.RemoveAt(index);
                        index--;
                    }
                    else
                    {
                        // Restore the comment that was removed for parsing:
                        if (comment.Length > 0)
                        {
                            lines[index] = text + " //" + comment;
                        }
                        else
                        {
                            lines[index] = text;
                        }
                    }
                }
            }
        }

        if (setterBody.Count > 0)
        {
            string setterHeader;

            if (setterModifiers.Length > 0)
            {
                setterHeader = indent + setterModifiers + " " + _g1560._g1631 + " " + _g1560._g1616 + "_" + propertyName + "(" + setterParameters + ")";
            }
            else if (accessorType.Length > 0)
            {
                setterHeader = indent + accessorType + " " + _g1560._g1631 + " " + _g1560._g1616 + "_" + propertyName + "(" + setterParameters + ")";
            }
            else
            {
                setterHeader = indent + _g1560._g1631 + " " + _g1560._g1616 + "_" + propertyName + "(" + setterParameters + ")";
            }

            // Pre-increment places each line after the previous one, so the setter method follows
            // the block's closing brace in order.
            lines.Insert(++closingIndex, setterHeader);
            lines.Insert(++closingIndex, indent + "{");
            for (int bodyIndex = 0; bodyIndex < setterBody.Count; bodyIndex++)
            {
                lines.Insert(++closingIndex, setterBody[bodyIndex]);
            }

            lines.Insert(++closingIndex, indent + "}");
        }
    }

    /// <summary>
    /// Handles methods whose names carry the _g1560._g1589 + "_" or _g1560._g1616 + "_" prefix. A
    /// parameterless getter or a one-parameter setter has its body wrapped by AddAccessorBody and
    /// its header cut right after the name, and then DeclarationHelpers._g959 or _g960 receives the
    /// value type and the closing position. Other signatures are left as they are.
    /// </summary>
    internal static void _g1508(ref string line, string propertyName, string ownerTypeName, List<string> lines, int lineIndex, string namespaceName, string className, Stack<ClassInfo>
        scopes, StringBuilder extraCode, Dictionary<string, string> replacements)
    {
        // closingIndex stays -1 when AddAccessorBody finds no closing brace, and that value is
        // then passed on.
        int closingIndex = -1;

        if (propertyName.StartsWith(_g1560._g1589 + "_"))
        {
            string[] parameterTypes = DeclarationReader.GetParameterTypes(line, false);
            // Only convert simple property get wrappers:
            if (parameterTypes.Length == 0)
            {
                int startIndex = lineIndex + 1;
                string indent = StringHelpers.GetIndent(line);

                AddAccessorBody(lines, _g1560._g1589, "", startIndex, indent, out closingIndex);

                int nameIndex = line.IndexOf(propertyName);
                // The return type is the text before the name; any brackets are removed for the
                // type passed on, so "int[] get_Items()" gives "int".
                string returnType = StringHelpers.TextBefore(line, nameIndex, false).Trim();

                string getterType;
                int bracketIndex = returnType.IndexOf('[');
                if (bracketIndex > -1)
                {
                    getterType = returnType.Substring(0, bracketIndex);
                }
                else
                {
                    getterType = returnType;
                }

                // Cutting after the name removes the empty parameter list, so the header reads
                // like a property.
                line = line.Substring(0, nameIndex + propertyName.Length);
                DeclarationHelpers._g959(lines, ownerTypeName, getterType, closingIndex, indent, namespaceName, className, scopes, extraCode, replacements);
            }
        }
        else if (propertyName.StartsWith(_g1560._g1616 + "_"))
        {
            string[] parameterTypes = DeclarationReader.GetParameterTypes(line, false);

            if (parameterTypes.Length == 1)
            {
                int startIndex = lineIndex + 1;
                string indent = StringHelpers.GetIndent(line);

                string[] parameterNames = DeclarationReader.GetParameterNames(line);
                string valueName;
                if (parameterNames.Length == 1)
                {
                    // A single parameter name becomes the setter's value name; otherwise an empty
                    // name is passed.
                    valueName = parameterNames[0];
                }
                else
                {
                    valueName = "";
                }

                AddAccessorBody(lines, _g1560._g1616, valueName, startIndex, indent, out closingIndex);

                // The _g1560._g1631 word becomes the parameter type, so "void set_Count(int c)"
                // ends as "int set_Count".
                StringHelpers.ReplaceAll(ref line, _g1560._g1631, parameterTypes[0], false);
                int nameIndex = line.IndexOf(propertyName);

                line = line.Substring(0, nameIndex + propertyName.Length);

                DeclarationHelpers._g960(lines, ownerTypeName, parameterTypes[0], closingIndex, indent, namespaceName, className, scopes, extraCode, replacements);
            }
        }
    }

    /// <summary>
    /// Convert get_/set_ accessor methods:
    /// </summary>
    internal static void ConvertAccessorMethods(ref string line, List<string> lines, int lineIndex, string propertyName, bool isInterface)
    {
        bool isGetter = propertyName.StartsWith(_g1560._g1589 + "_");
        bool isSetter = propertyName.StartsWith(_g1560._g1616 + "_");

        bool hasParameters = false;

        string[] parameterTypes = DeclarationReader.GetParameterTypes(line, false);

        if (isGetter && parameterTypes.Length > 0)
        {
            hasParameters = true;
        }
        else if (isSetter && parameterTypes.Length > 1)
        {
            hasParameters = true;
        }

        // The first four characters are removed, so propertyName must be at least four characters
        // long or Substring throws.
        string name = propertyName.Substring(4);

        if (hasParameters)
        {
            // Keep it as a method, without the get_/set_ prefix:
            StringHelpers.ReplaceAll(ref line, " " + propertyName, " " + name, false);

            StringHelpers.ReplaceAll(ref line, "__" + _g1560._g1607 + " ", "", false);

            // DeclarationHelpers._g937 works on the renamed header before the virtual keyword is
            // removed.
            DeclarationHelpers._g937(ref line);

            if (!isInterface)
            {
                StringHelpers.ReplaceWord(ref line, _g1560._g1630 + " ", "", false, false, true);
            }
        }
        else
        {
            bool hasOtherAccessor = false;

            int otherIndex = -1;

            // The search for the other accessor starts on the next line and gives its index in
            // otherIndex.
            if (isGetter && LineScanner.PropertyIsCodeContainingGetAndSetStatements(lines, _g1560._g1616 + "_" + name, lineIndex + 1, false, false, out otherIndex, "", false))
            {
                hasOtherAccessor = true;
            }
            else if (isSetter && LineScanner.PropertyIsCodeContainingGetAndSetStatements(lines, _g1560._g1589 + "_" + name, lineIndex + 1, false, false, out otherIndex, "", false))
            {
                hasOtherAccessor = true;
            }

            string typeName = "";
            if (isGetter)
            {
                typeName = DeclarationReader.GetGetterType(line);
            }
            else if (isSetter)
            {
                typeName = DeclarationReader.GetSetterType(line);
            }

            if (isInterface)
            {
                line = StringHelpers.GetIndent(line) + typeName + " " + name;
            }
            else
            {
                line = StringHelpers.GetIndent(line) + _g1560._g1561 + " " + typeName + " " + name;
            }

            if (hasOtherAccessor)
            {
                // Only that one line is removed, so its body lines, if any, stay where they are.
                lines.RemoveAt(otherIndex);
                line = line + " {" + _g1560._g1589 + "; " + _g1560._g1616 + ";" + "}";
            }
            else if (isGetter)
            {
                line = line + " {" + _g1560._g1589 + ";" + "}";
            }
            else if (isSetter)
            {
                line = line + " {" + _g1560._g1616 + ";" + "}";
            }
        }
    }

    /// <summary>
    /// Wraps a method body in an accessor block. After the opening '{' the accessor keyword and a
    /// new '{' are inserted, inner lines gain one CodeHelpers.Indent, and a '}' goes before the method's
    /// closing brace. For a setter, valueName becomes _g1560._g1629 in body lines.
    /// </summary>
    private static void AddAccessorBody(List<string> lines, string accessorKeyword, string valueName, int startIndex, string indent, out int closingIndex)
    {
        int depth = 0;

        closingIndex = -1;

        for (int index = startIndex; index < lines.Count; index++)
        {
            string text = lines[index];

            string comment;

            CodeHelpers.ExtractComment(ref text, out comment);

            if (text.Trim() == "{")
            {
                depth++;
                if (depth == 1)
                {
                    // As in ConvertToIndexer, the '{' inserted here is visited next and counted, so it is
                    // the method's own '}' that brings depth back to 1.
                    lines.Insert(index + 1, indent + accessorKeyword);
                    lines.Insert(index + 2, indent + "{");
                }
                else
                {
                    // Prefix normal code with tabs:
                    lines[index] = CodeHelpers.Indent + lines[index];
                }
            }
            else if (LineScanner.IsClosingBraceLine(text.Trim()))
            {
                depth--;
                if (depth == 1)
                {
                    // closingIndex is set before the insert, so it ends up on the inserted
                    // accessor brace.
                    closingIndex = index;
                    lines.Insert(index, CodeHelpers.Indent + indent + "}");
                    break;
                }
                else
                {
                    // Prefix normal code with tabs:
                    lines[index] = CodeHelpers.Indent + lines[index];
                }
            }
            else
            {
                // Prefix normal code with tabs:
                lines[index] = CodeHelpers.Indent + lines[index];

                if (accessorKeyword == _g1560._g1616)
                {
                    // Use 'value' instead of the setter's parameter:
                    string updatedLine = lines[index];
                    // Every body line in the setter, including the inserted keyword line, has the
                    // value name replaced.
                    StringHelpers.ReplaceAll(ref updatedLine, valueName, _g1560._g1629, true, false, true);
                    lines[index] = updatedLine;
                }
            }
        }
    }

    internal static void ConvertDirectives(ref string line)
    {
        if (line.TrimStart(new char[0]).StartsWith("#pragma "))
        {
            if (line.TrimStart(new char[0]).StartsWith("#pragma region"))
            {
                StringHelpers.ReplaceAll(ref line, "#pragma region", "#region", false);
            }
            else if (line.TrimStart(new char[0]).StartsWith("#pragma endregion"))
            {
                StringHelpers.ReplaceAll(ref line, "#pragma endregion", "#endregion", false);
            }
            else
            {
                _g823._g838(MessageTypes.ToDo, "There is no equivalent to most " + OutputLanguage.InputLanguageName + " 'pragma' directives in C#:");
                // The line is kept but turned into a comment, after the message is queued.
                line = "//" + line;
            }
        }
        else if (line.TrimStart(new char[0]).StartsWith("#using "))
        {
            _g823._g838(MessageTypes.ToDo, "Instead of '#using', in C# add a project reference:");
            line = "//" + line;
        }
        else
        {
            StringHelpers.ReplaceAll(ref line, "#else if", "#elif", true, false, true);

            // Remove 'defined' and its parentheses:
            int definedIndex = -1;
            // Each pass finds the next "defined". The ')' is removed before the '(', so the
            // earlier index stays valid. "#if defined(A) && defined(B)" becomes "#if A && B" once
            // the spaces collapse.
            while ((definedIndex = StringHelpers.IndexOfWord(line, "defined", 0, false, true)) > -1)
            {
                if (StringHelpers.NextNonSpaceChar(line, definedIndex + "defined".Length) == '(')
                {
                    int openParen = line.IndexOf('(', definedIndex);
                    if (openParen > -1)
                    {
                        int closeParen = StringHelpers.GetClosingIndex(line, openParen, ArgumentGrouping.Round);
                        if (closeParen > -1)
                        {
                            line = line.Remove(closeParen, 1);

                            line = line.Remove(openParen, 1);
                        }
                    }
                }
                line = line.Remove(definedIndex, "defined".Length);
            }

            StringHelpers.CollapseSpaces(ref line);

            StringHelpers.ReplaceAll(ref line, "#ifdef ", "#if ", true, false, true);
            // "#ifndef X" becomes "#if ! X", which negates the symbol test.
            StringHelpers.ReplaceAll(ref line, "#ifndef", "#if !", true, false, true);

            if (line.TrimStart(new char[0]).StartsWith("#if") || line.TrimStart(new char[0]).StartsWith("#elif"))
            {
                if (line.Trim() == "#if 0")
                {
                    // Only a condition that is exactly "0" becomes "false"; other numbers stay.
                    StringHelpers.ReplaceAll(ref line, "#if 0", "#if false", false, false, true);
                }
                else if (line.Trim() == "#elif 0")
                {
                    StringHelpers.ReplaceAll(ref line, "#elif 0", "#elif false", false, false, true);
                }

                if (line.IndexOf("==") > -1 || line.IndexOf("!=") > -1 || line.IndexOf('>') > -1 || line.IndexOf('<') > -1)
                {
                    _g823._g838(MessageTypes.ToDo, "C# does not allow setting or comparing #define constants:");
                }
            }
        }
    }

    /// <summary>
    /// Replaces each dynamic_cast&lt;T&gt;(x) with "x as T" and turns a following comparison with
    /// _g1560._g1602 or 0 into "x is T". For example, "if (dynamic_cast&lt;Derived*&gt;(p) != 0)"
    /// becomes "if (p is Derived)". Each search starts one past the previous match, so a cast left
    /// unconverted does not stop the loop.
    /// </summary>
    internal static void ConvertDynamicCasts(ref string line)
    {
        int castIndex = -1;
        while ((castIndex = StringHelpers.IndexOf(line, "dynamic_cast", castIndex + 1, false, true)) > -1)
        {
            int angleOpen = line.IndexOf('<', castIndex);
            if (angleOpen != -1)
            {
                int angleClose = StringHelpers.GetTemplateClosingIndex(line, angleOpen);
                if (angleClose != -1)
                {
                    string targetType = StringHelpers.GetInnerText(line, angleOpen, ArgumentGrouping.Angle).Trim();

                    bool isPointerCast;
                    if (targetType.EndsWith("*"))
                    {
                        isPointerCast = true;
                    }
                    else
                    {
                        isPointerCast = false;
                    }

                    // The target type loses trailing '^', '*' and spaces, so "Derived*" becomes
                    // "Derived".
                    targetType = targetType.TrimEnd(new char[] { '^', ' ', '*' });

                    int parenOpen = line.IndexOf('(', angleClose);
                    if (parenOpen != -1)
                    {
                        int parenClose = StringHelpers.GetClosingIndex(line, parenOpen, ArgumentGrouping.Round);
                        if (parenClose != -1)
                        {
                            string operand = StringHelpers.GetInnerText(line, parenOpen, ArgumentGrouping.Round).Trim();

                            if (isPointerCast)
                            {
                                // For a pointer target a leading '&' on the operand is removed:
                                // "&obj" becomes "obj".
                                operand = operand.TrimStart(new char[] { '&', ' ' });
                            }

                            StringHelpers.ReplaceRange(ref line, castIndex, parenClose - castIndex + 1, operand + " as " + targetType);

                            // Comparisons of the cast result with null become 'is' checks:
                            StringHelpers.ReplaceAll(ref line, " !=" + _g1560._g1602, " != " + _g1560._g1602, true);
                            StringHelpers.ReplaceAll(ref line, "!=" + _g1560._g1602, " != " + _g1560._g1602, true);
                            StringHelpers.ReplaceAll(ref line, operand + " as " + targetType + " != " + _g1560._g1602, operand + " is " + targetType, false);

                            StringHelpers.ReplaceAll(ref line, " !=0", " != 0", true);
                            StringHelpers.ReplaceAll(ref line, "!=0", " != 0", true);
                            StringHelpers.ReplaceAll(ref line, operand + " as " + targetType + " != 0", operand + " is " + targetType, false);
                        }
                    }
                }
            }
        }
    }

    internal static void ConvertCasts(ref string line)
    {
        // The three named casts are converted first, and ExpressionConverter.ConvertRemainingCasts
        // then handles what is left.
        ExpressionConverter.ConvertCast(ref line, "static_cast");
        ExpressionConverter.ConvertCast(ref line, "__try_cast");
        ExpressionConverter.ConvertCast(ref line, "safe_cast");

        ExpressionConverter.ConvertRemainingCasts(ref line);
    }

    internal static void _g1513(ref string line)
    {
    }

    internal static void RemoveNeedlessEscapes(ref string line)
    {
        int atIndex = -1;
        // A '@' is kept only where KeywordCheck.IsCSharpKeyword accepts the word after it. The next search starts
        // one past the removed '@', which skips only the word's first letter.
        while ((atIndex = StringHelpers.IndexOf(line, '@', atIndex + 1, true)) >= 0)
        {
            if ((atIndex + 1) == line.Length)
            {
                // This is the last character in the line:
                return;
            }
            else
            {
                // Only the word starting right after the '@' is checked, and an empty word keeps
                // its '@'.
                string word = StringHelpers.GetFirstWord(line.Substring(atIndex + 1));
                if (word.Length > 0 && !KeywordCheck.IsCSharpKeyword(word))
                {
                    // Remove the '@' character, since the word is not a keyword:
                    line = line.Remove(atIndex, 1);
                }
            }
        }
    }

    /// <summary>
    /// Classifies a line that holds only a keyword or brace, ignoring trailing ';' and spaces. At
    /// most one flag is set. isKeywordLine is true unless nothing matched. The checks run in order,
    /// so a line containing _g1560._g1589 in any form never reaches the setter, try, catch,
    /// finally, do or jump checks.
    /// </summary>
    internal static void ClassifyKeywordLine(string line, out bool isKeywordLine, out bool isJumpStatement, out bool isTryKeyword, out bool isCatchKeyword, out bool isFinallyKeyword, out bool isGetAccessor, out bool
        isSetAccessor, out bool isElseKeyword, out bool isDoKeyword, out bool isOpenBrace, out bool isCloseBrace)
    {
        string
            text = line;

        char[] trimCharacters = new char[] { ';', ' ' };

        // "return;" and "return" are matched alike once the ';' is trimmed.
        string trimmed = text.TrimEnd(trimCharacters).Trim();

        isKeywordLine = true;
        isJumpStatement = false;
        isOpenBrace = false;
        isCloseBrace = false;
        isTryKeyword = false;
        isCatchKeyword = false;
        isFinallyKeyword = false;
        isGetAccessor = false;
        isSetAccessor = false;
        isElseKeyword = false;
        isDoKeyword = false;

        if (trimmed == "{")
        {
            isOpenBrace = true;
            return;
        }
        else if (trimmed == "}")
        {
            isCloseBrace = true;
            return;
        }
        else if (trimmed == _g1560._g1577)
        {
            isElseKeyword = true;
            return;
        }
        else if (trimmed == _g1560._g1614)
        {
            isJumpStatement = true;
            return;
        }
        else if (trimmed == _g1560._g1589)
        {
            isGetAccessor = true;
            return;
        }
        else if (StringHelpers.IndexOf(trimmed, _g1560._g1589, 0, false, true) > -1)
        {
            StringHelpers.ReplaceAll(ref line, " ^" + _g1560._g1589, " " + _g1560._g1589, false, false, true);
            StringHelpers.ReplaceAll(ref line, "^ " + _g1560._g1589, " " + _g1560._g1589, false, false, true);
            // An access keyword in front of the getter keyword still counts, as in _g1560._g1606 +
            // " " + _g1560._g1589; other text with the keyword ends the checks with isKeywordLine
            // false.
            if (trimmed == _g1560._g1606 + " " + _g1560._g1589 || trimmed == _g1560._g1609 + " " + _g1560._g1589 || trimmed == _g1560._g1596 + " " +
                _g1560._g1589 || trimmed == _g1560._g1608 + " " + _g1560._g1589 || trimmed == _g1560._g1608 + " " + _g1560._g1596 + " " + _g1560._g1589)
            {
                isGetAccessor = true;
                return;
            }
        }
        else if (trimmed == _g1560._g1616)
        {
            isSetAccessor = true;
            return;
        }
        else if (StringHelpers.IndexOf(trimmed, _g1560._g1616, 0, false, true) > -1)
        {
            // The setter accepts the same five access forms as the getter.
            if (trimmed == _g1560._g1606 + " " + _g1560._g1616 || trimmed == _g1560._g1609 + " " + _g1560._g1616 || trimmed == _g1560._g1596 +
                " " + _g1560._g1616 || trimmed == _g1560._g1608 + " " + _g1560._g1616 || trimmed == _g1560._g1608 + " " + _g1560._g1596 + " " + _g1560._g1616)
            {
                isSetAccessor = true;
                return;
            }
        }
        else if (trimmed == _g1560._g1624)
        {
            isTryKeyword = true;
            return;
        }
        else if (trimmed == _g1560._g1569)
        {
            isCatchKeyword = true;
            return;
        }
        else
        {
            if (trimmed == _g1560._g1585)
            {
                isFinallyKeyword = true;
                return;
            }
            else if (trimmed == _g1560._g1575)
            {
                isDoKeyword = true;
                return;
            }
            else if (trimmed == _g1560._g1622)
            {
                // _g1560._g1614, _g1560._g1622, _g1560._g1567 and _g1560._g1572 on their own all
                // count as jump statements.
                isJumpStatement = true;
                return;
            }
            else if (trimmed == _g1560._g1567)
            {
                isJumpStatement = true;
                return;
            }
            else if (trimmed == _g1560._g1572)
            {
                isJumpStatement = true;
                return;
            }
        }

        isKeywordLine = false;
    }

    /// <summary>
    /// Convert 'for' loops, including range-based loops and string iterator loops, to C#:
    /// </summary>
    internal static void ConvertForLoop(ref string line, int nestingLevel, List<string> lines, ref int insertIndex, out string identifier)
    {
        identifier = "";

        int parenIndex = line.IndexOf('(');

        string header = StringHelpers.GetInnerText(line, parenIndex, ArgumentGrouping.Round).Trim();

        if (header.Length == 0)
        {
            return;
        }

        if (header.StartsWith("const "))
        {
            header = header.Substring("const ".Length);
        }

        // One part means no ';' at top level, so a ':' marks a range-based loop.
        string[] parts = StringHelpers.SplitArguments(header, ';');

        if (parts.Length == 1)
        {
            bool isAuto = false;

            int colonIndex = header.IndexOf(':');

            if (colonIndex > -1)
            {
                // Range-based for loop:
                string variable = header.Substring(0, colonIndex).Trim();

                // A reference mark on the loop variable is replaced by a space: "int& v" becomes
                // "int v" once collapsed.
                variable = variable.Replace("&", " ");

                StringHelpers.CollapseSpaces(ref variable);

                isAuto = variable.StartsWith("auto ");

                string collection = header.Substring(colonIndex + 1).Trim();

                string firstElement = "";

                // With auto, a brace list gets a list type from its first element: "{1, 2, 3}"
                // becomes "new List<T>() {1, 2, 3}" with T from
                // DeclarationHelpers.SplitExpressionType.
                if (collection.StartsWith("{"))
                {
                    if (isAuto)
                    {
                        string elements = StringHelpers.GetInnerText(collection, 0, ArgumentGrouping.Curly).Trim();
                        if (elements.Length > 0)
                        {
                            string[] elementList = StringHelpers.SplitArguments(elements, ',');

                            // Use the first element to determine the element type:
                            firstElement = elementList[0].Trim();

                            string elementType;
                            string elementGenerics;
                            string elementArray;

                            DeclarationHelpers.SplitExpressionType(firstElement, out elementType, out elementGenerics, out elementArray);

                            if (elementType.Length > 0)
                            {
                                string fullType = elementType + elementGenerics + elementArray;
                                collection = "new List<" + fullType + ">() " + collection;
                            }
                        }
                    }
                }

                string declaration;

                if (isAuto)
                {
                    if (firstElement.Length > 0)
                    {
                        // The first element is given as an initializer, so ConvertLocalDeclaration
                        // has a value when it turns auto into var.
                        declaration = variable + " = " + firstElement + ";";
                    }
                    else
                    {
                        // The placeholder only gives ConvertLocalDeclaration an initialized declaration to work on.
                        // Everything from the last '=' is cut off below, so it never reaches the
                        // output.
                        declaration = variable + " = " + "foo();";
                    }
                }
                else
                {
                    declaration = variable + ";";
                }

                // addInitializer is false, so no initializer is added. The variable is recorded at
                // the given nestingLevel.
                ConvertLocalDeclaration(ref declaration, lines, ref insertIndex, false, nestingLevel, out identifier);

                if (isAuto)
                {
                    // Everything from the last '=' on is removed, leaving only the declared type
                    // and name for the foreach.
                    int assignIndex = declaration.LastIndexOf('=');
                    declaration = declaration.Substring(0, assignIndex).TrimEnd(new char[0]);
                }
                else
                {
                    declaration = declaration.TrimEnd(new char[] { ';' });
                }

                // A braceless body that follows the header on its line stays after it.
                line = StringHelpers.GetIndent(line) + "foreach (" + declaration + " in " + collection + ")" + line.Substring(StringHelpers.GetClosingIndex(line, parenIndex, ArgumentGrouping.Round) + 1);

                return;
            }
        }

        bool isCharEnumerator = parts[0].TrimStart(new char[0]).StartsWith("CharEnumerator ");

        // Convert string iteration with begin()/end() to foreach:
        if (parts.Length == 3)
        {
            if (isCharEnumerator || (parts[0].Trim().Length > 0 && Statements.GetVariableTypeName(StringHelpers._g1241(parts[0].Trim())) == "CharEnumerator"))
            {
                // All three parts must have the begin(), end() and ++ shape; both the names
                // checked below must then match.
                if (parts[0].TrimEnd(new char[0]).EndsWith(".begin()") && parts[1].TrimEnd(new char[0]).EndsWith(".end()") && parts[2].TrimEnd(new char[0]).EndsWith("++"))
                {
                    string iteratorName;

                    if (isCharEnumerator)
                    {
                        iteratorName = StringHelpers.GetFirstWord(parts[0].TrimStart(new char[0]).Substring("CharEnumerator".Length));
                    }
                    else
                    {
                        iteratorName = StringHelpers._g1241(parts[0].Trim());
                    }

                    int beginIndex = parts[0].LastIndexOf(".begin()");

                    string stringName = StringHelpers._g1246(parts[0].Substring(0, beginIndex));
                    // "it ++" is written as "it++" first, so the final test accepts either
                    // spacing.
                    parts[2] = parts[2].Replace(iteratorName + " ++", iteratorName + "++");

                    if (iteratorName.Length > 0 && stringName.Length > 0 && parts[1].TrimEnd(new char[0]).EndsWith(stringName + ".end()") && parts[2].TrimEnd(new char[0]).EndsWith(iteratorName + "++"))
                    {
                        // The loop variable is a char over the string, and it is recorded one
                        // level deeper as a CharEnumerator.
                        line = StringHelpers.GetIndent(line) + "foreach (char " + iteratorName + " in " + stringName + ")";

                        Statements.RecordMemberDetail(iteratorName, true, false, false, "", false, "CharEnumerator", false, nestingLevel + 1, false, false, false, ParameterType.None, false, false, 0, true, "", "", false, "", -1, false, false);

                        return;
                    }
                }
            }
        }

        // The loop's start declares its variable with the type as C# writes it.
        DeclarationHelpers._g930(ref line);

        bool hasDeclaration = false;

        string declarations = "";

        bool unconvertible = false;

        bool usesVar = false;

        if (parts[0].Trim().Length > 0)
        {
            string[] initializers = StringHelpers.SplitArguments(parts[0], ',');
            string firstType = "";
            for (int index = 0; index < initializers.Length; index++)
            {
                string variableName, variableType, initialValue;
                bool isPointer, isDeclaration;
                // For later items, LineScanner._g432 is told whether the first item had a type,
                // which lets it treat them as part of that declaration.
                LineScanner._g432(initializers[index].Trim(), index == 0, index > 0 && firstType.Length > 0, out variableName, out variableType, out initialValue, out isPointer, out isDeclaration);

                if (variableName.Length == 0)
                {
                    continue;
                }

                if (isDeclaration)
                {
                    hasDeclaration = true;
                }

                if (!unconvertible)
                {
                    // Each item with a name and a value adds type, pointer mark, name and " =
                    // value" to declarations. The first item without a value marks the list
                    // unconvertible and stops the building.
                    if (variableName.Length > 0 && initialValue.Length > 0)
                    {
                        if (declarations.Length > 0)
                        {
                            declarations = declarations + ", ";
                        }

                        if (variableType.Length > 0)
                        {
                            if (variableType == _g1560._g1565)
                            {
                                usesVar = true;
                                declarations = declarations + "var ";
                            }
                            else
                            {
                                declarations = declarations + variableType + " ";
                            }
                        }

                        if (isPointer)
                        {
                            if (initializers[index].Contains("*"))
                            {
                                // The pointer mark is copied from the original text, '*' first,
                                // then '^'.
                                declarations = declarations + "*";
                            }
                            else if (initializers[index].Contains("^"))
                            {
                                declarations = declarations + "^";
                            }
                        }

                        declarations = declarations + variableName + " = " + initialValue;
                    }
                    else
                    {
                        unconvertible = true;
                    }
                }

                if (variableType.EndsWith(">"))
                {
                    // Remove pointers from generic arguments:
                    int angleIndex;
                    angleIndex = StringHelpers.GetOpeningIndex(variableType, variableType.Length - 1, ArgumentGrouping.Angle);

                    if (angleIndex > -1)
                    {
                        string typeArguments;
                        typeArguments = StringHelpers.GetInnerText(variableType, angleIndex, ArgumentGrouping.Angle).Trim();

                        typeArguments = typeArguments.Replace("*", "").Replace("^", "");
                        StringHelpers.CollapseSpaces(ref typeArguments);

                        string cleanType;
                        cleanType = variableType.Substring(0, angleIndex) + "<" + typeArguments + ">";

                        if (cleanType != variableType)
                        {
                            // A generic type with '*' or '^' in its arguments is cleaned in the
                            // line too: "map<int, Foo*>" becomes "map<int, Foo>".
                            line = line.Replace(variableType, cleanType);
                            variableType = cleanType;
                        }
                    }
                }

                // Later declarators use the type of the first one:
                if (index == 0 && variableType.Length > 0)
                {
                    firstType = variableType;
                }

                bool isHandle;

                // The handle test ignores spaces, so "Foo ^p" and "Foo^ p" both count.
                isHandle = line.Replace(" ", "").Contains(variableType + "^");

                if (isHandle)
                {
                    // Drop the '^' after the type:
                    StringHelpers.ReplaceAll(ref line, variableType + "^ ", variableType + " ", false, false, true);
                    StringHelpers.ReplaceAll(ref line, variableType + " ^", variableType + " ", false, false, true);
                    StringHelpers.ReplaceAll(ref line, variableType + "^", variableType + " ", false, false, true);
                }

                string baseType;
                string genericText;
                string arrayText;

                // The recorded type is taken from the first item's type, so every variable in the
                // list is recorded with the same type.
                CodeHelpers.SplitTypeName(firstType, out baseType, out genericText, out arrayText);

                Statements.RecordMemberDetail(variableName, true, false, false, "", false, baseType, false, nestingLevel + 1, false, isPointer, isHandle, ParameterType.None, false, false, 0, false, arrayText, genericText, false, "", _g1031.GetTemplateParameterIndex(baseType), false, false);
            }
        }

        // The rebuild runs when var was used, or when there was a declaration and every item had a
        // value. Its condition and step come from the original header sections.
        if (usesVar || (hasDeclaration && !unconvertible))
        {
            if (declarations.Length > 0)
            {
                string[] sections = StringHelpers.SplitArguments(header, ';');

                line = StringHelpers.GetIndent(line) + _g1560._g1587 + " (" + declarations + "; " + sections[1].Trim() + "; " + sections[2].Trim() + ")";
            }
        }
    }

    internal static void ConvertSystemTypeNames(ref string line)
    {
        // The qualified names are replaced before the bare ones, so "System::Int64" becomes "long"
        // instead of "System::long".
        StringHelpers.ReplaceWord(ref line, "System::Int64", "long", true, false, true);
        StringHelpers.ReplaceWord(ref line, "Int64", "long", true, false, true);
        StringHelpers.ReplaceWord(ref line, "System::Void", "void", true, false, true);
        StringHelpers.ReplaceWord(ref line, "System::Object", "object", true, false, true);
        StringHelpers.ReplaceWord(ref line, "Object", "object", true, false, true);
        StringHelpers.ReplaceWord(ref line, "System::Decimal", "decimal", true, false, true);
        StringHelpers.ReplaceWord(ref line, "Decimal", "decimal", true, false, true);
    }


    /// <summary>
    /// Writes a comma-separated member list to output, one member per line at the line's indent.
    /// Commas are kept except after the last member, attributes go on their own line, initializer
    /// values are converted, and keyword names get '@'. The header text goes first when
    /// appendHeader is set, and pendingComment goes after the last member and is then cleared.
    /// handled is false for blank, "{" and "};" lines, which write nothing.
    /// </summary>
    internal static void WriteMembers(string line, BlockStructure context, StringBuilder output, bool appendHeader, string header, ref string pendingComment, out bool handled)
    {
        handled = false;

        if (line.Trim().Length > 0 && line.Trim() != "{" && line.Trim() != "};")
        {
            string indent = StringHelpers.GetIndent(line);

            if (appendHeader)
            {
                output.Append(StringHelpers.NewLine + indent + header);
            }

            string[] members = StringHelpers.SplitArguments(line, ',');

            for (int index = 0; index < members.Length; index++)
            {
                string member = members[index].Trim();

                if (member.Length != 0)
                {
                    string attribute = "";

                    if (member.StartsWith("["))
                    {
                        // The first attribute is removed from the member and written on its own
                        // line before it.
                        PassHelpers.GetAndRemoveFirstAttribute(ref member, out attribute);
                    }

                    // assignIndex is taken before ConvertCasts rewrites the casts, which relies on the
                    // text before '=' staying unchanged.
                    int assignIndex = member.IndexOf('=');

                    if (assignIndex > -1)
                    {
                        ConvertCasts(ref member);

                        // The value is read from the position found before the casts were
                        // converted, so the member name before '=' is expected to be unchanged by
                        // ConvertCasts.
                        string value = member.Substring(assignIndex + 1);

                        string convertedValue = value;

                        // ExpressionConverter._g145 gets CleanupPasses.MethodInfos and three
                        // fields of context.
                        ExpressionConverter._g145(ref convertedValue, CleanupPasses.MethodInfos, false, context._g1793, context._g1813, context._g72);

                        if (convertedValue != value)
                        {
                            // The member is rebuilt only when the value changed, which also
                            // normalizes the spacing around '='.
                            member = member.Substring(0, assignIndex).TrimEnd(new char[0]) + " = " + convertedValue.TrimStart(new char[0]);
                        }
                    }

                    // Prefix member names that are C# keywords with '@':
                    string memberName = StringHelpers.GetFirstWord(member);
                    if (KeywordCheck.IsCSharpKeyword(memberName))
                    {
                        // The '@' goes on the whole member text, so "class = 1" becomes "@class =
                        // 1".
                        member = "@" + member;
                    }

                    if (index < members.Length - 1)
                    {
                        if (attribute.Length > 0)
                        {
                            output.Append(StringHelpers.NewLine + indent + attribute);
                        }

                        output.Append(StringHelpers.NewLine + indent + member + ",");
                    }
                    else
                    {
                        if (attribute.Length > 0)
                        {
                            output.Append(StringHelpers.NewLine + indent + attribute);
                        }

                        output.Append(StringHelpers.NewLine + indent + member);
                    }
                }
            }

            if (pendingComment.Length > 0)
            {
                // Re-add the comment:
                output.Append(" //" + pendingComment);
                // The comment is cleared once written, so it is not written again for the next
                // line.
                pendingComment = "";
            }

            handled = true;
        }
    }

}
