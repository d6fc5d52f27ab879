/// <summary>
/// Collects C# types, variables, functions, events and delegates into static tables that every call
/// shares, then uses them to rewrite lines for Visual Basic.
/// AcquireMemberNameStatusAndQualifyMemberReferencesPass1 scans the lines and tracks namespaces,
/// enclosing types and method bodies by counting lone braces. Its Types pass records types; its
/// Members pass records members and the event wiring inside InitializeComponent. AddVariable and
/// RemoveLocalVariables manage local variables separately. Most lookups key on
/// Context.currentNamespace, so an entry is found only while that value matches the one current
/// when it was recorded. The Convert and Qualify methods then rewrite a line by ref, using the
/// facts recorded for each name.
/// </summary>
class Members
{
    /// <summary>
    /// Visual Basic names are case-insensitive. A member whose name differs only in case from
    /// another member is therefore written with this suffix wherever it is referenced. For example,
    /// a private field count beside a method Count becomes count_Renamed.
    /// </summary>
    internal const string Renamed_Suffix = "_Renamed";

    /// <summary>
    /// Namespaces open at the current scan position, innermost on top. A new stack is made at the
    /// start of each pass, so CurrentTypeName checks for null until the first pass has run.
    /// </summary>
    private static System.Collections.Generic.Stack<string> m_Namespaces;
    /// <summary>
    /// Names of the open classes and structures, innermost on top. The scan pushes and pops this
    /// stack in step with its local typeStack.
    /// </summary>
    private static System.Collections.Generic.Stack<string> m_ClassNames;

    /// <summary>
    /// Distinct target expressions of += statements, taken as written (such as total or Me.Changed)
    /// during the Types pass and matched later by IsAddAssigned.
    /// </summary>
    private static System.Collections.Generic.List<string> m_AddAssignedNames = new System.Collections.Generic.List<string>();
    /// <summary>
    /// Handlers wired in InitializeComponent. The key is Context.currentNamespace followed directly
    /// by the handler name, with no separator, and each value lists every event wired to that
    /// handler.
    /// </summary>
    private static System.Collections.Generic.Dictionary<string, EventHandlerInfo> m_EventHandlers = new System.Collections.Generic.Dictionary<string, EventHandlerInfo>();
    /// <summary>
    /// Fields whose events are wired in InitializeComponent, keyed like m_EventHandlers. The field
    /// is the first word of a dotted event name such as button1.Click, and the value is the
    /// enclosing type name.
    /// </summary>
    private static System.Collections.Generic.Dictionary<string, string> m_EventFields = new System.Collections.Generic.Dictionary<string, string>();
    /// <summary>
    /// Private (non-local) variables, one list per Context.currentNamespace value, searched only
    /// while that value is current.
    /// </summary>
    private static System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<VariableInfo>> m_PrivateVariables = new System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<VariableInfo>>();
    /// <summary>
    /// One flat list of local variables and parameters for the member being converted. ScopeDepth
    /// on each entry lets RemoveLocalVariables drop an inner block's names without touching outer
    /// ones.
    /// </summary>
    private static System.Collections.Generic.List<VariableInfo> m_LocalVariables = new System.Collections.Generic.List<VariableInfo>();
    /// <summary>
    /// Non-private variables of every type in one list; ClassName on each entry tells which type
    /// declared it.
    /// </summary>
    private static System.Collections.Generic.List<VariableInfo> m_GlobalVariables = new System.Collections.Generic.List<VariableInfo>();
    /// <summary>
    /// Every recorded function or property, private or not, per Context.currentNamespace. Each
    /// FunctionInfo here is the same object as in m_PrivateFunctions or m_GlobalFunctions, so
    /// setting IsRenamed through one list shows through the other.
    /// </summary>
    private static System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<FunctionInfo>> m_Functions = new System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<FunctionInfo>>();
    private static System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<FunctionInfo>> m_PrivateFunctions = new System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<FunctionInfo>>();
    private static System.Collections.Generic.List<FunctionInfo> m_GlobalFunctions = new System.Collections.Generic.List<FunctionInfo>();
    /// <summary>
    /// Interfaces keyed by their dotted full name (enclosing namespaces and types, then the
    /// interface name). Filled only in the Types pass and only for interfaces reachable outside
    /// their type.
    /// </summary>
    private static System.Collections.Generic.Dictionary<string, TypeRegistry.InterfaceInfo> m_Interfaces = new System.Collections.Generic.Dictionary<string, TypeRegistry.InterfaceInfo>();
    private static System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<EventInfo>> m_PrivateEvents = new System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<EventInfo>>();
    private static System.Collections.Generic.List<EventInfo> m_GlobalEvents = new System.Collections.Generic.List<EventInfo>();
    /// <summary>
    /// Delegates declared without private and either at file level or accessible outside their
    /// type, keyed by bare name. The first declaration of a name wins.
    /// </summary>
    private static System.Collections.Generic.Dictionary<string, DelegateInfo> m_UserDelegateTypeInfo = new System.Collections.Generic.Dictionary<string, DelegateInfo>();
    /// <summary>
    /// The remaining delegates, kept per Context.currentNamespace and then by name; the first
    /// declaration of a name wins within each namespace.
    /// </summary>
    private static System.Collections.Generic.Dictionary<string, System.Collections.Generic.Dictionary<string, DelegateInfo>> m_UserDelegateTypeInfoByNamespace = new System.Collections.Generic.Dictionary<string, System.Collections.Generic.Dictionary<string, DelegateInfo>>();
    /// <summary>
    /// Publicly reachable structure names; the others go into m_AllStructureTypeNamespaces under
    /// the namespace current when they were declared.
    /// </summary>
    private static System.Collections.Generic.List<string> m_StructureTypeNames = new System.Collections.Generic.List<string>();
    private static System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<string>> m_AllStructureTypeNamespaces = new System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<string>>();
    /// <summary>
    /// Publicly reachable enum names; the others go into m_AllEnumNamespaces per namespace, and
    /// that scoped list is the only one EnumNameDiffersOnlyInCase checks.
    /// </summary>
    private static System.Collections.Generic.List<string> m_EnumNames = new System.Collections.Generic.List<string>();
    private static System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<string>> m_AllEnumNamespaces = new System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<string>>();
    /// <summary>
    /// Classes keyed by the key the caller passes to AddClass, each with partial flag, base type
    /// and per-method overload counts.
    /// </summary>
    private static System.Collections.Generic.Dictionary<string, ClassInfo> m_Classes = new System.Collections.Generic.Dictionary<string, ClassInfo>();
    /// <summary>
    /// Names of enclosing types that declare operator ==, recorded during the Members pass.
    /// VariableInfo and FunctionInfo consult it through HasEqualityOperator when deciding whether
    /// comparisons on a type must become Is.
    /// </summary>
    private static System.Collections.Generic.List<string> m_TypesWithEqualityOperator = new System.Collections.Generic.List<string>();

    internal static int _bracketStatementDepth = 0;

    /// <summary>
    /// The class has only static members; the private constructor keeps it from being instantiated.
    /// </summary>
    private Members()
    {
    }

    internal static bool IsLocalVariable(string name)
    {
        // A name that Utilities.IsValidIdentifier rejects is reported as not local without
        // searching the list.
        if (!(Utilities.IsValidIdentifier(name)))
            return false;

        // The match is exact and case-sensitive, so Count is not found when only count was
        // declared; the case-insensitive check is LocalVariableDiffersOnlyInCase.
        for (int i = 0; i < m_LocalVariables.Count; i++)
        {
            if ((m_LocalVariables[i].Name == name))
                return true;
        }
        return false;
    }

    internal static bool MemberIsDeclaredAsConstant(string memberName)
    {
        // Searches locals first, then private variables of the current namespace, then enum member
        // references. Global variables are not consulted.
        string currentNamespace = Context.currentNamespace;

        foreach (VariableInfo v in m_LocalVariables)
        {
            if (v.IsConstant && (memberName == v.Name))
                return true;
        }

        if (m_PrivateVariables.ContainsKey(currentNamespace))
        {
            foreach (VariableInfo v in m_PrivateVariables[currentNamespace])
            {
                if (v.IsConstant && (memberName == v.Name))
                    return true;
            }
        }

        // An enum member reference such as Color.Red counts as constant when the text "Color." is
        // found in it for an enum named Color, as long as Utilities.IsValidIdentifier also accepts
        // the whole name. Enums scoped to the current namespace are tried before the public list.
        if (m_AllEnumNamespaces.ContainsKey(currentNamespace))
        {
            System.Collections.Generic.List<string> l = m_AllEnumNamespaces[currentNamespace];
            for (int i = 0; (i < l.Count); i++)
            {
                if (strings_CS.IndexOfIdentifier(memberName, l[i] + ".", 0, false, true) > -1 && Utilities.IsValidIdentifier(memberName))
                    return true;
            }
        }

        for (int i = 0; (i < m_EnumNames.Count); i++)
        {
            if (strings_CS.IndexOfIdentifier(memberName, m_EnumNames[i] + ".", 0, false, true) > -1 && Utilities.IsValidIdentifier(memberName))
                return true;
        }

        return false;
    }

    internal static System.Collections.Generic.Dictionary<string, DelegateInfo> CurrentUserDelegateTypeInfo
    {
        // When nothing is recorded for the current namespace, a fresh empty dictionary comes back.
        // Entries added to it are not stored anywhere.
        get
        {
            string currentNamespace = Context.currentNamespace;
            if (m_UserDelegateTypeInfoByNamespace.ContainsKey(currentNamespace))
                return (m_UserDelegateTypeInfoByNamespace[currentNamespace]);
            else
                return new System.Collections.Generic.Dictionary<string, DelegateInfo>();
        }
    }

    internal static System.Collections.Generic.Dictionary<string, DelegateInfo> UserDelegateTypeInfo
    {
        // Returns the live dictionary, so a caller's changes alter the shared table.
        get
        {
            return (m_UserDelegateTypeInfo);
        }
    }

    internal static string GetDelegateConvertedType(string name)
    {
        // The namespace-scoped entry wins over a public delegate of the same name. An unknown name
        // gives an empty string. The value is the return-type text that followed the delegate
        // keyword in the C# header.
        string currentNamespace = Context.currentNamespace;
        if (m_UserDelegateTypeInfoByNamespace.ContainsKey(currentNamespace) && m_UserDelegateTypeInfoByNamespace[currentNamespace].ContainsKey(name))
        {
            return m_UserDelegateTypeInfoByNamespace[currentNamespace][name].ReturnType;
        }
        if (m_UserDelegateTypeInfo.ContainsKey(name))
            return m_UserDelegateTypeInfo[name].ReturnType;

        return "";
    }

    internal static bool IsMethodWithoutReturnType(string expression)
    {
        string name;
        bool isQualified;
        string qualifier;
        // Splits an expression such as Me.Save into its last name and qualifier. Only unqualified
        // names and names qualified by Constants.Me are looked up; any other qualifier makes the
        // answer false.
        Conversion.SplitMemberAccess(expression, out name, out qualifier, out isQualified);
        if (name.Length == 0)
            return false;

        if (!isQualified || qualifier == Constants.Me)
        {
            string currentNamespace = Context.currentNamespace;
            if (m_Functions.ContainsKey(currentNamespace))
            {
                System.Collections.Generic.List<FunctionInfo> functions = m_Functions[currentNamespace];
                for (int i = 0; (i < functions.Count); i++)
                {
                    // The first function of that name with an empty ReturnType is enough, so one
                    // such overload makes the whole name count as having no return type.
                    if (functions[i].Name == name && functions[i].ReturnType.Length == 0)
                        return true;
                }
            }
        }
        return false;
    }

    internal static bool IsMethodOfCurrentType(string expression)
    {
        string name;
        bool isQualified;
        string qualifier;
        // Same split and qualifier rule as IsMethodWithoutReturnType; any function of the name in
        // the current namespace matches, whatever its kind or overloads.
        Conversion.SplitMemberAccess(expression, out name, out qualifier, out isQualified);
        if (name.Length == 0)
            return false;

        if (!isQualified || qualifier == Constants.Me)
        {
            string currentNamespace = Context.currentNamespace;
            if (m_Functions.ContainsKey(currentNamespace))
            {
                System.Collections.Generic.List<FunctionInfo> functions = m_Functions[currentNamespace];
                for (int i = 0; (i < functions.Count); i++)
                {
                    if (functions[i].Name == name)
                        return true;
                }
            }
        }
        return false;
    }

    internal static bool HasGlobalIndexer
    {
        get
        {
            // Indexers are recognised by the name get_Item. Only non-private functions are
            // searched, and the current namespace is ignored.
            for (int i = 0; (i < m_GlobalFunctions.Count); i++)
            {
                if (m_GlobalFunctions[i].Name == "get_Item")
                    return true;
            }
            return false;
        }
    }

    internal static bool HasFunction(string name, int parameterCount)
    {
        string currentNamespace = Context.currentNamespace;
        if (m_Functions.ContainsKey(currentNamespace))
        {
            System.Collections.Generic.List<FunctionInfo> functions = m_Functions[currentNamespace];
            for (int i = 0; (i < functions.Count); i++)
            {
                // Explicit interface implementations are skipped, so void IWorker.Run() does not
                // count as a Run method with zero parameters. The parameter count must match
                // exactly.
                if (functions[i].Name == name && !functions[i].IsExplicitImplementation && functions[i].ParameterCount == parameterCount)
                    return true;
            }
        }
        return false;
    }

    internal static bool HasExplicitImplementation(string name, string interfaceName, string interfaceTypeArgument, int parameterCount, string parameterTypes)
    {
        string currentNamespace = Context.currentNamespace;
        if (m_Functions.ContainsKey(currentNamespace))
        {
            System.Collections.Generic.List<FunctionInfo> functions = m_Functions[currentNamespace];
            for (int i = 0; (i < functions.Count); i++)
            {
                FunctionInfo info = functions[i];
                // Parameter types are compared as the concatenated text that GetParameterInfo
                // builds, so overloads match only when every parameter's matching type is
                // identical and in the same order.
                if (info.Name == name && info.IsExplicitImplementation && info.ParameterCount == parameterCount && info.ParameterTypes == parameterTypes)
                {
                    // Interface names match when equal or when either ends with "." plus the
                    // other, so IWorker matches Jobs.IWorker in both directions. Two empty names
                    // also match.
                    if (info.InterfaceName == interfaceName || info.InterfaceName.EndsWith("." + interfaceName) || interfaceName.EndsWith("." + info.InterfaceName))
                    {
                        // Generic type arguments are compared by the same rule. A non-generic
                        // implementation has an empty argument, which matches only another empty
                        // argument or a name ending in a bare period.
                        if (info.InterfaceTypeArgument == interfaceTypeArgument || info.InterfaceTypeArgument.EndsWith("." + interfaceTypeArgument) || interfaceTypeArgument.EndsWith("." + info.InterfaceTypeArgument))
                            return true;
                    }
                }
            }
        }
        return false;
    }

    private static bool FunctionNameDiffersOnlyInCase(string name, string className)
    {
        string currentNamespace = Context.currentNamespace;
        if (m_Functions.ContainsKey(currentNamespace))
        {
            System.Collections.Generic.List<FunctionInfo> functions = m_Functions[currentNamespace];
            for (int i = 0; (i < functions.Count); i++)
            {
                FunctionInfo info = functions[i];
                // Only functions of the same class count, and the exact same spelling does not.
                // For example, Total against a recorded total in the same class returns true.
                if (info.ClassName == className && info.Name != name && info.Name.ToUpper() == name.ToUpper())
                    return true;
            }
        }
        return false;
    }

    private static bool LocalVariableDiffersOnlyInCase(string name)
    {
        if (!Utilities.IsValidIdentifier(name))
            return false;

        for (int i = 0; (i < m_LocalVariables.Count); i++)
        {
            // True when a local has the same letters in a different case, such as Index against
            // index; an identical local does not count.
            if (m_LocalVariables[i].Name != name && m_LocalVariables[i].Name.ToUpper() == name.ToUpper())
                return true;
        }
        return false;
    }

    private static bool EnumNameDiffersOnlyInCase(string name)
    {
        string currentNamespace = Context.currentNamespace;
        // Only enums scoped to the current namespace are compared, not the public m_EnumNames
        // list.
        if (m_AllEnumNamespaces.ContainsKey(currentNamespace))
        {
            System.Collections.Generic.List<string> enumNames = m_AllEnumNamespaces[currentNamespace];
            for (int i = 0; (i < enumNames.Count); i++)
            {
                if (enumNames[i] != name && enumNames[i].ToUpper() == name.ToUpper())
                    return true;
            }
        }
        return false;
    }

    internal static void AddEvent(string name, bool isFieldLike, string className, bool isPrivate)
    {
        bool isRenamed = false;
        // The rename decision uses functions already recorded. An event added before a clashing
        // private function is renamed later by AddFunction, and only if the event is private.
        if (FunctionNameDiffersOnlyInCase(name, className) || EnumNameDiffersOnlyInCase(name))
        {
            isRenamed = true;
            comment_tag.AddErrorComment(comment_tag.Type.Note, "The event " + name + " was renamed since Visual Basic does not allow class members with the same name:");
        }
        // Private events go in the per-namespace table and are converted only while that namespace
        // is current; others go in the global list with their class name.
        if (isPrivate)
        {
            string currentNamespace = Context.currentNamespace;
            if (!m_PrivateEvents.ContainsKey(currentNamespace))
                m_PrivateEvents.Add(currentNamespace, new System.Collections.Generic.List<EventInfo>());

            m_PrivateEvents[currentNamespace].Add(new EventInfo(name, isRenamed, isFieldLike, className));
            return;
        }
        m_GlobalEvents.Add(new EventInfo(name, isRenamed, isFieldLike, className));
    }

    internal static void AddVariable(string name, VariableScope scope, string className, string typeName, bool isParameter,
        int scopeDepth, bool isConstant, bool isStatic, bool isGenericType, bool checkForConflicts, out bool isRenamed,
        string enclosingMemberName, bool checkEnclosingMember)
    {
        // A local already in the list under the exact same name is not added again, and isRenamed
        // stays false. Later declarations in the same member therefore reuse the first entry.
        isRenamed = false;
        if (scope == VariableScope.Local && IsLocalVariable(name))
            return;

        if (checkForConflicts)
        {
            // Non-local names clash with a same-class function or a scoped enum that differs only
            // in case. Locals are checked against the enclosing member and against other locals
            // instead.
            if (scope != VariableScope.Local)
            {
                if (FunctionNameDiffersOnlyInCase(name, className) || EnumNameDiffersOnlyInCase(name))
                {
                    isRenamed = true;
                    comment_tag.AddErrorComment(comment_tag.Type.Note, "The variable " + name + " was renamed since Visual Basic does not allow class members with the same name:");
                }
            }
            else
            {
                // The enclosing-member check runs before the case check. A parameter named like
                // its own method is reported once, with the parameter wording, even if it also
                // differs only in case from another local.
                if (checkEnclosingMember && strings_CS.IsSame(name, enclosingMemberName))
                {
                    isRenamed = true;
                    if (isParameter)
                        comment_tag.AddErrorComment(comment_tag.Type.Note, "The parameter " + name + " was renamed since Visual Basic will not allow parameters with the same name as their enclosing function or property:");
                    else
                        comment_tag.AddErrorComment(comment_tag.Type.Note, "The local variable " + name + " was renamed since Visual Basic will not allow local variables with the same name as their enclosing function or property:");
                }
                else if (LocalVariableDiffersOnlyInCase(name))
                {
                    isRenamed = true;
                    comment_tag.AddErrorComment(comment_tag.Type.Note, "The variable " + name + " was renamed since Visual Basic will not allow local variables with the same name as parameters or other local variables:");
                }
            }
        }

        // A renamed name gains Renamed_Suffix and so no longer needs escaping; only names that
        // keep their spelling and are Visual Basic keywords are marked for escaping.
        bool needsEscaping = !isRenamed && Conversion.IsVBKeyword(name);
        VariableInfo info = new VariableInfo(name, className, typeName, isRenamed, needsEscaping, scopeDepth, isConstant, isStatic, isGenericType);
        // The scope decides which table holds the entry. Private entries are keyed by the current
        // namespace, so they are only found while that namespace is current again.
        switch (scope)
        {
            case VariableScope.Local:
                m_LocalVariables.Add(info);
                break;
            case VariableScope.Private:
                string currentNamespace = Context.currentNamespace;
                if (!m_PrivateVariables.ContainsKey(currentNamespace))
                    m_PrivateVariables.Add(currentNamespace, new System.Collections.Generic.List<VariableInfo>());
                m_PrivateVariables[currentNamespace].Add(info);
                break;
            case VariableScope.Global:
                m_GlobalVariables.Add(info);
                break;
        }
    }

    internal static void AddFunction(string header, string name, string namespaceName, string className, bool isPrivate,
        bool isProperty, bool isStatic, int parameterCount, string parameterTypes)
    {
        // A header ending in ']' is not recorded at all.
        if (header.EndsWith("]"))
            return;

        int index = header.IndexOf("." + name);
        // An explicit implementation has no access modifier, so it arrives as private. It is
        // recognised when the first ".name" sits right before the first occurrence of the name: in
        // "void IWorker.Run()" the text ".Run" is at 12 and "Run" at 13.
        bool isExplicitImplementation = isPrivate && index > -1 && index == header.IndexOf(name) - 1;
        string interfaceName;
        string interfaceTypeArgument = "";
        if (isExplicitImplementation)
        {
            int periodIndex = header.IndexOf("." + name);
            // A generic interface shows as "IHandler(Of Order).Handle" after normalisation. The
            // name is taken from before the '(' and the type argument from before the ')'. If the
            // bracket does not hold "Of ", no interface name is kept.
            if (strings_CS.PreviousNonSpaceChar(header, periodIndex - 1) == ')')
            {
                int closeIndex = header.LastIndexOf(")", periodIndex);
                int openIndex = strings_CS.FindMatchingOpen(header, closeIndex, strings_CS.inputType.Round);
                if (openIndex > -1 && header.Substring(openIndex + 1).TrimStart().StartsWith("Of "))
                {
                    interfaceName = strings_CS.GetPrecedingExpression(header.Substring(0, openIndex));
                    interfaceTypeArgument = strings_CS.GetPrecedingExpression(header.Substring(0, closeIndex));
                }
                else
                    interfaceName = "";
            }
            else
                interfaceName = strings_CS.GetPrecedingExpression(header.Substring(0, periodIndex));
        }
        else
            interfaceName = "";

        bool needsEscaping = Conversion.IsVBKeyword(name);
        // Counted as a function only when the header ends in ')' and contains neither the void nor
        // the operator keyword. Property headers therefore have IsFunction false.
        bool isFunction = header.EndsWith(")")
            && strings_CS.IndexOfCode(header, Constants.Void, 0, false, true) == -1
            && strings_CS.IndexOfCode(header, Constants.Operator, 0, false, true) == -1;
        string returnType = Utilities.GetReturnType(header);
        FunctionInfo info = new FunctionInfo(name, className, isPrivate, returnType, isFunction, needsEscaping, isProperty, isStatic,
            isExplicitImplementation, interfaceName, interfaceTypeArgument, parameterCount, parameterTypes);

        // Every entry goes into m_Functions and also into exactly one of m_PrivateFunctions or
        // m_GlobalFunctions, as the same object.
        string currentNamespace = Context.currentNamespace;
        if (!m_Functions.ContainsKey(currentNamespace))
            m_Functions.Add(currentNamespace, new System.Collections.Generic.List<FunctionInfo>());
        m_Functions[currentNamespace].Add(info);

        if (isPrivate)
        {
            if (!m_PrivateFunctions.ContainsKey(currentNamespace))
                m_PrivateFunctions.Add(currentNamespace, new System.Collections.Generic.List<FunctionInfo>());
            m_PrivateFunctions[currentNamespace].Add(info);
        }
        else
            m_GlobalFunctions.Add(info);

        // When a case-only clash exists in the same class, the private member is the one renamed.
        // A new private function renames itself. A new public one renames the first clashing
        // private function it finds. If both are public, neither is renamed.
        if (FunctionNameDiffersOnlyInCase(name, className))
        {
            if (isPrivate)
                info.IsRenamed = true;
            else if (m_Functions.ContainsKey(currentNamespace))
            {
                System.Collections.Generic.List<FunctionInfo> functions = m_Functions[currentNamespace];
                for (int i = 0; (i < functions.Count); i++)
                {
                    FunctionInfo other = functions[i];
                    if (other.IsPrivate && other.ClassName == className && other.Name != name && other.Name.ToUpper() == name.ToUpper())
                    {
                        other.IsRenamed = true;
                        break;
                    }
                }
            }
        }

        // Private events, private variables and same-class global variables that differ from this
        // function only in case are renamed too, at most one match of each kind. The
        // global-variable loop returns after its first rename, which ends the method.
        if (m_PrivateEvents.ContainsKey(currentNamespace))
        {
            System.Collections.Generic.List<EventInfo> events = m_PrivateEvents[currentNamespace];
            for (int i = 0; (i < events.Count); i++)
            {
                EventInfo e = events[i];
                if (e.Name != name && e.Name.ToUpper() == name.ToUpper())
                {
                    e.IsRenamed = true;
                    break;
                }
            }
        }

        if (m_PrivateVariables.ContainsKey(currentNamespace))
        {
            System.Collections.Generic.List<VariableInfo> variables = m_PrivateVariables[currentNamespace];
            for (int i = 0; (i < variables.Count); i++)
            {
                VariableInfo v = variables[i];
                if (v.Name != name && v.Name.ToUpper() == name.ToUpper())
                {
                    v.IsRenamed = true;
                    break;
                }
            }
        }

        for (int i = 0; (i < m_GlobalVariables.Count); i++)
        {
            VariableInfo v = m_GlobalVariables[i];
            if (v.ClassName == className && v.Name != name && v.Name.ToUpper() == name.ToUpper())
            {
                v.IsRenamed = true;
                return;
            }
        }
    }

    internal static System.Collections.Generic.Dictionary<string, TypeRegistry.InterfaceInfo.InterfaceMember> GetInterfaceMembers(string interfaceName)
    {
        // The key is found by exact or dotted-suffix match. When several keys match, the first one
        // the dictionary yields with a non-empty key wins. Null is returned when none matches.
        foreach (string key in GetMatchingInterfaceKeys(interfaceName))
        {
            if (key.Length > 0 && m_Interfaces.ContainsKey(key))
                return m_Interfaces[key].Members;
        }
        return null;
    }

    internal static bool FindInterfaceMember(string interfaceName, string memberName, int parameterCount, string parameterTypes,
        string returnType, out string foundInterface, bool isRecursive)
    {
        foreach (string key in GetMatchingInterfaceKeys(interfaceName))
        {
            if (key.Length > 0 && m_Interfaces.ContainsKey(key))
            {
                // The member key is the plain concatenation of name, parameter count, parameter
                // types and return type. For example, Run with 2 parameters, types "AB" and return
                // "C" gives "Run2ABC".
                if (m_Interfaces[key].Members.ContainsKey(memberName + parameterCount.ToString() + parameterTypes + returnType))
                {
                    foundInterface = key;
                    return true;
                }
                // Base interfaces are kept by last segment only and are searched in order:
                // recorded interfaces recursively, then the framework and reference data.
                // foundInterface keeps whatever the successful inner call set.
                foreach (string baseInterface in m_Interfaces[key].BaseInterfaces)
                {
                    // On recursive calls a base with the same name as the interface being searched
                    // is skipped, which stops an interface listing itself from recursing forever.
                    if (!isRecursive || interfaceName != baseInterface)
                    {
                        if (FindInterfaceMember(baseInterface, memberName, parameterCount, parameterTypes, returnType, out foundInterface, true)
                            || Conversion.FrameworkData.InterfaceHasMember(baseInterface, memberName, parameterCount, parameterTypes, returnType, out foundInterface, true)
                            || Conversion.ReferenceData.InterfaceHasMember(baseInterface, memberName, parameterCount, parameterTypes, returnType, out foundInterface, true))
                            return true;
                    }
                }
            }
        }
        foundInterface = "";
        return false;
    }

    internal static bool FindInterfaceEvent(string interfaceName, string eventName, out string foundInterface, bool isRecursive)
    {
        foreach (string key in GetMatchingInterfaceKeys(interfaceName))
        {
            if (key.Length > 0 && m_Interfaces.ContainsKey(key))
            {
                // Events are matched by name alone; base interfaces are then searched in the same
                // order and with the same self-reference guard as FindInterfaceMember.
                if (m_Interfaces[key].Events.ContainsKey(eventName))
                {
                    foundInterface = key;
                    return true;
                }
                foreach (string baseInterface in m_Interfaces[key].BaseInterfaces)
                {
                    if (!isRecursive || interfaceName != baseInterface)
                    {
                        if (FindInterfaceEvent(baseInterface, eventName, out foundInterface, true)
                            || Conversion.FrameworkData.InterfaceHasEvent(baseInterface, eventName, out foundInterface, true)
                            || Conversion.ReferenceData.InterfaceHasEvent(baseInterface, eventName, out foundInterface, true))
                            return true;
                    }
                }
            }
        }
        foundInterface = "";
        return false;
    }

    private static System.Collections.Generic.List<string> GetMatchingInterfaceKeys(string interfaceName)
    {
        System.Collections.Generic.List<string> keys = new System.Collections.Generic.List<string>();
        foreach (string key in m_Interfaces.Keys)
        {
            // A name matches its own key or any key ending in "." plus the name. For example,
            // IWorker yields both Jobs.IWorker and Tools.IWorker.
            if (key == interfaceName || key.EndsWith("." + interfaceName))
                keys.Add(key);
        }
        return keys;
    }

    internal static void RemoveLocalVariables(int scopeDepth)
    {
        // Iterates backwards so RemoveAt does not shift entries still to be checked. With locals
        // at depths 1, 2 and 3, a call with 2 leaves only the depth-1 local.
        for (int i = m_LocalVariables.Count - 1; i >= 0; i--)
        {
            if (m_LocalVariables[i].ScopeDepth >= scopeDepth)
                m_LocalVariables.RemoveAt(i);
        }
    }

    internal static void ClearLocalVariables()
    {
        m_LocalVariables.Clear();
    }

    internal static void ClearAll()
    {
        // Locals, the namespace and class-name stacks and _bracketStatementDepth are left as they
        // are; locals have their own ClearLocalVariables.
        m_AddAssignedNames.Clear();
        m_Classes.Clear();
        m_TypesWithEqualityOperator.Clear();
        m_EventFields.Clear();
        m_EventHandlers.Clear();
        m_GlobalEvents.Clear();
        m_PrivateEvents.Clear();
        m_UserDelegateTypeInfo.Clear();
        m_UserDelegateTypeInfoByNamespace.Clear();
        m_Interfaces.Clear();
        m_EnumNames.Clear();
        m_AllEnumNamespaces.Clear();
        m_StructureTypeNames.Clear();
        m_AllStructureTypeNamespaces.Clear();
        m_GlobalVariables.Clear();
        m_PrivateVariables.Clear();
        m_GlobalFunctions.Clear();
        m_Functions.Clear();
        m_PrivateFunctions.Clear();
    }

    internal static bool IsEventHandler(string handlerName)
    {
        if (handlerName.Length > 0)
        {
            // Key is the namespace text and handler name joined with no separator, the same scheme
            // the scan uses when it records wiring. An empty handler name is never a handler.
            string key = Context.currentNamespace + handlerName;
            return m_EventHandlers.ContainsKey(key);
        }
        return false;
    }

    internal static System.Collections.Generic.List<string> GetHandledEvents(string handlerName)
    {
        if (handlerName.Length > 0)
        {
            string key = Context.currentNamespace + handlerName;
            // Returns the live list, repeats included, so a caller's changes alter the record.
            // Unknown handlers get a new empty list.
            if (m_EventHandlers.ContainsKey(key))
                return m_EventHandlers[key].Events;
        }
        return new System.Collections.Generic.List<string>();
    }

    internal static void RemoveEventHandler(string handlerName)
    {
        if (handlerName.Length > 0)
        {
            string key = Context.currentNamespace + handlerName;
            if (m_EventHandlers.ContainsKey(key))
                m_EventHandlers.Remove(key);
        }
    }

    internal static bool IsEventField(string fieldName)
    {
        if (fieldName.Length > 0)
        {
            // Same namespace-plus-name key as the scan's m_EventFields entries; an empty field
            // name gives false.
            string key = Context.currentNamespace + fieldName;
            return m_EventFields.ContainsKey(key);
        }
        return false;
    }

    internal static void RemoveEventField(string fieldName)
    {
        if (fieldName.Length > 0)
        {
            string key = Context.currentNamespace + fieldName;
            if (m_EventFields.ContainsKey(key))
                m_EventFields.Remove(key);
        }
    }

    private static string GetEnclosingTypeName(System.Collections.Generic.Stack<EnclosingTypeInfo> typeStack)
    {
        // Empty stack means file or namespace level, reported as an empty name.
        if (typeStack.Count <= 0)
            return "";

        return typeStack.Peek().Name;
    }

    /// <summary>
    /// Empty stack means no enclosing type, which is treated as not a structure.
    /// </summary>
    private static bool EnclosingTypeIsStructure(System.Collections.Generic.Stack<EnclosingTypeInfo> typeStack)
    {
        if (typeStack.Count <= 0)
            return false;

        return typeStack.Peek().IsStructure;
    }

    internal static bool IsInterface(string name)
    {
        // Uses the same exact or dotted-suffix match as GetMatchingInterfaceKeys, so a bare
        // interface name is found under any namespace.
        foreach (string key in m_Interfaces.Keys)
        {
            if (key == name || key.EndsWith("." + name))
                return true;
        }
        return false;
    }

    internal static bool IsClass(string name)
    {
        // Exact key only; compare IsClassName, which matches on the last dotted segment.
        return m_Classes.ContainsKey(name);
    }

    internal static int GetOverloadCount(string className, string methodName, bool includeOverrides)
    {
        if (m_Classes.ContainsKey(className) && m_Classes[className].Methods.ContainsKey(methodName))
        {
            // With includeOverrides false, a method first recorded as an override reports 0
            // overloads, because its flags come from its first declaration.
            if (includeOverrides || !m_Classes[className].Methods[methodName].IsOverride)
                return m_Classes[className].Methods[methodName].Count;
        }
        return 0;
    }

    internal static int FindOverloadCount(string className, string methodName, bool includeOverrides, out bool isVirtual)
    {
        foreach (string key in m_Classes.Keys)
        {
            // Matches the class by exact key or dotted suffix and takes the first key that has the
            // method; isVirtual is false whenever 0 is returned.
            if (key == className || key.EndsWith("." + className))
            {
                if (m_Classes[key].Methods.ContainsKey(methodName))
                {
                    if (includeOverrides || !m_Classes[key].Methods[methodName].IsOverride)
                    {
                        isVirtual = m_Classes[key].Methods[methodName].IsVirtual;
                        return m_Classes[key].Methods[methodName].Count;
                    }
                }
            }
        }
        isVirtual = false;
        return 0;
    }

    internal static bool IsPartialClass(string name)
    {
        // Builds the key as the current namespace, a period when that is non-empty, then the name.
        // For example, namespace Jobs and name Runner give Jobs.Runner.
        string key = Context.currentNamespace;
        if (key.Length > 0)
            key += ".";
        key += name;
        if (m_Classes.ContainsKey(key) && m_Classes[key].IsPartial)
            return true;

        return false;
    }

    internal static string GetBaseTypeName(string name)
    {
        // Same key rule as IsPartialClass; an unrecorded class gives an empty base name.
        string key = Context.currentNamespace;
        if (key.Length > 0)
            key += ".";
        key += name;
        if (m_Classes.ContainsKey(key))
            return m_Classes[key].BaseType;

        return "";
    }

    private static void AddClass(string fullName, string name, bool isPartial, string baseType)
    {
        // A repeated declaration merges into the existing entry. Partial can be switched on but
        // never off, and a non-empty base type replaces the stored one. For example, "partial
        // class A" then "partial class A : B" leaves A partial with base B.
        if (m_Classes.ContainsKey(fullName))
        {
            if (isPartial)
                m_Classes[fullName].IsPartial = true;
            if (baseType.Length > 0)
                m_Classes[fullName].BaseType = baseType;
        }
        else
            m_Classes.Add(fullName, new ClassInfo(name, isPartial, baseType));
    }

    /// <summary>
    /// Records a class, structure or enum the statement converter finds, whose header the scan
    /// can't tell (its keyword is in the hidden string table).
    /// </summary>
    internal static void AddType(string name, string keyword)
    {
        // Any keyword other than Constants.Enum or Constants.Struct records a class under its bare
        // name, with no base type and not partial. Enums and structures go to the public lists.
        if (keyword == Constants.Enum)
            m_EnumNames.Add(name);
        else if (keyword == Constants.Struct)
            m_StructureTypeNames.Add(name);
        else
            AddClass(name, name, false, "");
    }

    private static void AddClassMethod(string className, string methodName, bool isVirtual, bool isOverride)
    {
        // Methods of an unrecorded class are dropped. The first sighting of a name fixes its
        // virtual and override flags, and later overloads only raise Count.
        if (m_Classes.ContainsKey(className))
        {
            if (!m_Classes[className].Methods.ContainsKey(methodName))
            {
                m_Classes[className].Methods.Add(methodName, new ClassInfo.MethodOverloadInfo(1, isVirtual, isOverride));
                return;
            }
            m_Classes[className].Methods[methodName].Count++;
        }
    }

    internal static string CurrentTypeName
    {
        get
        {
            // Joins the namespace stack's text and the class stack's text with a period only when
            // both are present; each stack is flattened by Utilities.ConvertToString.
            string name;
            if (m_Namespaces == null)
                name = "";
            else
                name = Utilities.ConvertToString(m_Namespaces);

            if (m_ClassNames != null && m_ClassNames.Count > 0)
                name = name + (name.Length > 0 ? "." : "") + Utilities.ConvertToString(m_ClassNames);

            return name;
        }
    }

    internal static void AcquireMemberNameStatusAndQualifyMemberReferencesPass1(System.Collections.Generic.List<string> fileLines,
        bool isWebPage, AcquireMembersType type, bool isMethodBodyOnly)
    {
        string tempLogFile = "";
        // With log files on, every scanned line is appended to a file in the working directory,
        // and the file is deleted again when the pass ends.
        if (frmConversionWizard.CreateLogFiles)
            tempLogFile = System.IO.Directory.GetCurrentDirectory() + "\\Instant VB AcquireMembersPass.txt";

        Context.SetStatus(Context.StatusType.UserListContext);
        // The Types pass first hands the lines to StylizeCode.AddTypes, then both passes share the
        // scan below.
        if (type == AcquireMembersType.Types)
            StylizeCode.AddTypes(fileLines);
        // Fresh stacks each pass. typeStack tracks brace depth per enclosing type, while
        // m_ClassNames holds the same names for CurrentTypeName.
        m_Namespaces = new System.Collections.Generic.Stack<string>();
        m_ClassNames = new System.Collections.Generic.Stack<string>();
        System.Collections.Generic.Stack<EnclosingTypeInfo> typeStack = new System.Collections.Generic.Stack<EnclosingTypeInfo>();
        string line = "";
        bool inInitializeComponent = false;
        // When only a method body is given, the scan starts inside a method at depth 1. Every line
        // is then handled as a statement and no declarations are recorded.
        bool inMethodBody = isMethodBodyOnly;
        int methodBraceDepth = (isMethodBodyOnly ? 1 : 0);
        bool inEnum = false;
        string namespaceName = "";
        int namespaceBraceDepth = 0;
        bool inInterface = false;
        int interfaceBraceDepth = 0;
        string interfaceKey = "";
        bool inServerScript = false;

        // Restored to false after the loop, so note comments added while members are recorded fall
        // under this setting only during the pass.
        comment_tag.IgnoreErrors = true;
        for (int ln = 0; ln < fileLines.Count; ln++)
        {
            // Any exception from one line is swallowed and the scan moves to the next line,
            // keeping whatever counters and tables were already updated.
            try
            {
                line = fileLines[ln];
                // Lines replaced by the marker "ignore", as ConvertEventReference does with a
                // null-check it removes, are not scanned.
                if (line == "ignore")
                    continue;

                line = line.TrimEnd(new char[] { '\r' });

                if (frmConversionWizard.CreateLogFiles)
                {
                    // The file is opened in append mode and closed for each line.
                    System.IO.FileStream fs = new System.IO.FileStream(tempLogFile, System.IO.FileMode.Append, System.IO.FileAccess.Write);
                    System.IO.StreamWriter sw = new System.IO.StreamWriter(fs, System.Text.Encoding.Default);

                    sw.WriteLine(line);
                    sw.Close();
                }

                // In a web page only lines between a script tag carrying runat= and its closing
                // tag are scanned; the tag lines themselves are skipped too.
                if (isWebPage)
                {
                    bool skipLine = false;
                    if (!inServerScript)
                    {
                        skipLine = true;
                        if (strings_CS.StartsWithText(line.Trim(), "<script ") && strings_CS.IndexOfIdentifier(line.Replace(" ", ""), "runat=", 0, true, false) > -1)
                            inServerScript = true;
                    }
                    else if (strings_CS.StartsWithText(line.Trim().Replace(" ", ""), "</script"))
                    {
                        skipLine = true;
                        inServerScript = false;
                    }
                    if (skipLine)
                        continue;
                }

                // Trailing semicolons and spaces are dropped, so "int x = 1;" is classified as
                // "int x = 1". Blank lines and lines starting with an apostrophe are skipped.
                line = line.TrimEnd(new char[] { ';', ' ' });
                if (line.Trim().Length == 0 || line.Trim().StartsWith("'"))
                    continue;

                string comment;
                // The trailing comment is split off so it cannot affect classification.
                TextHelper.SplitOffComment(ref line, out comment);
                // trimmedLine is taken before attributes are removed and is not refreshed
                // afterwards. The brace tests, accessor test and InitializeComponent test below
                // use this text.
                string trimmedLine = line.Trim();
                if (line.Trim().StartsWith("["))
                {
                    string attributes;
                    string attributeTarget;
                    bool isAssemblyAttribute;
                    // Attributes are stripped from the line, and a line that held only attributes
                    // is skipped.
                    TextHelper.ConvertAttributes(ref line, out attributes, out attributeTarget, out isAssemblyAttribute);
                    if (line.Trim().Length == 0)
                        continue;
                }
                else if (trimmedLine.StartsWith("#"))
                    continue;

                // Braces count only on lines that hold nothing but the brace, or "} while". Each
                // such line moves every active counter together. For "class A { void M() { } }" on
                // separate lines, A's depth goes 1, 2, 1, 0 and pops, while M's depth goes 1 and
                // back to 0, which ends the body.
                if (trimmedLine == "{")
                {
                    // Only the innermost type's depth moves; an outer type is not seen again until
                    // the inner one pops.
                    if (typeStack.Count > 0)
                        typeStack.Peek().BraceDepth++;
                    if (inMethodBody)
                        methodBraceDepth++;
                    if (inInterface)
                        interfaceBraceDepth++;
                    // One counter serves the innermost namespace; a namespace statement resets it
                    // to 0.
                    if (m_Namespaces.Count > 0)
                        namespaceBraceDepth++;
                    continue;
                }

                // The "} while" form ends a do-while block and counts as a closing brace.
                if (trimmedLine == "}" || trimmedLine.Replace(" ", "").StartsWith("}while"))
                {
                    // Enum bodies have no nested braces, so the first closing brace ends the enum.
                    if (inEnum)
                        inEnum = false;

                    if (typeStack.Count > 0)
                    {
                        typeStack.Peek().BraceDepth--;
                        // A type pops when its own closing brace brings its depth back to 0.
                        // m_ClassNames is popped at the same moment to stay aligned with
                        // typeStack.
                        if (typeStack.Peek().BraceDepth == 0)
                        {
                            typeStack.Pop();
                            m_ClassNames.Pop();
                        }
                    }

                    if (inMethodBody)
                    {
                        methodBraceDepth--;
                        // Leaving a method also ends InitializeComponent handling, so event wiring
                        // is recorded only from that method's body.
                        if (methodBraceDepth == 0)
                        {
                            inMethodBody = false;
                            inInitializeComponent = false;
                        }
                    }

                    if (inInterface)
                    {
                        interfaceBraceDepth--;
                        if (interfaceBraceDepth == 0)
                        {
                            interfaceKey = "";
                            inInterface = false;
                        }
                    }

                    if (m_Namespaces.Count > 0)
                    {
                        namespaceBraceDepth--;
                        // When the namespace closes, namespaceName falls back to the next outer
                        // one still on the stack, or to empty.
                        if (namespaceBraceDepth == 0)
                        {
                            m_Namespaces.Pop();
                            if (m_Namespaces.Count > 0)
                                namespaceName = m_Namespaces.Peek();
                            else
                                namespaceName = "";
                        }
                    }
                    continue;
                }

                LineClassifier.NormalizeLine(ref line, fileLines, ln);
                // Enum member lines are not classified at all.
                if (inEnum)
                    continue;

                // Every line of an interface body is consumed here, in both passes. Members are
                // recorded only in the Types pass and only for an interface with a stored key; a
                // private interface has an empty key, so its members are skipped.
                if (inInterface)
                {
                    if (type == AcquireMembersType.Types)
                    {
                        // Lone get or set accessor lines inside an interface property are skipped.
                        if (trimmedLine == Constants.Get || trimmedLine == Constants.Set)
                            continue;

                        if (SourceCleanup.IsEventDeclaration(line))
                        {
                            if (m_Interfaces.ContainsKey(interfaceKey))
                            {
                                string eventName = LineClassifier.GetEventName(line);
                                m_Interfaces[interfaceKey].AddEvent(eventName);
                            }
                        }
                        else if (m_Interfaces.ContainsKey(interfaceKey))
                        {
                            DeclarationConverter.NormalizeHeader(ref line);
                            int parameterCount;
                            string parameterTypes;
                            bool isProperty;
                            string parameterList;
                            string parameterNames;
                            GetParameterInfo(line, out parameterCount, out parameterTypes, out isProperty, out parameterList, out parameterNames);
                            bool isReadOnly = false;
                            bool isWriteOnly = false;
                            // A property's accessors are expected on the same line after '{'. A
                            // missing set makes it read-only, and a missing get makes it
                            // write-only.
                            if (isProperty)
                            {
                                int braceIndex = line.IndexOf("{");
                                string accessors = line.Substring(braceIndex);
                                line = line.Substring(0, braceIndex).TrimEnd(new char[] { ' ' });
                                bool hasGet;
                                bool hasSet;
                                LineClassifier.GetAccessors(accessors, out hasGet, out hasSet);
                                isReadOnly = !hasSet;
                                isWriteOnly = !hasGet;
                            }
                            string memberName;
                            string memberType;
                            bool isGeneric;
                            Utilities.ParseMemberHeader(line, out memberName, out memberType, out isGeneric);
                            // An indexer parses as a member named Constants.Me and is stored as
                            // get_Item.
                            if (memberName == Constants.Me)
                                memberName = "get_Item";

                            // A void member is stored with the capitalised void constant. Other
                            // types use their matching form, and a generic type gains a trailing
                            // backtick, the same marker GetParameterInfo adds to generic
                            // parameters.
                            string convertedType;
                            if (memberType == Constants.Void)
                                convertedType = strings_CS.Capitalize(Constants.Void);
                            else
                            {
                                convertedType = Utilities.GetTypeNameForMatching(memberType);
                                if (isGeneric)
                                    convertedType += "`";
                            }
                            m_Interfaces[interfaceKey].AddMember(memberName, parameterCount, parameterTypes, convertedType,
                                parameterList, parameterNames, isProperty, isReadOnly, isWriteOnly);
                        }
                    }
                    continue;
                }

                SourceCleanup.LineType lineType;
                // Inside a method body or explicit event accessor, every line is a statement, so
                // no declarations are recorded there.
                if (inMethodBody)
                {
                    lineType = SourceCleanup.LineType.Other;
                }
                else
                {
                    bool hasBody = LineAnalysis.HasBody(line, fileLines, ln);
                    lineType = SourceCleanup.GetLineType(line, hasBody, GetEnclosingTypeName(typeStack));

                    // Only the Members pass, and only until multiple roots are detected, checks
                    // each type-level declaration for the project's root namespace.
                    if (!Instant_VB_CS.Project.HasMultipleRootNamespaces && type == AcquireMembersType.Members)
                    {
                        if (lineType == SourceCleanup.LineType.DelegateDeclaration
                            || lineType == SourceCleanup.LineType.ClassHeader
                            || lineType == SourceCleanup.LineType.StructureHeader
                            || lineType == SourceCleanup.LineType.InterfaceHeader
                            || lineType == SourceCleanup.LineType.EnumHeader)
                        {
                            // A type declared outside any namespace means there is no single root
                            // namespace.
                            if (m_Namespaces.Count == 0)
                            {
                                Instant_VB_CS.Project.HasMultipleRootNamespaces = true;
                                Instant_VB_CS.Project.RootNamespace = "";
                            }
                            else
                            {
                                // ToArray lists the stack top first, so its last element is the
                                // outermost namespace. With root App, a type in App.Tools keeps
                                // it, while one in Lib marks multiple roots and clears it.
                                string rootNamespace = m_Namespaces.ToArray()[m_Namespaces.Count - 1];
                                if (Instant_VB_CS.Project.RootNamespace.Length == 0)
                                    Instant_VB_CS.Project.RootNamespace = rootNamespace;
                                else if (rootNamespace != Instant_VB_CS.Project.RootNamespace && !rootNamespace.StartsWith(Instant_VB_CS.Project.RootNamespace + "."))
                                {
                                    Instant_VB_CS.Project.HasMultipleRootNamespaces = true;
                                    Instant_VB_CS.Project.RootNamespace = "";
                                }
                            }
                        }
                    }

                    switch (lineType)
                    {
                        case SourceCleanup.LineType.DelegateDeclaration:
                            if (type == AcquireMembersType.Types)
                            {
                                DeclarationConverter.NormalizeHeader(ref line);
                                string delegateName = Utilities.GetMemberName(line);
                                // The header is converted to get its Visual Basic parameter list,
                                // and the status is then set again so later lines run under the
                                // same status as the rest of the pass.
                                string convertedHeader = Context.ConvertLine(line, true, false, false, false);
                                Context.SetStatus(Context.StatusType.UserListContext);
                                int parenIndex = LineClassifier.IndexOfParameterList(convertedHeader);
                                string parameters;
                                if (parenIndex > -1)
                                    parameters = strings_CS.GetBracketContents(convertedHeader, parenIndex, strings_CS.inputType.Round);
                                else
                                    parameters = "";
                                int delegateIndex = strings_CS.IndexOfCode(line, Constants.Delegate, 0, false, true);
                                // The return type is the C# text just after the delegate keyword,
                                // not a converted name.
                                string returnType = strings_CS.GetLeadingExpression(line.Substring(delegateIndex + Constants.Delegate.Length));
                                DelegateInfo info = new DelegateInfo(parameters, returnType);
                                // Public means no private keyword and either file level or
                                // accessible outside the enclosing type; such delegates go in the
                                // global table, the rest per namespace.
                                if (strings_CS.IndexOfCode(line, Constants.Private, 0) == -1
                                    && (typeStack.Count == 0 || LineClassifier.IsAccessibleOutsideType(line)))
                                {
                                    if (!m_UserDelegateTypeInfo.ContainsKey(delegateName))
                                        m_UserDelegateTypeInfo.Add(delegateName, info);
                                }
                                else
                                {
                                    string currentNamespace = Context.currentNamespace;
                                    if (!m_UserDelegateTypeInfoByNamespace.ContainsKey(currentNamespace))
                                        m_UserDelegateTypeInfoByNamespace.Add(currentNamespace,
                                            new System.Collections.Generic.Dictionary<string, DelegateInfo>());

                                    if (!m_UserDelegateTypeInfoByNamespace[currentNamespace].ContainsKey(delegateName))
                                        m_UserDelegateTypeInfoByNamespace[currentNamespace].Add(delegateName, info);
                                }
                            }
                            break;

                        case SourceCleanup.LineType.AbstractMethodHeader:
                        case SourceCleanup.LineType.MethodHeader:
                            if (type == AcquireMembersType.Members)
                            {
                                // InitializeComponent is recognised by a void method header ending
                                // in "InitializeComponent()". Its body is where event wiring is
                                // recorded.
                                if (lineType == SourceCleanup.LineType.MethodHeader && trimmedLine.EndsWith("InitializeComponent()")
                                    && strings_CS.IndexOfCode(trimmedLine, Constants.Void, 0, false, true) > -1)
                                    inInitializeComponent = true;

                                DeclarationConverter.NormalizeHeader(ref line);
                                // An operator overload is never recorded as a function. Only an ==
                                // overload inside a type adds that type's name to the equality
                                // list.
                                if (lineType == SourceCleanup.LineType.MethodHeader && LineClassifier.IsOperatorOverload(line))
                                {
                                    if (strings_CS.IndexOfCode(line, Constants.Operator + " ==", 0) > -1 && typeStack.Count > 0)
                                        m_TypesWithEqualityOperator.Add(GetEnclosingTypeName(typeStack));
                                }
                                else
                                {
                                    string currentNamespace = Context.currentNamespace;
                                    string functionName = Utilities.GetMemberName(line);
                                    if (functionName.Length > 0)
                                    {
                                        int parameterCount;
                                        string parameterTypes;
                                        bool isProperty;
                                        string parameterList;
                                        string parameterNames;
                                        GetParameterInfo(line, out parameterCount, out parameterTypes, out isProperty, out parameterList, out parameterNames);
                                        // Private unless the header begins with public, internal
                                        // or protected. A header starting with static or with no
                                        // modifier therefore counts as private.
                                        bool isPrivate = !(line.Trim().StartsWith(Constants.Public) || line.Trim().StartsWith(Constants.Internal)
                                            || line.Trim().StartsWith(Constants.Protected));
                                        AddFunction(line, functionName, namespaceName, GetEnclosingTypeName(typeStack), isPrivate,
                                            LineClassifier.IsPropertyHeader(line), (strings_CS.IndexOfCode(line, Constants.Static, 0) > -1),
                                            parameterCount, parameterTypes);

                                        // Overload counts are kept only for methods with bodies,
                                        // under Context.currentNamespace as the class key, and
                                        // only when that value is non-empty.
                                        if (lineType == SourceCleanup.LineType.MethodHeader && currentNamespace.Length > 0)
                                        {
                                            bool isVirtual = strings_CS.IndexOfCode(line, Constants.Virtual, 0) > -1;
                                            bool isOverride = strings_CS.IndexOfCode(line, Constants.Override, 0) > -1;
                                            AddClassMethod(currentNamespace, functionName, isVirtual, isOverride);
                                        }
                                    }
                                }
                            }
                            // Only a header with a body starts a method body, with depth 0 until
                            // its opening brace; abstract headers end on their own line.
                            if (lineType == SourceCleanup.LineType.MethodHeader)
                            {
                                inMethodBody = true;
                                methodBraceDepth = 0;
                            }
                            break;

                        case SourceCleanup.LineType.ClassHeader:
                            {
                                // Classes are pushed in both passes so nesting is tracked either
                                // way; only the Types pass records them, with
                                // Context.currentNamespace as the key.
                                string className = SourceCleanup.GetClassName(line);
                                typeStack.Push(new EnclosingTypeInfo(className, false));
                                m_ClassNames.Push(className);
                                if (type == AcquireMembersType.Types)
                                    AddClass(Context.currentNamespace, className, (strings_CS.IndexOfCode(line, Constants.Partial + " ", 0) > -1),
                                        LineClassifier.GetBaseTypeName(line));
                            }
                            break;

                        case SourceCleanup.LineType.StructureHeader:
                            {
                                string structureName = SourceCleanup.GetStructName(line);
                                // A structure whose name cannot be read is not pushed, so its
                                // braces count toward the enclosing type's depth.
                                if (structureName.Length > 0)
                                {
                                    if (type == AcquireMembersType.Types)
                                    {
                                        if (strings_CS.IndexOfCode(line, Constants.Private, 0) == -1
                                            && (typeStack.Count == 0 || LineClassifier.IsAccessibleOutsideType(line)))
                                        {
                                            m_StructureTypeNames.Add(structureName);
                                        }
                                        else
                                        {
                                            string currentNamespace = Context.currentNamespace;
                                            if (!m_AllStructureTypeNamespaces.ContainsKey(currentNamespace))
                                                m_AllStructureTypeNamespaces.Add(currentNamespace, new System.Collections.Generic.List<string>());
                                            m_AllStructureTypeNamespaces[currentNamespace].Add(structureName);
                                        }
                                    }
                                    typeStack.Push(new EnclosingTypeInfo(structureName, true));
                                    m_ClassNames.Push(structureName);
                                }
                            }
                            break;

                        case SourceCleanup.LineType.InterfaceHeader:
                            // The flag is set in both passes so the body is skipped. Only the
                            // Types pass records the interface, and only when it has no private
                            // keyword and is at file level or accessible outside its type.
                            inInterface = true;
                            if (type == AcquireMembersType.Types && strings_CS.IndexOfCode(line, Constants.Private, 0) == -1
                                && (typeStack.Count == 0 || LineClassifier.IsAccessibleOutsideType(line)))
                            {
                                string interfaceName = SourceCleanup.GetInterfaceName(line);
                                string currentTypeName = CurrentTypeName;
                                // CurrentTypeName does not yet include this interface, so the key
                                // is the enclosing path plus the name, such as
                                // Jobs.Runner.IWorker.
                                interfaceKey = (currentTypeName.Length > 0 ? currentTypeName + "." : "") + interfaceName;
                                if (!m_Interfaces.ContainsKey(interfaceKey))
                                {
                                    System.Collections.Generic.List<string> baseInterfaces = new System.Collections.Generic.List<string>();
                                    int colonIndex = LineClassifier.IndexOfBaseList(line);
                                    if (colonIndex > -1)
                                    {
                                        string baseList = line.Substring(colonIndex + 1).TrimStart();
                                        // Base names are split on top-level commas and only their
                                        // last segment is kept, so System.IDisposable is stored as
                                        // IDisposable.
                                        string[] baseNames = strings_CS.SplitTopLevel(baseList, ',');
                                        for (int i = 0; i < baseNames.Length; i++)
                                        {
                                            baseInterfaces.Add(strings_CS.GetLastSegment(baseNames[i].Trim()));
                                        }
                                    }
                                    m_Interfaces.Add(interfaceKey, new TypeRegistry.InterfaceInfo(interfaceName, baseInterfaces));
                                }
                            }
                            break;

                        case SourceCleanup.LineType.EnumHeader:
                            // Set in both passes so the enum's member lines are skipped; the name
                            // is recorded only in the Types pass.
                            inEnum = true;
                            if (type == AcquireMembersType.Types)
                            {
                                string enumName = LineClassifier.GetEnumName(line);
                                if (enumName.Length > 0)
                                {
                                    if (strings_CS.IndexOfCode(line, Constants.Private, 0) == -1
                                        && (typeStack.Count == 0 || LineClassifier.IsAccessibleOutsideType(line)))
                                    {
                                        m_EnumNames.Add(enumName);
                                    }
                                    else
                                    {
                                        string currentNamespace = Context.currentNamespace;
                                        if (!m_AllEnumNamespaces.ContainsKey(currentNamespace))
                                            m_AllEnumNamespaces.Add(currentNamespace, new System.Collections.Generic.List<string>());
                                        m_AllEnumNamespaces[currentNamespace].Add(enumName);
                                    }
                                }
                            }
                            break;

                        case SourceCleanup.LineType.EventDeclaration:
                            if (type == AcquireMembersType.Members)
                            {
                                string eventName = LineClassifier.GetEventName(line);
                                if (eventName.Length > 0)
                                {
                                    // Unlike delegates and structures, file level is not
                                    // special-cased. An event is private when it carries the
                                    // private keyword or is not accessible outside its type.
                                    bool isPrivate = !(strings_CS.IndexOfCode(line, Constants.Private, 0) == -1 && LineClassifier.IsAccessibleOutsideType(line));
                                    // Declared events are recorded as not field-like.
                                    AddEvent(eventName, false, GetEnclosingTypeName(typeStack), isPrivate);
                                }
                            }
                            break;

                        case SourceCleanup.LineType.ExplicitEventHeader:
                            // Treated like a method header, so its accessor lines are skipped
                            // until the matching closing brace.
                            inMethodBody = true;
                            methodBraceDepth = 0;
                            break;

                        case SourceCleanup.LineType.FileLevelDeclaration:
                            if (type == AcquireMembersType.Members)
                            {
                                DeclarationConverter.NormalizeHeader(ref line);
                                // The declaration is handed over with the enclosing type and
                                // whether it is a structure. The converted line is not written
                                // back to fileLines, so only the call's side effects last.
                                DeclarationConverter.ConvertFieldDeclaration(ref line, GetEnclosingTypeName(typeStack), true, isWebPage,
                                    EnclosingTypeIsStructure(typeStack), new System.Collections.Generic.List<string>(), fileLines, ln);
                            }
                            break;

                        case SourceCleanup.LineType.NamespaceStatement:
                            // The namespace name is the text after the keyword, and the brace
                            // counter restarts for it.
                            namespaceName = line.Trim().Substring("namespace".Length).Trim();
                            m_Namespaces.Push(namespaceName);
                            namespaceBraceDepth = 0;
                            break;
                    }
                }

                if (lineType == SourceCleanup.LineType.Other)
                {
                    if (type == AcquireMembersType.Types)
                    {
                        // Types pass: a += statement records its left side once, and only when the
                        // line starts with that target. For example, "total += 5" records total.
                        int plusEqualsIndex = strings_CS.IndexOfIdentifier(line, "+=", 0, false, true);
                        if (plusEqualsIndex > -1)
                        {
                            string target = strings_CS.GetExpressionBefore(line, plusEqualsIndex, false).Trim();
                            if ((line.TrimStart().StartsWith(target + " +=") || line.TrimStart().StartsWith(target + "+="))
                                && !m_AddAssignedNames.Contains(target))
                                m_AddAssignedNames.Add(target);
                        }
                    }
                    else if (type == AcquireMembersType.Members)
                    {
                        // Members pass: only wiring inside InitializeComponent is recorded, and
                        // lambdas or lines without a handler name are skipped.
                        if (inInitializeComponent)
                        {
                            string className = GetEnclosingTypeName(typeStack);
                            if (Utilities.IsEventWiring(line))
                            {
                                string eventName;
                                string handlerName;
                                bool isLambda;
                                TextHelper.ParseEventSubscription(line, out eventName, out handlerName, out isLambda);
                                if (handlerName != null && handlerName.Length > 0 && !isLambda)
                                {
                                    // Repeated wiring of the same event is appended again, so the
                                    // handler's event list can hold duplicates.
                                    string handlerKey = Context.currentNamespace + handlerName;
                                    if (m_EventHandlers.ContainsKey(handlerKey))
                                        m_EventHandlers[handlerKey].Add(eventName);
                                    else
                                    {
                                        EventHandlerInfo handlerInfo = new EventHandlerInfo(handlerName, className);
                                        handlerInfo.Add(eventName);
                                        m_EventHandlers.Add(handlerKey, handlerInfo);
                                    }

                                    // For a dotted event such as button1.Click, the field button1
                                    // is recorded once with the enclosing type name.
                                    if (eventName.IndexOf(".") > -1)
                                    {
                                        string fieldName = strings_CS.GetFirstWord(eventName);
                                        string fieldKey = Context.currentNamespace + fieldName;
                                        if (!m_EventFields.ContainsKey(fieldKey))
                                            m_EventFields.Add(fieldKey, className);
                                    }
                                }
                            }
                        }
                    }
                }
            }
            catch
            {
            }
        }
        comment_tag.IgnoreErrors = false;
        if (frmConversionWizard.CreateLogFiles)
            System.IO.File.Delete(tempLogFile);
    }

    internal static void QualifyGlobalVariables(ref string line, string className, string baseClassName, string originalLine, bool inSharedMember)
    {
        // A variable is handled only when its name appears in both the current line and the
        // original line, so names introduced by earlier rewriting steps are not touched.
        for (int i = 0; (i < m_GlobalVariables.Count); i++)
        {
            string name = m_GlobalVariables[i].Name;
            if (strings_CS.IndexOfIdentifier(line, name, 0, false, true) != -1 && strings_CS.IndexOfIdentifier(originalLine, name, 0, false, true) != -1)
            {
                // Variables of the current class are converted as private, since they can be used
                // unqualified. Those of the base class are converted both as private and as
                // global. All others are converted only as global, qualified references.
                if (m_GlobalVariables[i].ClassName == className)
                {
                    QualifyCaseCollision(ref line, name, m_GlobalVariables[i].IsStatic, inSharedMember, className);
                    ConvertVariableReferences(ref line, m_GlobalVariables[i], VariableScope.Private);
                }
                else if (m_GlobalVariables[i].ClassName == baseClassName)
                {
                    QualifyCaseCollision(ref line, name, m_GlobalVariables[i].IsStatic, inSharedMember, className);
                    ConvertVariableReferences(ref line, m_GlobalVariables[i], VariableScope.Private);
                    ConvertVariableReferences(ref line, m_GlobalVariables[i], VariableScope.Global);
                }
                else
                    ConvertVariableReferences(ref line, m_GlobalVariables[i], VariableScope.Global);
            }
        }
    }

    internal static void QualifyPrivateVariables(ref string line, string originalLine, string className, bool inSharedMember)
    {
        // Only private variables of the current namespace are searched, under the same both-lines
        // rule as QualifyGlobalVariables.
        string currentNamespace = Context.currentNamespace;
        if (m_PrivateVariables.ContainsKey(currentNamespace))
        {
            System.Collections.Generic.List<VariableInfo> l = m_PrivateVariables[currentNamespace];
            for (int i = 0; (i < l.Count); i++)
            {
                if (strings_CS.IndexOfIdentifier(line, l[i].Name, 0, false, true) != -1 && strings_CS.IndexOfIdentifier(originalLine, l[i].Name, 0, false, true) != -1)
                {
                    QualifyCaseCollision(ref line, l[i].Name, l[i].IsStatic, inSharedMember, className);
                    ConvertVariableReferences(ref line, l[i], VariableScope.Private);
                }
            }
        }
    }

    internal static void ConvertLocalVariableReferences(ref string line, string originalLine)
    {
        // Locals are searched with IndexOfCode rather than IndexOfIdentifier, and each entry is
        // converted with local scope.
        for (int i = 0; (i < m_LocalVariables.Count); i++)
        {
            if (strings_CS.IndexOfCode(line, m_LocalVariables[i].Name, 0, false, true) != -1)
            {
                // A local whose lower-cased name equals Constants.Value is converted even when the
                // original line does not contain it.
                if (strings_CS.IndexOfCode(originalLine, m_LocalVariables[i].Name, 0, false, true) != -1 || m_LocalVariables[i].Name.ToLower() == Constants.Value)
                    ConvertVariableReferences(ref line, m_LocalVariables[i], VariableScope.Local);
            }
        }
    }

    internal static void ConvertFunctionReferences(ref string line, string originalLine, bool addCallParentheses, string className, bool inSharedMember)
    {
        // Searches every function of the current namespace, public and private, and applies each
        // step for every name that appears in the line.
        string currentNamespace = Context.currentNamespace;
        if (m_Functions.ContainsKey(currentNamespace))
        {
            System.Collections.Generic.List<FunctionInfo> functions = m_Functions[currentNamespace];
            for (int i = 0; (i < functions.Count); i++)
            {
                if (strings_CS.IndexOfIdentifier(line, functions[i].Name, 0, false, true) != -1)
                {
                    string name = functions[i].Name;
                    QualifyCaseCollision(ref line, name, functions[i].IsStatic, inSharedMember, className);
                    FunctionInfo info = functions[i];
                    // Functions whose return type uses reference equality have their comparisons,
                    // bare and Me-qualified, turned into Is; otherwise integer-typed returns get
                    // the division conversion.
                    if (info.UsesReferenceEquality)
                    {
                        TextHelper.ConvertComparisonsToIs(ref line, name, false, false, info.IsFunction, info.IsArrayReturn, "");
                        TextHelper.ConvertComparisonsToIs(ref line, Constants.Me + "." + name, false, false, info.IsFunction, info.IsArrayReturn, "");
                    }
                    else if (info.UsesIntegerDivision)
                    {
                        ConversionHelpers.ConvertIntegerDivision(ref line, name, false, false, info.IsFunction, info.IsArrayReturn);
                        ConversionHelpers.ConvertIntegerDivision(ref line, Constants.Me + "." + name, false, false, info.IsFunction, info.IsArrayReturn);
                    }
                    if (info.IsObjectType)
                        TextHelper.CastToObjectForObjectMembers(ref line, name);

                    // Call parentheses are added except for properties and for a name equal to its
                    // own class name.
                    if (addCallParentheses && name != functions[i].ClassName && !functions[i].IsProperty)
                        ConversionHelpers.AddCallParentheses(ref line, name);

                    // A renamed function gets the suffix on bare uses unless a local has the exact
                    // same name. Me-qualified uses are always renamed.
                    if (info.IsRenamed)
                    {
                        if (!IsLocalVariable(name))
                            strings_CS.ReplaceWholeWord(ref line, name, name + Renamed_Suffix, true, false, true);

                        strings_CS.ReplaceWholeWord(ref line, Constants.Me + "." + name, Constants.Me + "." + name + Renamed_Suffix, true, false, true);
                    }
                    else if (info.NeedsEscaping && strings_CS.IndexOfIdentifier(originalLine, name, 0, false, true) > -1 && !strings_CS.IsSame(name, Constants.New))
                    {
                        string searchText;
                        if (info.IsProperty)
                            searchText = name;
                        else
                            searchText = name + "(";

                        int index = -1;
                        while ((index = strings_CS.IndexOfCode(line, searchText, index + 1, false, true)) > -1)
                        {
                            strings_CS.ReplaceAt(ref line, index, name.Length, "@" + name);
                        }
                    }
                }
            }
        }
    }

    private static void QualifyCaseCollision(ref string line, string name, bool isStatic, bool inSharedMember, string className)
    {
        // Acts only when a local differs from the member only in case and the name is not a type
        // name; qualifying the member keeps the two apart once Visual Basic ignores case.
        if (LocalVariableDiffersOnlyInCase(name) && !TypeParser.IsTypeName(name))
        {
            int index = -1;
            while ((index = strings_CS.IndexOfCode(line, name, index + 1, false, true)) > -1)
            {
                // IsQualifiedAt skips names already behind a period. That includes the one just
                // prefixed, which the search meets again after the insertion point.
                if (!ConversionHelpers.IsQualifiedAt(line, name, index))
                {
                    // Static members and code in shared members are qualified with the class name,
                    // and nothing is added when that is empty; instance members get Constants.Me.
                    // For example, total becomes Me.total, or Calc.total inside a shared member of
                    // Calc.
                    if (isStatic || inSharedMember)
                    {
                        if (className.Length > 0)
                            line = line.Insert(index, className + ".");
                    }
                    else
                        line = line.Insert(index, Constants.Me + ".");
                }
            }

            string qualifier;
            if (isStatic || inSharedMember)
                qualifier = className;
            else
                qualifier = Constants.Me;

            // After a For, Using, As or New keyword the name is undone back to bare form, because
            // there it is not a reference to the member.
            strings_CS.ReplaceWholeWord(ref line, Constants.For + " " + qualifier + "." + name, Constants.For + " " + name, true);
            strings_CS.ReplaceWholeWord(ref line, Constants.Using + " " + qualifier + "." + name, Constants.Using + " " + name, true);
            strings_CS.ReplaceWholeWord(ref line, Constants.AsOperator + " " + qualifier + "." + name, Constants.AsOperator + " " + name, true);
            strings_CS.ReplaceWholeWord(ref line, Constants.New + " " + qualifier + "." + name, Constants.NewOperator + " " + name, true);
        }
    }

    internal static void ConvertGlobalFunctionReferences(ref string line, string className, string baseClassName, string originalLine, bool inSharedMember)
    {
        // Each non-private function whose name appears in the line is processed, whatever its
        // class.
        for (int i = 0; (i < m_GlobalFunctions.Count); i++)
        {
            if (strings_CS.IndexOfIdentifier(line, m_GlobalFunctions[i].Name, 0, false, true) != -1)
            {
                string name = m_GlobalFunctions[i].Name;
                // Case-collision qualification is applied only to functions of the current class
                // or its base class.
                if (m_GlobalFunctions[i].ClassName == className || m_GlobalFunctions[i].ClassName == baseClassName)
                    QualifyCaseCollision(ref line, name, m_GlobalFunctions[i].IsStatic, inSharedMember, className);

                FunctionInfo info = m_GlobalFunctions[i];
                if (info.IsProperty && info.IsInterface)
                    ConversionHelpers.ConvertInterfaceCast(ref line, name);

                // Static functions pass their class name as the qualifier for the Is conversion;
                // instance ones pass none.
                if (info.UsesReferenceEquality)
                {
                    string qualifier;
                    if (info.IsStatic)
                        qualifier = info.ClassName;
                    else
                        qualifier = "";
                    TextHelper.ConvertComparisonsToIs(ref line, name, true, true, info.IsFunction, info.IsArrayReturn, qualifier);
                }
                else if (info.UsesIntegerDivision)
                    ConversionHelpers.ConvertIntegerDivision(ref line, name, true, true, info.IsFunction, info.IsArrayReturn);

                if (info.IsObjectType)
                    TextHelper.CastToObjectForObjectMembers(ref line, name);

                // Only names matching the New constant are escaped here, and only in qualified
                // ".New" uses whose qualifier is not MyBase or Me.
                if (info.NeedsEscaping && strings_CS.IndexOfIdentifier(originalLine, name, 0, false, true) > -1 && strings_CS.IsSame(name, Constants.New))
                {
                    int index = -1;
                    while ((index = strings_CS.IndexOfIdentifier(line, "." + name, index + 1, false, true)) > -1)
                    {
                        string qualifier = strings_CS.GetPrecedingExpression(line.Substring(0, index));
                        if (!strings_CS.IsSame(qualifier, Constants.MyBase) && !strings_CS.IsSame(qualifier, Constants.Me))
                            strings_CS.ReplaceAt(ref line, index + 1, name.Length, "@" + name);
                    }
                }
            }
        }
    }

    internal static void ConvertPrivateFunctionReferences(ref string line, string className, bool inSharedMember)
    {
        string currentNamespace = Context.currentNamespace;
        // Private functions of the current namespace get the same collision, interface-cast,
        // comparison, division and object steps as ConvertFunctionReferences, but no call
        // parentheses, renaming or escaping.
        if (m_PrivateFunctions.ContainsKey(currentNamespace))
        {
            System.Collections.Generic.List<FunctionInfo> functions = m_PrivateFunctions[currentNamespace];
            for (int i = 0; (i < functions.Count); i++)
            {
                if (strings_CS.IndexOfIdentifier(line, functions[i].Name, 0, false, true) != -1)
                {
                    string name = functions[i].Name;
                    QualifyCaseCollision(ref line, name, functions[i].IsStatic, inSharedMember, className);
                    FunctionInfo info = functions[i];
                    if (info.IsProperty && info.IsInterface)
                        ConversionHelpers.ConvertInterfaceCast(ref line, name);

                    if (info.UsesReferenceEquality)
                    {
                        TextHelper.ConvertComparisonsToIs(ref line, name, false, false, info.IsFunction, info.IsArrayReturn, "");
                        TextHelper.ConvertComparisonsToIs(ref line, Constants.Me + "." + name, false, false, info.IsFunction, info.IsArrayReturn, "");
                    }
                    else if (info.UsesIntegerDivision)
                    {
                        ConversionHelpers.ConvertIntegerDivision(ref line, name, false, false, info.IsFunction, info.IsArrayReturn);
                        ConversionHelpers.ConvertIntegerDivision(ref line, Constants.Me + "." + name, false, false, info.IsFunction, info.IsArrayReturn);
                    }
                    if (info.IsObjectType)
                        TextHelper.CastToObjectForObjectMembers(ref line, name);
                }
            }
        }
    }

    private static void GetParameterInfo(string header, out int parameterCount, out string parameterTypes, out bool isProperty,
        out string parameterList, out string parameterNames)
    {
        parameterCount = 0;
        isProperty = false;
        parameterTypes = "";
        parameterList = "";
        parameterNames = "";
        bool isIndexer = false;
        int parenIndex = LineClassifier.IndexOfParameterList(header);
        // With no round parameter list, a header containing "Me[" is an indexer. The bracket
        // position is taken two characters past the start of "Me[", and the indexer counts as a
        // property.
        if (parenIndex == -1 && header.IndexOf("Me[") > -1)
        {
            parenIndex = header.IndexOf("Me[") + "Me".Length;
            isIndexer = true;
            isProperty = true;
        }
        if (parenIndex > -1)
        {
            string parameters;
            if (isIndexer)
                parameters = strings_CS.GetBracketContents(header, parenIndex, strings_CS.inputType.Square).Trim();
            else
                parameters = strings_CS.GetBracketContents(header, parenIndex, strings_CS.inputType.Round).Trim();

            if (parameters.Length > 0)
            {
                // Parameters are split on top-level commas. For "(int a, ref string b)" the count
                // is 2, parameterNames is "a, b" and parameterList is "ByVal a As …, ByRef b As …"
                // in the constants' spelling.
                string[] parameterArray = strings_CS.SplitTopLevel(parameters, ',');
                parameterCount = parameterArray.Length;
                for (int i = 0; i < parameterCount; i++)
                {
                    string name;
                    string genericSuffix;
                    string typeName;
                    string modifier;
                    bool isParamArray;
                    Conversion.ParseParameter(parameterArray[i], out name, out genericSuffix, out typeName, out modifier, out isParamArray);
                    string matchingType = Utilities.GetTypeNameForMatching(typeName);
                    // A generic parameter type gains a backtick. Types are concatenated with no
                    // separator, so types A and B give "AB".
                    if (genericSuffix.Length > 0)
                        matchingType += "`";

                    parameterTypes = parameterTypes + matchingType;
                    if (i > 0)
                    {
                        parameterList = parameterList + ", ";
                        parameterNames = parameterNames + ", ";
                    }
                    parameterNames = parameterNames + name;
                    // Only the ref modifier becomes ByRef; out, params and no modifier all give
                    // ByVal.
                    if (modifier == Constants.Ref)
                        parameterList = parameterList + Constants.ByRef;
                    else
                        parameterList = parameterList + Constants.ByVal;

                    parameterList = parameterList + " " + name + " " + Constants.VbAs + " " + matchingType;
                }
                return;
            }
            // Empty brackets mean a method or indexer with zero parameters.
            parameterCount = 0;
            return;
        }
        // No parameter list at all marks the header as a property with zero parameters.
        parameterCount = 0;
        isProperty = true;
    }

    internal static bool IsClassName(string name)
    {
        foreach (string key in m_Classes.Keys)
        {
            // Matches on the last dotted segment of each class key, so Runner finds Jobs.Runner.
            if (strings_CS.GetLastSegment(key) == name)
                return true;
        }
        return false;
    }

    internal static System.Collections.Generic.List<VariableInfo> GetGlobalVariablesForClass(string className)
    {
        System.Collections.Generic.List<VariableInfo> result = new System.Collections.Generic.List<VariableInfo>();
        foreach (VariableInfo v in m_GlobalVariables)
        {
            // Matched with strings_CS.IsSame, unlike the exact comparisons used elsewhere for
            // ClassName.
            if (strings_CS.IsSame(v.ClassName, className))
                result.Add(v);
        }
        return result;
    }

    internal static System.Collections.Generic.List<FunctionInfo> GetGlobalPropertiesForClass(string className)
    {
        System.Collections.Generic.List<FunctionInfo> result = new System.Collections.Generic.List<FunctionInfo>();
        foreach (FunctionInfo f in m_GlobalFunctions)
        {
            if (f.IsProperty && strings_CS.IsSame(f.ClassName, className))
                result.Add(f);
        }
        return result;
    }

    internal static bool IsStructureType(string name)
    {
        // Scoped structures are tried through Utilities.IsInScopedList before the public list.
        if (Utilities.IsInScopedList(name, m_AllStructureTypeNamespaces))
            return true;

        for (int i = 0; (i < m_StructureTypeNames.Count); i++)
        {
            // A public structure matches when its name is found inside the given name and
            // Utilities.IsValidIdentifier accepts the whole given name.
            if (strings_CS.IndexOfIdentifier(name, m_StructureTypeNames[i], 0, false, true) > -1 && Utilities.IsValidIdentifier(name))
                return true;
        }
        return false;
    }

    internal static bool IsEnumType(string name)
    {
        // Same two-step test as IsStructureType, applied to the enum lists.
        if (Utilities.IsInScopedList(name, m_AllEnumNamespaces))
            return true;

        for (int i = 0; (i < m_EnumNames.Count); i++)
        {
            if (strings_CS.IndexOfIdentifier(name, m_EnumNames[i], 0, false, true) > -1 && Utilities.IsValidIdentifier(name))
                return true;
        }
        return false;
    }

    internal static bool IsDelegateVariable(string name)
    {
        // Searches locals, then private variables of the current namespace, then all global
        // variables; the first same-named entry flagged as a delegate answers true.
        for (int i = 0; (i < m_LocalVariables.Count); i++)
        {
            if (m_LocalVariables[i].Name == name && m_LocalVariables[i].IsDelegate)
                return true;
        }
        string currentNamespace = Context.currentNamespace;
        if (m_PrivateVariables.ContainsKey(currentNamespace))
        {
            System.Collections.Generic.List<VariableInfo> l = m_PrivateVariables[currentNamespace];
            for (int j = 0; (j < l.Count); j++)
            {
                if (l[j].Name == name && l[j].IsDelegate)
                    return true;
            }
        }
        for (int i = 0; (i < m_GlobalVariables.Count); i++)
        {
            if (m_GlobalVariables[i].Name == name && m_GlobalVariables[i].IsDelegate)
                return true;
        }
        return false;
    }

    internal static string GetFunctionConvertedType(string expression)
    {
        string name;
        bool isQualified;
        string qualifier;
        Conversion.SplitMemberAccess(expression, out name, out qualifier, out isQualified);
        if (name.Length == 0)
            return "";

        // Private functions are searched for bare names or Me., and globals only for qualified
        // names. The first entry with the name wins, and overloads are not told apart. A type's
        // header, which the scan can't tell from a member's, is neither function nor property.
        if (!isQualified || qualifier == Constants.Me)
        {
            string currentNamespace = Context.currentNamespace;
            if (m_PrivateFunctions.ContainsKey(currentNamespace))
            {
                System.Collections.Generic.List<FunctionInfo> functions = m_PrivateFunctions[currentNamespace];
                for (int i = 0; (i < functions.Count); i++)
                {
                    if (functions[i].Name == name && (functions[i].IsFunction || functions[i].IsProperty))
                        return functions[i].ReturnType;
                }
            }
        }

        if (isQualified)
        {
            for (int i = 0; (i < m_GlobalFunctions.Count); i++)
            {
                if (m_GlobalFunctions[i].Name == name && (m_GlobalFunctions[i].IsFunction || m_GlobalFunctions[i].IsProperty))
                    return m_GlobalFunctions[i].ReturnType;
            }
        }

        return "";
    }

    internal static string GetVariableConvertedType(string expression)
    {
        string name;
        bool isQualified;
        string qualifier;
        Conversion.SplitMemberAccess(expression, out name, out qualifier, out isQualified);
        if (name.Length == 0)
            return "";

        // Locals are tried only for unqualified names, and private variables only for unqualified
        // or Me-qualified names.
        if (!isQualified)
        {
            for (int i = 0; (i < m_LocalVariables.Count); i++)
            {
                if (m_LocalVariables[i].Name == name)
                    return m_LocalVariables[i].TypeName;
            }
        }

        if (!isQualified || qualifier == Constants.Me)
        {
            string currentNamespace = Context.currentNamespace;
            if (m_PrivateVariables.ContainsKey(currentNamespace))
            {
                System.Collections.Generic.List<VariableInfo> l = m_PrivateVariables[currentNamespace];
                for (int j = 0; (j < l.Count); j++)
                {
                    if (l[j].Name == name)
                        return l[j].TypeName;
                }
            }
        }

        // Globals are matched by name whatever the qualifier, so "obj.count" returns the first
        // global named count from any class.
        for (int i = 0; (i < m_GlobalVariables.Count); i++)
        {
            if (m_GlobalVariables[i].Name == name)
                return m_GlobalVariables[i].TypeName;
        }

        return "";
    }

    internal static VariableInfo GetVariable(string expression)
    {
        string name;
        bool isQualified;
        string qualifier;
        Conversion.SplitMemberAccess(expression, out name, out qualifier, out isQualified);
        if (name.Length == 0)
            return null;

        // Locals and private variables follow the same qualifier rules as
        // GetVariableConvertedType.
        if (!isQualified)
        {
            for (int i = 0; (i < m_LocalVariables.Count); i++)
            {
                if (m_LocalVariables[i].Name == name)
                    return m_LocalVariables[i];
            }
        }

        if (!isQualified || qualifier == Constants.Me)
        {
            string currentNamespace = Context.currentNamespace;
            if (m_PrivateVariables.ContainsKey(currentNamespace))
            {
                System.Collections.Generic.List<VariableInfo> l = m_PrivateVariables[currentNamespace];
                for (int j = 0; (j < l.Count); j++)
                {
                    if (l[j].Name == name)
                        return l[j];
                }
            }
        }

        for (int i = 0; (i < m_GlobalVariables.Count); i++)
        {
            if (m_GlobalVariables[i].Name == name)
            {
                // A global matches only when it is static and the qualifier is its class name, or
                // when the qualifier is a variable whose recorded type equals that class name.
                if ((m_GlobalVariables[i].IsStatic && qualifier == m_GlobalVariables[i].ClassName)
                    || GetVariableConvertedType(qualifier) == m_GlobalVariables[i].ClassName)
                    return m_GlobalVariables[i];
            }
        }

        return null;
    }

    private static void ConvertVariableReferences(ref string line, VariableInfo variable, VariableScope scope)
    {
        // Runs in a fixed order. Interface casts, Is comparisons, one type-specific rewrite,
        // Nullable, object casts, escaping and renaming each see the line as left by the step
        // before.
        if (variable.IsInterface)
            ConversionHelpers.ConvertInterfaceCast(ref line, variable.Name);

        if (variable.UsesReferenceEquality)
        {
            // Global references use the qualified form, with the class name as qualifier for
            // statics. Locals use the bare name, and privates use both the bare and the
            // Me-qualified form.
            if (scope == VariableScope.Global)
            {
                string qualifier;
                if (variable.IsStatic)
                    qualifier = variable.ClassName;
                else
                    qualifier = "";
                TextHelper.ConvertComparisonsToIs(ref line, variable.Name, true, true, false, variable.IsArray, qualifier);
            }
            else
            {
                TextHelper.ConvertComparisonsToIs(ref line, variable.Name, false, false, false, variable.IsArray, "");
                if (scope == VariableScope.Private)
                    TextHelper.ConvertComparisonsToIs(ref line, Constants.Me + "." + variable.Name, false, false, false, variable.IsArray, "");
            }
        }

        // Only the first matching type test applies. A string variable is never also given the
        // delegate, date, unsigned, char or division handling.
        if (variable.TypeName == "String" || variable.TypeName == "System.String" || variable.TypeName.StartsWith("String[") || variable.TypeName.StartsWith("System.String["))
        {
            ConvertStringReferences(ref line, variable.Name, scope, variable.IsArray, variable.ArrayDepth, variable.IsStatic, variable.ClassName);
        }
        else if (variable.IsDelegate)
        {
            ConvertDelegateSubscriptions(ref line, variable.Name, scope);
        }
        else if (variable.TypeName == "DateTime" || variable.TypeName == "System.DateTime" || variable.TypeName == "TimeSpan" || variable.TypeName == "System.TimeSpan")
        {
            ConvertDateArithmetic(ref line, variable.Name, variable.TypeName, scope);
        }
        else if (variable.TypeName == "UInt16" || variable.TypeName == "System.UInt16" || variable.TypeName == "UInt32" || variable.TypeName == "System.UInt32"
            || variable.TypeName == "UInt64" || variable.TypeName == "System.UInt64")
        {
            ConvertUnsignedAssignments(ref line, variable.Name, variable.TypeName, scope);
        }
        else if (variable.TypeName == "Char" || variable.TypeName == "System.Char")
        {
            ConvertCharReferences(ref line, variable.Name, scope);
        }
        else if (variable.UsesIntegerDivision)
        {
            if (scope == VariableScope.Global)
                ConversionHelpers.ConvertIntegerDivision(ref line, variable.Name, true, true, false, variable.IsArray);
            else
            {
                ConversionHelpers.ConvertIntegerDivision(ref line, variable.Name, false, false, false, variable.IsArray);
                if (scope == VariableScope.Private)
                    ConversionHelpers.ConvertIntegerDivision(ref line, Constants.Me + "." + variable.Name, false, false, false, variable.IsArray);
            }
        }

        // Checked separately from the type chain above, on the exact type text Nullable.
        if (variable.TypeName == "Nullable")
            ConvertNullableReferences(ref line, variable.Name, scope);

        if (variable.IsObjectType)
            TextHelper.CastToObjectForObjectMembers(ref line, variable.Name);

        // A global keyword name is escaped only when it is New, and only after a period. A local
        // or private New is escaped only where it is declared with As or assigned with =.
        if (variable.NeedsEscaping && !variable.IsRenamed)
        {
            if (scope == VariableScope.Global)
            {
                if (strings_CS.IsSame(variable.Name, Constants.New))
                    strings_CS.ReplaceOccurrences(ref line, "." + variable.Name, ".@" + variable.Name, true, false, true);
            }
            else if (strings_CS.IsSame(variable.Name, Constants.New))
            {
                strings_CS.ReplaceWholeWord(ref line, variable.Name + " " + Constants.VbAs, "@" + variable.Name + " " + Constants.VbAs, true, false, true);
                strings_CS.ReplaceWholeWord(ref line, variable.Name + " =", "@" + variable.Name + " =", true, false, true);
            }
            else
            {
                // Other keyword names are escaped everywhere. The prefix is then undone where the
                // name stands before its own escaped copy and where it follows As, since in those
                // positions it names the type.
                strings_CS.ReplaceWholeWord(ref line, variable.Name, "@" + variable.Name, true, false, true);
                strings_CS.ReplaceWholeWord(ref line, "@" + variable.Name + " @" + variable.Name, variable.Name + " @" + variable.Name, true, false, true);
                strings_CS.ReplaceWholeWord(ref line, Constants.VbAs + " @" + variable.Name, Constants.VbAs + " " + variable.Name, true, false, true);
            }
        }

        if (variable.IsRenamed)
        {
            // Globals are renamed only in qualified ".name" uses, and the method returns there.
            if (scope == VariableScope.Global)
            {
                strings_CS.ReplaceOccurrences(ref line, "." + variable.Name, "." + variable.Name + Renamed_Suffix, true, false, true);
                return;
            }
            // Bare uses of a private are renamed only when no local has the exact same name; a
            // local shadowing the field keeps its spelling.
            if (scope == VariableScope.Local || !IsLocalVariable(variable.Name))
                strings_CS.ReplaceWholeWord(ref line, variable.Name, variable.Name + Renamed_Suffix, true, false, true);

            if (scope == VariableScope.Private)
                strings_CS.ReplaceWholeWord(ref line, Constants.Me + "." + variable.Name, Constants.Me + "." + variable.Name + Renamed_Suffix, true, false, true);
        }
    }

    private static void ConvertCharReferences(ref string line, string name, VariableScope scope)
    {
        int index = -1;
        // Every occurrence of a char variable is passed to TextHelper.WrapInAscW, and the search
        // resumes one character after each hit.
        while ((index = strings_CS.IndexOfCode(line, name, index + 1, false, true)) > -1)
        {
            TextHelper.WrapInAscW(ref line, index, name);
        }
    }

    internal static void ConvertUnsignedAssignments(ref string line, string name, string typeName, VariableScope scope)
    {
        int index = -1;
        while ((index = strings_CS.IndexOfCode(line, name, index + 1, false, true)) > -1)
        {
            // Only plain assignments are touched. A name followed by "==" is left alone.
            if (strings_CS.NextNonSpaceChar(line, index + name.Length) == '=')
            {
                int equalsIndex = strings_CS.IndexOfIdentifier(line, "=", index);
                if (line[equalsIndex + 1] != '=')
                {
                    // A space is forced after '='. The value then always starts two characters
                    // past the '=', which is the offset ReplaceAt uses below.
                    if (line[equalsIndex + 1] != ' ')
                        line = line.Insert(equalsIndex + 1, " ");

                    string value = strings_CS.GetExpressionAfter(line, equalsIndex, false).Trim();
                    // With Option Strict not off, a numeric literal or numeric expression is
                    // wrapped in the matching System.Convert call. For example, "flags = 5" on a
                    // UInt32 becomes "flags = System.Convert.ToUInt32(5)".
                    if (!Utilities.OptionStrictOff)
                    {
                        if (strings_CS.IsNumericLiteral(value) || ConversionHelpers.IsNumericExpression(value))
                        {
                            string conversion = "";
                            switch (typeName)
                            {
                                case "UInt16":
                                case "System.UInt16":
                                    conversion = "System.Convert.ToUInt16";
                                    break;
                                case "UInt32":
                                case "System.UInt32":
                                    conversion = "System.Convert.ToUInt32";
                                    break;
                                case "UInt64":
                                case "System.UInt64":
                                    conversion = "System.Convert.ToUInt64";
                                    break;
                            }
                            if (conversion.Length > 0)
                                strings_CS.ReplaceAt(ref line, equalsIndex + 2, value.Length, conversion + "(" + value + ")");
                        }
                    }
                }
            }
        }
    }

    private static void ConvertNullableReferences(ref string line, string name, VariableScope scope)
    {
        int index = -1;
        while ((index = strings_CS.IndexOfIdentifier(line, name, index + 1, false, true)) > -1)
        {
            // A qualified private occurrence counts only after Me. Globals must be qualified, and
            // locals must not be.
            bool isQualified = strings_CS.IsQualified(line, index);
            string qualifier;
            if (isQualified)
                qualifier = strings_CS.GetPrecedingExpression(line.Substring(0, index - 1));
            else
                qualifier = "";

            if (scope == VariableScope.Private && isQualified)
            {
                if (qualifier != Constants.Me)
                    continue;
            }
            else if ((scope == VariableScope.Global && !isQualified) || (scope == VariableScope.Local && isQualified))
                continue;

            char nextChar = strings_CS.NextNonSpaceChar(line, index + name.Length);
            if (nextChar == '|' || nextChar == '&')
            {
                comment_tag.AddErrorComment(comment_tag.Type.ToDo, "VB does not support usage of the bitwise operators on nullable types:");
                return;
            }

            if (nextChar == '=')
            {
                // "n == 3" becomes "n.GetValueOrDefault() == 3".
                if (line.Substring(index).Replace(" ", "").StartsWith(name + "=="))
                    strings_CS.ReplaceAt(ref line, index, name.Length, name + ".GetValueOrDefault()");
            }
            else if (line.Substring(index).StartsWith(name + " Is Nothing"))
            {
                if (isQualified)
                {
                    int qualifierIndex = line.LastIndexOf(qualifier, index);
                    // For a qualified null test, "Not q.n Is Nothing" and "!q.n Is Nothing" both
                    // collapse to "q.n.HasValue"; a plain "q.n Is Nothing" becomes "Not
                    // q.n.HasValue".
                    if (qualifierIndex > 0 && strings_CS.GetLastWord(line.Substring(0, qualifierIndex)) == "Not")
                    {
                        int notIndex = line.LastIndexOf("Not", qualifierIndex);
                        strings_CS.ReplaceAt(ref line, notIndex, "Not ".Length + qualifier.Length + 1 + name.Length + " Is Nothing".Length,
                            qualifier + "." + name + ".HasValue");
                    }
                    else if (qualifierIndex > 0 && strings_CS.PreviousNonSpaceChar(line, qualifierIndex - 1) == '!')
                    {
                        int bangIndex = line.LastIndexOf("!", qualifierIndex);
                        strings_CS.ReplaceAt(ref line, bangIndex, "!".Length + (line[bangIndex + 1] == ' ' ? 1 : 0) + qualifier.Length + 1 + name.Length + " Is Nothing".Length,
                            qualifier + "." + name + ".HasValue");
                    }
                    else
                    {
                        strings_CS.ReplaceAt(ref line, qualifierIndex, qualifier.Length + 1 + name.Length + " Is Nothing".Length,
                            Constants.Not + " " + qualifier + "." + name + ".HasValue");
                    }
                }
                else if (index > 0 && strings_CS.GetLastWord(line.Substring(0, index)) == "Not")
                {
                    int notIndex = line.LastIndexOf("Not", index);
                    // The replaced span is "Not ", the name and " Is Nothing". For a name x that
                    // is 4 + 1 + 11 = 16 characters, so "Not x Is Nothing" becomes "x.HasValue".
                    strings_CS.ReplaceAt(ref line, notIndex, "Not ".Length + name.Length + " Is Nothing".Length, name + ".HasValue");
                }
                else if (index > 0 && strings_CS.PreviousNonSpaceChar(line, index - 1) == '!')
                {
                    int bangIndex = line.LastIndexOf("!", index);
                    // The span covers the '!', one optional space after it, the name and " Is
                    // Nothing".
                    strings_CS.ReplaceAt(ref line, bangIndex, "!".Length + (line[bangIndex + 1] == ' ' ? 1 : 0) + name.Length + " Is Nothing".Length, name + ".HasValue");
                }
                else
                {
                    strings_CS.ReplaceAt(ref line, index, name.Length + " Is Nothing".Length, Constants.Not + " " + name + ".HasValue");
                }
            }
            else if (line.Substring(index).StartsWith(name + " IsNot Nothing"))
            {
                if (isQualified)
                {
                    int qualifierIndex = line.LastIndexOf(qualifier, index);
                    // An IsNot Nothing test becomes a plain HasValue check, qualifier kept.
                    strings_CS.ReplaceAt(ref line, qualifierIndex, qualifier.Length + 1 + name.Length + " IsNot Nothing".Length, qualifier + "." + name + ".HasValue");
                }
                else
                    strings_CS.ReplaceAt(ref line, index, name.Length + " IsNot Nothing".Length, name + ".HasValue");
            }
            else if (nextChar == '!')
            {
                // A '!' after the name starts "!=", so the value is compared through
                // GetValueOrDefault.
                strings_CS.ReplaceAt(ref line, index, name.Length, name + ".GetValueOrDefault()");
            }
            else if (index > 0 && nextChar != '.')
            {
                char previousChar;
                if (isQualified)
                    previousChar = strings_CS.PreviousNonSpaceChar(line, index - 2 - qualifier.Length);
                else
                    previousChar = strings_CS.PreviousNonSpaceChar(line, index - 1);

                if (previousChar == '|' || previousChar == '&')
                {
                    comment_tag.AddErrorComment(comment_tag.Type.ToDo, "VB does not support usage of the bitwise operators on nullable types:");
                    return;
                }
                if (previousChar == '=')
                {
                    // Only when the name follows "==" or "!=" is it wrapped; other uses after '='
                    // such as plain assignment are left alone.
                    if (line.Substring(0, index).Replace(" ", "").EndsWith("==" + name) || line.Substring(0, index).Replace(" ", "").EndsWith("!=" + name))
                        strings_CS.ReplaceAt(ref line, index, name.Length, name + ".GetValueOrDefault()");
                }
            }
        }
    }

    private static void ConvertDateArithmetic(ref string line, string name, string typeName, VariableScope scope)
    {
        // Compound forms are expanded first, so "d += span" becomes "d = d + span" and is then
        // handled by the loop below.
        if (line.Trim().Replace(" ", "").StartsWith(name + "+="))
        {
            int operatorIndex = line.IndexOf("+=");
            line = strings_CS.GetIndentation(line) + name + " = " + name + " + " + line.Substring(operatorIndex + 2).Trim();
        }
        else if (line.Trim().Replace(" ", "").StartsWith(name + "-="))
        {
            int operatorIndex = line.IndexOf("-=");
            line = strings_CS.GetIndentation(line) + name + " = " + name + " - " + line.Substring(operatorIndex + 2).Trim();
        }

        int index = -1;
        while ((index = strings_CS.IndexOfCode(line, name, index + 1, false, true)) > -1)
        {
            char nextChar = strings_CS.NextNonSpaceChar(line, index + name.Length);
            if (nextChar == '+' || nextChar == '-')
            {
                int operatorIndex = line.IndexOf(nextChar, index);
                string operand = strings_CS.GetLeadingExpression(line.Substring(operatorIndex + 1));
                // When the operand is Now, UtcNow or Today of DateTime, the whole "d +
                // DateTime.Now" span becomes "d.Add(DateTime.Now)"; '-' gives Subtract.
                if (operand == "DateTime.Now" || operand == "System.DateTime.Now" || operand == "DateTime.UtcNow" || operand == "System.DateTime.UtcNow"
                    || operand == "DateTime.Today" || operand == "System.DateTime.Today")
                {
                    int operandIndex = strings_CS.IndexOfIdentifier(line, operand, operatorIndex);
                    int operandEnd = operandIndex + operand.Length - 1;
                    if (nextChar == '+')
                        strings_CS.ReplaceAt(ref line, index, 1 + operandEnd - index, name + ".Add(" + operand + ")");
                    else
                        strings_CS.ReplaceAt(ref line, index, 1 + operandEnd - index, name + ".Subtract(" + operand + ")");
                    continue;
                }

                string firstWord = strings_CS.GetFirstWord(line.Substring(operatorIndex + 1));
                if (firstWord.Length == 0)
                    continue;

                // A new DateTime operand is accepted only when the variable is itself a DateTime,
                // while a new TimeSpan is accepted for either type.
                if (strings_CS.IsSame(firstWord, Constants.New))
                {
                    bool isDateValue = false;
                    int newIndex = strings_CS.IndexOfCode(line, Constants.New, index + name.Length);
                    string created = line.Substring(newIndex + Constants.New.Length + 1).Trim();
                    if (created.StartsWith("DateTime(") || created.StartsWith("System.DateTime("))
                    {
                        if (typeName == "DateTime" || typeName == "System.DateTime")
                            isDateValue = true;
                    }
                    else if (created.StartsWith("TimeSpan(") || created.StartsWith("System.TimeSpan("))
                        isDateValue = true;

                    if (isDateValue)
                    {
                        int openIndex = line.IndexOf("(", newIndex);
                        int closeIndex = strings_CS.FindMatchingClose(line, openIndex, strings_CS.inputType.Round);
                        if (closeIndex > -1)
                        {
                            // A creation followed by a period is left alone, because the operand
                            // is a member of the created value rather than the value itself.
                            if (closeIndex < line.Length - 1 && line[closeIndex + 1] == '.')
                                continue;

                            string creation = line.Substring(newIndex, 1 + closeIndex - newIndex);
                            if (nextChar == '+')
                                strings_CS.ReplaceAt(ref line, index, 1 + closeIndex - index, name + ".Add(" + creation + ")");
                            else if (nextChar == '-')
                                strings_CS.ReplaceAt(ref line, index, 1 + closeIndex - index, name + ".Subtract(" + creation + ")");
                        }
                    }
                }
                else
                {
                    string operandType = GetVariableConvertedType(firstWord);
                    // A DateTime operand is rewritten only for subtraction from a DateTime
                    // variable. A TimeSpan operand is rewritten for both operators. For example,
                    // with span a TimeSpan, "start + span" becomes "start.Add(span)".
                    if ((typeName == "DateTime" || typeName == "System.DateTime") && (operandType == "DateTime" || operandType == "System.DateTime"))
                    {
                        if (nextChar == '-')
                        {
                            int operandIndex = strings_CS.IndexOfCode(line, firstWord, index);
                            strings_CS.ReplaceAt(ref line, index, operandIndex + firstWord.Length - index, name + ".Subtract(" + firstWord + ")");
                        }
                    }
                    else if (operandType == "TimeSpan" || operandType == "System.TimeSpan")
                    {
                        int operandIndex = strings_CS.IndexOfCode(line, firstWord, index);
                        if (nextChar == '-')
                            strings_CS.ReplaceAt(ref line, index, operandIndex + firstWord.Length - index, name + ".Subtract(" + firstWord + ")");
                        else if (nextChar == '+')
                            strings_CS.ReplaceAt(ref line, index, operandIndex + firstWord.Length - index, name + ".Add(" + firstWord + ")");
                    }
                }
            }

            // The name on the right of '+' or '-' is handled by searching back for the left
            // operand. The search tries new DateTime(...), new TimeSpan(...), then DateTime.Now,
            // UtcNow and Today. The first one directly followed by the operator and the name is
            // used.
            if (index > 0)
            {
                char previousChar = strings_CS.PreviousNonSpaceChar(line, index - 1);
                if (previousChar == '+' || previousChar == '-')
                {
                    int dateIndex = strings_CS.LastIndexOfCode(line, "new DateTime(", index);
                    if (dateIndex == -1)
                        dateIndex = strings_CS.LastIndexOfCode(line, "new System.DateTime(", index);

                    if (dateIndex > -1)
                    {
                        int openIndex = line.IndexOf("(", dateIndex);
                        int closeIndex = strings_CS.FindMatchingClose(line, openIndex, strings_CS.inputType.Round);
                        // Spaces are ignored when checking that the operator and name follow the
                        // closing parenthesis. For example, "new DateTime(2000, 1, 1) - d" becomes
                        // "new DateTime(2000, 1, 1).Subtract(d)".
                        if (line.Substring(closeIndex + 1).Replace(" ", "").StartsWith(previousChar.ToString() + name))
                        {
                            if (previousChar == '-')
                                strings_CS.ReplaceAt(ref line, closeIndex + 1, index + name.Length - closeIndex - 1, ".Subtract(" + name + ")");
                            else
                                strings_CS.ReplaceAt(ref line, closeIndex + 1, index + name.Length - closeIndex - 1, ".Add(" + name + ")");
                            continue;
                        }
                    }

                    int timeSpanIndex = strings_CS.LastIndexOfCode(line, "new TimeSpan(", index);
                    if (timeSpanIndex == -1)
                        timeSpanIndex = strings_CS.LastIndexOfCode(line, "new System.TimeSpan(", index);

                    if (timeSpanIndex > -1)
                    {
                        int openIndex = line.IndexOf("(", timeSpanIndex);
                        int closeIndex = strings_CS.FindMatchingClose(line, openIndex, strings_CS.inputType.Round);
                        if (line.Substring(closeIndex + 1).Replace(" ", "").StartsWith(previousChar.ToString() + name))
                        {
                            if (previousChar == '-')
                                strings_CS.ReplaceAt(ref line, closeIndex + 1, index + name.Length - closeIndex - 1, ".Subtract(" + name + ")");
                            else
                                strings_CS.ReplaceAt(ref line, closeIndex + 1, index + name.Length - closeIndex - 1, ".Add(" + name + ")");
                            continue;
                        }
                    }

                    string propertyName = "";
                    int propertyIndex = strings_CS.LastIndexOfCode(line, "DateTime.Now", index);
                    if (propertyIndex == -1)
                        propertyIndex = strings_CS.LastIndexOfCode(line, "System.DateTime.Now", index);
                    if (propertyIndex > -1)
                        propertyName = "Now";

                    if (propertyIndex == -1)
                    {
                        propertyIndex = strings_CS.LastIndexOfCode(line, "DateTime.UtcNow", index);
                        if (propertyIndex == -1)
                            propertyIndex = strings_CS.LastIndexOfCode(line, "System.DateTime.UtcNow", index);
                        if (propertyIndex > -1)
                            propertyName = "UtcNow";
                    }

                    if (propertyIndex == -1)
                    {
                        propertyIndex = strings_CS.LastIndexOfCode(line, "DateTime.Today", index);
                        if (propertyIndex == -1)
                            propertyIndex = strings_CS.LastIndexOfCode(line, "System.DateTime.Today", index);
                        if (propertyIndex > -1)
                            propertyName = "Today";
                    }

                    if (propertyIndex > -1)
                    {
                        int endIndex = strings_CS.IndexOfIdentifier(line, propertyName, propertyIndex) + propertyName.Length - 1;
                        // The property text stays in place and the method call is appended to it.
                        // For example, "DateTime.Now - start" becomes
                        // "DateTime.Now.Subtract(start)".
                        if (line.Substring(endIndex + 1).Replace(" ", "").StartsWith(previousChar.ToString() + name))
                        {
                            if (previousChar == '-')
                                strings_CS.ReplaceAt(ref line, endIndex + 1, index + name.Length - endIndex - 1, ".Subtract(" + name + ")");
                            else if (previousChar == '+')
                                strings_CS.ReplaceAt(ref line, endIndex + 1, index + name.Length - endIndex - 1, ".Add(" + name + ")");
                        }
                    }
                }
            }
        }
    }

    private static bool IsDifferentQualifier(string line, int periodIndex, bool isStatic, string className)
    {
        // For a static member, the last segment before the period must equal its class name. For
        // an instance member, the qualifier must be a known function or variable. Anything else
        // counts as a different qualifier and is skipped by the caller.
        if (isStatic)
        {
            string qualifier = strings_CS.GetLastSegment(line.Substring(0, periodIndex));
            if (className != qualifier)
                return true;
        }
        else
        {
            string qualifier = strings_CS.GetPrecedingExpression(line.Substring(0, periodIndex));
            if (GetFunctionConvertedType(qualifier).Length == 0 && GetVariableConvertedType(qualifier).Length == 0)
                return true;
        }
        return false;
    }

    private static void ConvertStringReferences(ref string line, string name, VariableScope scope, bool isArray, int arrayDepth, bool isStatic, string className)
    {
        // Spaces before '[' are removed first so every indexer search below can look for "name["
        // as one piece.
        if (scope == VariableScope.Global)
        {
            strings_CS.ReplaceOccurrences(ref line, "." + name + " [", "." + name + "[", true, false, true);
        }
        else
        {
            strings_CS.ReplaceWholeWord(ref line, name + " [", name + "[", true, false, true);
            if (scope == VariableScope.Private)
                strings_CS.ReplaceWholeWord(ref line, Constants.Me + "." + name + " [", Constants.Me + "." + name + "[", true, false, true);
        }

        int index;
        // For arrays, ArrayDepth is the count of "][" in the declared suffix: string[] gives 0 and
        // string[][] gives 1. A further bracket after the array indexers reads one character and
        // becomes ".Chars[", unless yet another bracket follows.
        if (isArray)
        {
            if (scope == VariableScope.Global)
            {
                index = -1;
                while ((index = strings_CS.IndexOfIdentifier(line, name + "[", index + 1, false, true)) > -1)
                {
                    // Global arrays are handled only where preceded by a qualifier that
                    // IsDifferentQualifier does not reject.
                    if (index != 0 && line[index - 1] == '.' && !IsDifferentQualifier(line, index - 1, isStatic, className))
                    {
                        int nameEnd = index + name.Length;
                        int indexerEnd = LineAnalysis.SkipArrayIndexers(line, nameEnd, arrayDepth);
                        if (indexerEnd > -1 && strings_CS.NextNonSpaceChar(line, indexerEnd + 1) == '[')
                        {
                            int openIndex = strings_CS.IndexOfIdentifier(line, "[", indexerEnd + 1);
                            int closeIndex = strings_CS.FindMatchingClose(line, openIndex, strings_CS.inputType.Square);
                            if (closeIndex > -1 && strings_CS.NextNonSpaceChar(line, closeIndex + 1) != '[')
                                strings_CS.ReplaceAt(ref line, openIndex, 1, ".Chars[");
                        }
                    }
                }
                return;
            }

            index = -1;
            while ((index = strings_CS.IndexOfCode(line, name + "[", index + 1, false, true)) > -1)
            {
                int nameEnd = index + name.Length;
                int indexerEnd = LineAnalysis.SkipArrayIndexers(line, nameEnd, arrayDepth);
                if (indexerEnd > -1 && strings_CS.NextNonSpaceChar(line, indexerEnd + 1) == '[')
                {
                    int openIndex = strings_CS.IndexOfIdentifier(line, "[", indexerEnd + 1);
                    int closeIndex = strings_CS.FindMatchingClose(line, openIndex, strings_CS.inputType.Square);
                    if (closeIndex > -1 && strings_CS.NextNonSpaceChar(line, closeIndex + 1) != '[')
                        strings_CS.ReplaceAt(ref line, openIndex, 1, ".Chars[");
                }
            }

            if (scope == VariableScope.Private)
            {
                index = -1;
                while ((index = strings_CS.IndexOfCode(line, Constants.Me + "." + name + "[", index + 1, false, true)) > -1)
                {
                    int nameEnd = index + Constants.Me.Length + 1 + name.Length;
                    int indexerEnd = LineAnalysis.SkipArrayIndexers(line, nameEnd, arrayDepth);
                    if (indexerEnd > -1 && strings_CS.NextNonSpaceChar(line, indexerEnd + 1) == '[')
                    {
                        int openIndex = strings_CS.IndexOfIdentifier(line, "[", indexerEnd + 1);
                        int closeIndex = strings_CS.FindMatchingClose(line, openIndex, strings_CS.inputType.Square);
                        if (closeIndex > -1 && strings_CS.NextNonSpaceChar(line, closeIndex + 1) != '[')
                            strings_CS.ReplaceAt(ref line, openIndex, 1, ".Chars[");
                    }
                }
            }
            return;
        }

        // For a non-array string, "name+" is spaced out first so the operator patterns below
        // match.
        strings_CS.ReplaceOccurrences(ref line, name + "+", name + " +", true, false, true);
        if (scope == VariableScope.Global)
        {
            index = -1;
            while ((index = strings_CS.IndexOfIdentifier(line, name + "[", index + 1, false, true)) > -1)
            {
                // A qualified global "q.s[i]" has the whole span from the qualifier to the closing
                // bracket wrapped, and the bracket becomes ".Chars[".
                if (index != 0 && line[index - 1] == '.' && !IsDifferentQualifier(line, index - 1, isStatic, className))
                {
                    int nameEnd = index + name.Length;
                    int closeIndex = strings_CS.FindMatchingClose(line, nameEnd, strings_CS.inputType.Square);
                    if (closeIndex > -1)
                    {
                        string qualifier = strings_CS.GetPrecedingExpression(line.Substring(0, index - 1));
                        int qualifierIndex = strings_CS.LastIndexOfCode(line, qualifier, index - 1);
                        TextHelper.WrapInAscW(ref line, qualifierIndex, line.Substring(qualifierIndex, 1 + closeIndex - qualifierIndex));
                        nameEnd = strings_CS.IndexOfIdentifier(line, "[", nameEnd);
                        strings_CS.ReplaceAt(ref line, nameEnd, 1, ".Chars[");
                    }
                }
            }
        }
        else
        {
            index = -1;
            while ((index = strings_CS.IndexOfCode(line, name + "[", index + 1, false, true)) > -1)
            {
                int nameEnd = index + name.Length;
                int closeIndex = strings_CS.FindMatchingClose(line, nameEnd, strings_CS.inputType.Square);
                if (closeIndex > -1)
                {
                    // The span from the name to the closing bracket is wrapped, and the bracket is
                    // then found again from nameEnd, because wrapping shifts positions.
                    TextHelper.WrapInAscW(ref line, index, line.Substring(index, 1 + closeIndex - index));
                    nameEnd = strings_CS.IndexOfIdentifier(line, "[", nameEnd);
                    strings_CS.ReplaceAt(ref line, nameEnd, 1, ".Chars[");
                }
            }

            if (scope == VariableScope.Private)
            {
                index = -1;
                while ((index = strings_CS.IndexOfCode(line, Constants.Me + "." + name + "[", index + 1, false, true)) > -1)
                {
                    int nameEnd = index + Constants.Me.Length + 1 + name.Length;
                    int closeIndex = strings_CS.FindMatchingClose(line, nameEnd, strings_CS.inputType.Square);
                    if (closeIndex > -1)
                    {
                        TextHelper.WrapInAscW(ref line, index, line.Substring(index, 1 + closeIndex - index));
                        nameEnd = strings_CS.IndexOfIdentifier(line, "[", nameEnd);
                        strings_CS.ReplaceAt(ref line, nameEnd, 1, ".Chars[");
                    }
                }
            }
        }

        // String + and += after the name are replaced by the InstantVBTempAmpersand and
        // InstantVBTempAmpersandEquals markers. The += forms are replaced before the plain + forms
        // so the longer operator is matched first.
        if (scope == VariableScope.Global)
        {
            strings_CS.ReplaceOccurrences(ref line, "." + name + " += ", "." + name + " InstantVBTempAmpersandEquals ", false, false, true);
            strings_CS.ReplaceOccurrences(ref line, "." + name + " +=", "." + name + " InstantVBTempAmpersandEquals ", false, false, true);
            strings_CS.ReplaceOccurrences(ref line, "." + name + " + ", "." + name + " InstantVBTempAmpersand ", true, false, true);
            strings_CS.ReplaceOccurrences(ref line, "." + name + " +", "." + name + " InstantVBTempAmpersand ", true, false, true);
        }
        else
        {
            strings_CS.ReplaceWholeWord(ref line, name + " += ", name + " InstantVBTempAmpersandEquals ", false, false, true);
            strings_CS.ReplaceWholeWord(ref line, name + " +=", name + " InstantVBTempAmpersandEquals ", false, false, true);
            strings_CS.ReplaceWholeWord(ref line, name + " + ", name + " InstantVBTempAmpersand ", true, false, true);
            strings_CS.ReplaceWholeWord(ref line, name + " +", name + " InstantVBTempAmpersand ", true, false, true);
            if (scope == VariableScope.Private)
            {
                string qualifiedName = Constants.Me + "." + name;
                strings_CS.ReplaceWholeWord(ref line, qualifiedName + " += ", qualifiedName + " InstantVBTempAmpersandEquals ", false, false, true);
                strings_CS.ReplaceWholeWord(ref line, qualifiedName + " +=", qualifiedName + " InstantVBTempAmpersandEquals ", false, false, true);
                strings_CS.ReplaceWholeWord(ref line, qualifiedName + " + ", qualifiedName + " InstantVBTempAmpersand ", true, false, true);
                strings_CS.ReplaceWholeWord(ref line, qualifiedName + " +", qualifiedName + " InstantVBTempAmpersand ", true, false, true);
            }
        }

        // For globals only the left-hand side is converted; a global on the right of + keeps its
        // operator.
        if (scope == VariableScope.Global)
            return;

        // The + before the name is spaced out too. For example, "msg = head + name" becomes "msg =
        // head InstantVBTempAmpersand name" for a string variable name.
        strings_CS.ReplaceOccurrences(ref line, "+" + name, "+ " + name, true, false, true);
        index = -1;
        while ((index = strings_CS.IndexOfCode(line, " + " + name, index + 1, false, true)) > -1)
        {
            // "+ s.Length" and "+ s.IndexOf(t)" add a number rather than a string, so that + is kept.
            if (!IsNumberMemberAt(line, index + 3 + name.Length))
                strings_CS.ReplaceAt(ref line, index, name.Length + 3, " InstantVBTempAmpersand " + name);
        }
        index = -1;
        while ((index = strings_CS.IndexOfCode(line, "+ " + name, index + 1, false, true)) > -1)
        {
            if (!IsNumberMemberAt(line, index + 2 + name.Length))
                strings_CS.ReplaceAt(ref line, index, name.Length + 2, " InstantVBTempAmpersand " + name);
        }

        if (scope == VariableScope.Private)
        {
            string qualifiedName = Constants.Me + "." + name;
            strings_CS.ReplaceOccurrences(ref line, "+" + qualifiedName, "+ " + qualifiedName, true, false, true);
            index = -1;
            while ((index = strings_CS.IndexOfCode(line, " + " + qualifiedName, index + 1, false, true)) > -1)
            {
                if (!IsNumberMemberAt(line, index + 3 + qualifiedName.Length))
                    strings_CS.ReplaceAt(ref line, index, qualifiedName.Length + 3, " InstantVBTempAmpersand " + qualifiedName);
            }
            index = -1;
            while ((index = strings_CS.IndexOfCode(line, "+ " + qualifiedName, index + 1, false, true)) > -1)
            {
                if (!IsNumberMemberAt(line, index + 2 + qualifiedName.Length))
                    strings_CS.ReplaceAt(ref line, index, qualifiedName.Length + 2, " InstantVBTempAmpersand " + qualifiedName);
            }
        }
    }

    /// <summary>
    /// True where a member of a string that gives a number (Length, IndexOf) follows at index.
    /// </summary>
    private static bool IsNumberMemberAt(string line, int index)
    {
        // Whitespace is allowed around the period, and Count, LastIndexOf, the Any variants,
        // CompareTo and GetHashCode also count as numeric members.
        return System.Text.RegularExpressions.Regex.IsMatch(line.Substring(index), @"^\s*\.\s*(Length|Count|IndexOf|IndexOfAny|LastIndexOf|LastIndexOfAny|CompareTo|GetHashCode)\b");
    }

    private static void ConvertDelegateSubscriptions(ref string line, string name, VariableScope scope)
    {
        // Lines without += or -= are left untouched.
        if (strings_CS.IndexOfIdentifier(line, "+=", 0) == -1 && strings_CS.IndexOfIdentifier(line, "-=", 0) == -1)
            return;

        int index = -1;
        while ((index = strings_CS.IndexOfIdentifier(line, name, index + 1)) > -1)
        {
            bool isAdd = false;
            bool isRemove = false;
            bool isQualified = strings_CS.IsQualified(line, index);
            string qualifier;
            int operatorIndex = -1;
            int start;
            if (isQualified)
            {
                qualifier = strings_CS.GetPrecedingExpression(line.Substring(0, index - 1));
                start = index - 1 - qualifier.Length;
            }
            else
            {
                qualifier = "";
                start = index;
            }

            // The delegate variable must follow += or -= directly, or follow them wrapped in
            // "CType(". The text left of the operator is the event.
            string before = line.Substring(0, start).TrimEnd();
            if (before.EndsWith("+=") || before.EndsWith("+= CType("))
            {
                isAdd = true;
                operatorIndex = line.LastIndexOf("+=", start);
            }
            else if (before.EndsWith("-=") || before.EndsWith("-= CType("))
            {
                isRemove = true;
                operatorIndex = line.LastIndexOf("-=", start);
            }

            if (isAdd || isRemove)
            {
                // A qualified private variable counts only after Me.
                if (!isQualified || scope != VariableScope.Private || qualifier == Constants.Me)
                {
                    string eventName = line.Substring(0, operatorIndex).Trim();
                    string handler;
                    if (isQualified)
                        handler = qualifier + "." + name;
                    else
                        handler = name;

                    // The whole line is rebuilt from its indentation, the keyword, the event text
                    // and the handler. For example, "Changed += onChange" becomes "AddHandler
                    // Changed, onChange".
                    if (isAdd)
                        line = strings_CS.GetIndentation(line) + Constants.AddHandler + " " + eventName + ", " + handler;
                    else if (isRemove)
                        line = strings_CS.GetIndentation(line) + Constants.RemoveHandler + " " + eventName + ", " + handler;
                }
            }
        }
    }

    internal static void ConvertEventReferences(ref string line, SourceCleanup.LineType lineType, string className,
        System.Collections.Generic.List<string> fileLines, int lineIndex)
    {
        string currentNamespace = Context.currentNamespace;
        // Private events of the current namespace are converted with private scope. Each global
        // event is converted as global, and also as private when it belongs to the current class.
        if (m_PrivateEvents.ContainsKey(currentNamespace))
        {
            for (int i = 0; i < m_PrivateEvents[currentNamespace].Count; i++)
            {
                EventInfo info = m_PrivateEvents[currentNamespace][i];
                ConvertEventReference(ref line, lineType, info, VariableScope.Private, fileLines, lineIndex);
            }
        }
        for (int i = 0; i < m_GlobalEvents.Count; i++)
        {
            if (m_GlobalEvents[i].ClassName == className)
                ConvertEventReference(ref line, lineType, m_GlobalEvents[i], VariableScope.Private, fileLines, lineIndex);

            ConvertEventReference(ref line, lineType, m_GlobalEvents[i], VariableScope.Global, fileLines, lineIndex);
        }
        // Me-qualified RaiseEvent targets are reduced to the bare event name.
        strings_CS.ReplaceOccurrences(ref line, Constants.RaiseEvent + " " + Constants.Me + ".", Constants.RaiseEvent + " ", false, true, false);
    }

    internal static bool HasUserDelegate(string name)
    {
        // The namespace-scoped delegate table is checked before the public one.
        if (CurrentUserDelegateTypeInfo.ContainsKey(name))
            return true;
        if (UserDelegateTypeInfo.ContainsKey(name))
            return true;

        return false;
    }

    private static void ConvertEventReference(ref string line, SourceCleanup.LineType lineType, EventInfo eventInfo, VariableScope scope,
        System.Collections.Generic.List<string> fileLines, int lineIndex)
    {
        string name = eventInfo.Name;
        bool rename = false;
        // A renamed event gets the suffix only on field-like declarations, event declarations and
        // ordinary statement lines.
        if (eventInfo.IsRenamed)
        {
            bool isEventUsage;
            if (eventInfo.IsFieldLike && lineType == SourceCleanup.LineType.FileLevelDeclaration)
                isEventUsage = true;
            else if (lineType == SourceCleanup.LineType.EventDeclaration)
                isEventUsage = true;
            else if (lineType == SourceCleanup.LineType.Other)
                isEventUsage = true;
            else
                isEventUsage = false;

            if (isEventUsage)
            {
                name = eventInfo.Name + Renamed_Suffix;
                rename = true;
            }
        }

        // Spacing around the event name is normalised first so the "(" and "+=" patterns below
        // match.
        strings_CS.ReplaceOccurrences(ref line, eventInfo.Name + " (", eventInfo.Name + "(", true, false, true);
        strings_CS.ReplaceOccurrences(ref line, eventInfo.Name + "+=", eventInfo.Name + " +=", true, false, true);
        strings_CS.ReplaceOccurrences(ref line, eventInfo.Name + "-=", eventInfo.Name + " -=", true, false, true);

        int index = -1;
        while ((index = strings_CS.IndexOfIdentifier(line, eventInfo.Name, index + 1)) > -1)
        {
            bool isQualified = strings_CS.IsQualified(line, index);
            string qualifier;
            if (isQualified)
                qualifier = strings_CS.GetPrecedingExpression(line.Substring(0, index - 1));
            else
            {
                qualifier = "";
                // An unqualified occurrence is skipped when a local has the same name.
                if (IsLocalVariable(eventInfo.Name))
                    continue;
            }

            if (!isQualified || scope != VariableScope.Private || qualifier == Constants.Me)
            {
                if (rename)
                    strings_CS.ReplaceAt(ref line, index, eventInfo.Name.Length, name);

                string reference;
                if (isQualified)
                    reference = qualifier + "." + name;
                else
                    reference = name;

                if (lineType == SourceCleanup.LineType.Other)
                {
                    // A statement consisting only of a call on the event, with its closing
                    // parenthesis last, becomes a RaiseEvent statement.
                    if (line.Trim().StartsWith(reference + "("))
                    {
                        int openIndex = line.IndexOf("(");
                        if (openIndex > -1)
                        {
                            int closeIndex = strings_CS.FindMatchingClose(line, openIndex, strings_CS.inputType.Round);
                            if (closeIndex == line.Length - 1)
                            {
                                line = strings_CS.GetIndentation(line) + Constants.RaiseEvent + " " + line.Trim();
                                return;
                            }
                        }
                    }
                    else if (!strings_CS.StartsWithText(line.Trim(), Constants.AddHandler) && !strings_CS.StartsWithText(line.Trim(), Constants.RemoveHandler)
                        && !strings_CS.StartsWithText(line.Trim(), Constants.RaiseEvent))
                    {
                        // A += on the event becomes AddHandler with the right-hand side as
                        // handler, and -= becomes RemoveHandler.
                        if (line.TrimStart().StartsWith(reference + " +="))
                        {
                            int operatorIndex = strings_CS.IndexOfIdentifier(line, "+=", index);
                            line = strings_CS.GetIndentation(line) + Constants.AddHandler + " " + reference + ", " + line.Substring(operatorIndex + 2).Trim();
                            return;
                        }
                        if (line.TrimStart().StartsWith(reference + " -="))
                        {
                            int operatorIndex = strings_CS.IndexOfIdentifier(line, "-=", index);
                            line = strings_CS.GetIndentation(line) + Constants.RemoveHandler + " " + reference + ", " + line.Substring(operatorIndex + 2).Trim();
                            return;
                        }
                        // Occurrences followed by As are declarations and are left as they are.
                        if (strings_CS.GetNextWord(line.Substring(index + name.Length)) != "As")
                        {
                            // An If that only tests the event against Nothing and guards a single
                            // call of it is removed, together with any braces around the call.
                            // Visual Basic's RaiseEvent does nothing when no handler is attached,
                            // so the guard is not needed.
                            if (line.Trim().Replace(" ", "") == "If" + reference + "!=NothingThen")
                            {
                                bool hasBraces = false;
                                int openBraceIndex = -1;
                                int closeBraceIndex = -1;
                                int nextIndex = CodeBlockHelper.GetNextCodeLine(fileLines, lineIndex + 1, false);
                                if (nextIndex > -1)
                                {
                                    bool isComplex = false;
                                    if (fileLines[nextIndex].Trim().StartsWith("{"))
                                    {
                                        openBraceIndex = nextIndex;
                                        nextIndex = CodeBlockHelper.GetNextCodeLine(fileLines, nextIndex + 1, false);
                                        if (nextIndex > -1)
                                        {
                                            closeBraceIndex = CodeBlockHelper.GetNextCodeLine(fileLines, nextIndex + 1, false);
                                            if (closeBraceIndex > -1 && fileLines[closeBraceIndex].Trim().StartsWith("}"))
                                                hasBraces = true;
                                            else
                                                isComplex = true;
                                        }
                                        else
                                            isComplex = true;
                                    }
                                    // The guarded line must start with the event name and '('. A
                                    // brace block holding more than that one line is left as it
                                    // is.
                                    if (!isComplex && fileLines[nextIndex].Trim().StartsWith(eventInfo.Name + "("))
                                    {
                                        line = "ignore";
                                        // The call line loses its inserted-line prefix so it is
                                        // processed as an ordinary statement, and later becomes a
                                        // RaiseEvent.
                                        if (fileLines[nextIndex].StartsWith(ConversionHelpers.InsertedLinePrefix))
                                            fileLines[nextIndex] = fileLines[nextIndex].Substring(ConversionHelpers.InsertedLinePrefix.Length);

                                        if (hasBraces)
                                        {
                                            fileLines[openBraceIndex] = "ignore";
                                            fileLines[closeBraceIndex] = "ignore";
                                        }
                                        return;
                                    }
                                }
                            }
                            // Any other use of this object's event refers to the backing field,
                            // so for example Click becomes ClickEvent. Another qualifier names
                            // another class's member (Plant.Planted, a property).
                            if (!isQualified || qualifier == Constants.Me)
                                strings_CS.ReplaceAt(ref line, index, name.Length, name + strings_CS.Capitalize(Constants.Event));
                        }
                    }
                }
            }
        }
    }

    internal static bool ContainsLocalVariable(string line)
    {
        for (int i = 0; i < m_LocalVariables.Count; i++)
        {
            // True as soon as any local's name is found in the line; a match may be part of a
            // longer expression.
            if (strings_CS.IndexOfCode(line, m_LocalVariables[i].Name, 0, false, true) > -1)
                return true;
        }
        return false;
    }

    internal static bool HasEqualityOperator(string typeName)
    {
        // Exact text match on the enclosing type name recorded for an == operator.
        return m_TypesWithEqualityOperator.Contains(typeName);
    }

    internal static bool IsAddAssigned(string name, bool unqualifiedOrMeOnly)
    {
        foreach (string assigned in m_AddAssignedNames)
        {
            if (unqualifiedOrMeOnly)
            {
                // With unqualifiedOrMeOnly set, only the bare name or its Me-qualified form match.
                // Otherwise any qualifier ending in the name matches, such as form.Changed for
                // Changed.
                if (assigned == name || assigned == Constants.Me + "." + name)
                    return true;
                continue;
            }
            if (assigned == name || assigned.EndsWith("." + name))
                return true;
        }
        return false;
    }

    /// <summary>
    /// One open class or structure during the scan. BraceDepth counts lone braces since it was
    /// pushed, and the type pops when that count returns to 0.
    /// </summary>
    private class EnclosingTypeInfo
    {
        internal string Name;
        internal int BraceDepth;
        internal bool IsStructure;

        internal EnclosingTypeInfo(string name, bool isStructure)
        {
            Name = name;
            IsStructure = isStructure;
            BraceDepth = 0;
        }
    }

    /// <summary>
    /// Events listed for a handler keep their wiring order and may repeat.
    /// </summary>
    private class EventHandlerInfo
    {
        internal string HandlerName;
        internal string ClassName;
        internal System.Collections.Generic.List<string> Events = new System.Collections.Generic.List<string>();

        internal EventHandlerInfo(string handlerName, string className)
        {
            HandlerName = handlerName;
            ClassName = className;
        }

        internal void Add(string eventName)
        {
            Events.Add(eventName);
        }
    }

    internal class VariableInfo
    {
        internal string Name;
        internal string ClassName;
        internal string TypeName;
        internal bool IsArray;
        internal bool IsStatic;
        internal bool IsGenericType;
        internal int ArrayDepth;
        internal bool IsConstant;
        internal bool IsRenamed;
        internal bool NeedsEscaping;
        internal bool UsesReferenceEquality;
        internal bool UsesIntegerDivision;
        internal bool IsDelegate;
        internal bool IsInterface;
        internal bool IsObjectType;
        internal int ScopeDepth;

        /// <summary>
        /// Array facts come from the declared type: the element type drives every other flag, and
        /// ArrayDepth counts "][" in the suffix.
        /// </summary>
        internal VariableInfo(string name, string className, string typeName, bool isRenamed, bool needsEscaping, int scopeDepth,
            bool isConstant, bool isStatic, bool isGenericType)
        {
            Name = name;
            ClassName = className;
            TypeName = typeName;
            IsStatic = isStatic;
            IsGenericType = isGenericType;
            string elementType;
            string arraySuffix;
            if (ConversionHelpers.IsArrayType(typeName, out elementType, out arraySuffix))
            {
                IsArray = true;
                ArrayDepth = strings_CS.CountOccurrences(arraySuffix, "][", false);
            }
            else
                IsArray = false;

            IsConstant = isConstant;
            IsRenamed = isRenamed;
            NeedsEscaping = needsEscaping;
            ScopeDepth = scopeDepth;
            // Comparisons use Is unless the element type is a value type or has an == operator in
            // the user, framework or reference data.
            UsesReferenceEquality = !Conversion.IsValueType(elementType) && !Members.HasEqualityOperator(elementType)
                && !Conversion.FrameworkData.HasEqualityOperator(elementType) && !Conversion.ReferenceData.HasEqualityOperator(elementType);
            // Generic element types are looked up as interfaces with a trailing backtick, the same
            // marker used when interface members are recorded.
            if (IsGenericType)
                IsInterface = Utilities.IsInterface(elementType + "`");
            else
                IsInterface = Utilities.IsInterface(elementType);
            UsesIntegerDivision = Conversion.IsIntegerType(elementType);
            // Delegate detection uses the last dotted segment of the element type.
            IsDelegate = Conversion.IsDelegate(strings_CS.GetLastSegment(elementType));
            IsObjectType = Utilities.IsObjectType(elementType);
        }
    }

    internal class FunctionInfo
    {
        internal string Name;
        internal string ClassName;
        internal bool IsPrivate;
        internal bool IsRenamed;
        internal bool NeedsEscaping;
        internal string ReturnType;
        internal bool IsArrayReturn;
        internal bool UsesReferenceEquality;
        internal bool IsInterface;
        internal bool UsesIntegerDivision;
        internal bool IsFunction;
        internal bool IsProperty;
        internal bool IsStatic;
        internal bool IsExplicitImplementation;
        internal string InterfaceName;
        internal string InterfaceTypeArgument;
        internal int ParameterCount;
        internal string ParameterTypes;
        internal bool IsObjectType;

        /// <summary>
        /// Splits the return type into a base type, an optional "(Of ...)" group and an array
        /// suffix. Only the base type is converted to its Visual Basic name before the three are
        /// joined again. For example, "string[]" keeps "()" as its suffix.
        /// </summary>
        internal FunctionInfo(string name, string className, bool isPrivate, string returnType, bool isFunction, bool needsEscaping,
            bool isProperty, bool isStatic, bool isExplicitImplementation, string interfaceName, string interfaceTypeArgument,
            int parameterCount, string parameterTypes)
        {
            string typeArguments = "";
            string baseType = returnType;
            int genericIndex = returnType.IndexOf("<");
            // NormalizeHeader is run on generic return types only, and the "(Of ...)" group it
            // yields is cut out of the base type.
            if (genericIndex > -1)
            {
                DeclarationConverter.NormalizeHeader(ref returnType);
                int ofIndex = returnType.IndexOf("(Of ");
                if (ofIndex > -1)
                {
                    int closeIndex = strings_CS.FindMatchingClose(returnType, ofIndex, strings_CS.inputType.Round);
                    if (closeIndex > -1)
                    {
                        int length = 1 + closeIndex - ofIndex;
                        typeArguments = returnType.Substring(ofIndex, length);
                        baseType = returnType.Remove(ofIndex, length);
                    }
                }
            }

            string elementType = baseType;
            string arraySuffix = "";
            // Array brackets become parentheses, so "int[,]" gives element int and suffix "(,)".
            if (baseType.EndsWith("]"))
            {
                IsArrayReturn = true;
                int bracketIndex = baseType.IndexOf("[");
                if (bracketIndex > -1)
                {
                    elementType = baseType.Substring(0, bracketIndex).TrimEnd();
                    arraySuffix = baseType.Substring(bracketIndex).Trim().Replace("[", "(").Replace("]", ")");
                }
            }
            else
                IsArrayReturn = false;

            string convertedType = Conversion.GetVBTypeName(elementType);
            Name = name;
            ClassName = className;
            IsPrivate = isPrivate;
            ReturnType = convertedType + typeArguments + arraySuffix;
            // Interface, object, equality and integer-division flags are decided on the converted
            // type name, not the C# text.
            IsInterface = Utilities.IsInterface(convertedType);
            IsObjectType = Utilities.IsObjectType(convertedType);
            UsesReferenceEquality = !Conversion.IsValueType(convertedType) && !Members.HasEqualityOperator(convertedType)
                && !Conversion.FrameworkData.HasEqualityOperator(convertedType) && !Conversion.ReferenceData.HasEqualityOperator(convertedType);
            UsesIntegerDivision = Conversion.IsIntegerType(convertedType);
            IsFunction = isFunction;
            IsProperty = isProperty;
            NeedsEscaping = needsEscaping;
            IsStatic = isStatic;
            IsExplicitImplementation = isExplicitImplementation;
            InterfaceName = interfaceName;
            InterfaceTypeArgument = interfaceTypeArgument;
            ParameterCount = parameterCount;
            ParameterTypes = parameterTypes;
        }
    }

    /// <summary>
    /// IsRenamed can be set after creation by AddFunction when a later function name differs only
    /// in case.
    /// </summary>
    internal class EventInfo
    {
        internal string Name;
        internal bool IsRenamed;
        internal bool IsFieldLike;
        internal string ClassName;

        internal EventInfo(string name, bool isRenamed, bool isFieldLike, string className)
        {
            Name = name;
            IsRenamed = isRenamed;
            IsFieldLike = isFieldLike;
            ClassName = className;
        }
    }

    /// <summary>
    /// Parameters hold the converted Visual Basic parameter list; ReturnType holds the C# text that
    /// followed the delegate keyword.
    /// </summary>
    internal class DelegateInfo
    {
        internal string Parameters;
        internal string ReturnType;

        internal DelegateInfo(string parameters, string returnType)
        {
            Parameters = parameters;
            ReturnType = returnType;
        }
    }

    /// <summary>
    /// Name is the bare class name, while the table key is whatever the caller passed. Partial and
    /// base type can be updated by later declarations.
    /// </summary>
    private class ClassInfo
    {
        internal string Name;
        internal bool IsPartial;
        internal string BaseType;
        internal System.Collections.Generic.Dictionary<string, MethodOverloadInfo> Methods = new System.Collections.Generic.Dictionary<string, MethodOverloadInfo>();

        internal ClassInfo(string name, bool isPartial, string baseType)
        {
            Name = name;
            IsPartial = isPartial;
            BaseType = baseType;
        }

        /// <summary>
        /// Count rises with each overload recorded. The virtual and override flags are those of the
        /// first declaration.
        /// </summary>
        internal class MethodOverloadInfo
        {
            internal int Count;
            internal bool IsVirtual;
            internal bool IsOverride;

            internal MethodOverloadInfo(int count, bool isVirtual, bool isOverride)
            {
                Count = count;
                IsVirtual = isVirtual;
                IsOverride = isOverride;
            }
        }
    }

    /// <summary>
    /// Local names are used bare. Private names may also appear as Me.name. Global names are
    /// converted in their qualified forms.
    /// </summary>
    internal enum VariableScope : int
    {
        Local = 0,
        Private = 1,
        Global = 2,
    }

    /// <summary>
    /// Types records types, delegates, interfaces and += targets. Members records functions,
    /// events, fields and InitializeComponent wiring.
    /// </summary>
    internal enum AcquireMembersType : int
    {
        Types = 0,
        Members = 1,
    }
}
