/*
 * Holds the shared state and lookup helpers used while turning C# source into VB.NET. The static
 * constructor fills the keyword tables once. Two TypeCatalog instances hold framework and
 * referenced-assembly data, and the target settings are read from the wizard and the project
 * schema. Most helpers are static text parsers that take a line or fragment and pull out names,
 * qualifiers, generic groups or parameters, using strings_CS for bracket-aware searching. Type,
 * member, delegate and event queries ask FrameworkData, ReferenceData, TypeIndex and Members in a
 * fixed order per method and stop at the first source that answers. Unsigned type names,
 * conversion functions and VB 2008 features depend on SupportsUnsignedTypes and
 * SupportsVB2008Features, which read Project.ProjFileSchema and the frmConversionWizard target
 * flags on every call.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

/// <summary>
/// Every member is static, so the fields below are shared by all code in the process for as long as
/// it runs.
/// </summary>
class Conversion
{
    internal const string CSharpCommentPrefix = "//";
    internal const string VBCommentPrefix = "'";

    internal static string CurrentFile = "";

    internal static bool IsConverting = false;
    /// <summary>
    /// Set once in the static constructor from the registry, and read by SupportsVB2008Features
    /// when no project file schema is known.
    /// </summary>
    private static readonly bool s_isNet35Installed;
    /// <summary>
    /// Framework type data. GetMemberCount, GetMemberKind and GetMethodKind ask it before
    /// ReferenceData, while the structure, enum, delegate and event handler checks ask
    /// ReferenceData first.
    /// </summary>
    internal static TypeCatalog FrameworkData = new TypeCatalog();
    internal static TypeCatalog ReferenceData = new TypeCatalog();

    /// <summary>
    /// Keys are lower case and values are null. IsVBKeyword and IsCasedVBKeyword lowercase the word
    /// before looking it up, so a new entry must be added in lower case. Dictionary.Add throws on a
    /// duplicate key, and the static constructor fills this table, so a repeated keyword would make
    /// the whole class fail to initialise.
    /// </summary>
    internal static Dictionary<string, string> VBKeywords = new Dictionary<string, string>();
    /// <summary>
    /// Holds the VB directive spellings. HasElseBranch matches "#If", "#End If" and "#Else" through
    /// its own literals, not through this list.
    /// </summary>
    internal static List<string> PreprocessorDirectives = new List<string>();
    /// <summary>
    /// Capitalised VB type keywords with null values. The default comparer is case-sensitive, so
    /// "integer" is not a key here.
    /// </summary>
    internal static Dictionary<string, string> VBTypeKeywords = new Dictionary<string, string>();
    /// <summary>
    /// Capitalised words such as "Where" and "Select". IsLinqKeyword does no case folding, so
    /// "where" is not found.
    /// </summary>
    private static Dictionary<string, string> s_linqKeywords = new Dictionary<string, string>();
    internal static eMode Mode;

    /// <summary>
    /// The project and folder line limits of the editions. The project reader and the folder
    /// conversion each keep their own copy of the demo limit (1,000 lines) and treat a difference
    /// as tampering.
    /// </summary>
    internal static int DemoLineLimit
    {
        get { return 1000; }
    }

    internal static int EvaluationLineLimit
    {
        get { return TextHelper.LargeLimit; }
    }

    /// <summary>
    /// The assemblies referenced so far by the projects of this conversion session.
    /// </summary>
    internal static AssemblyReferenceList AssemblyReferences = new AssemblyReferenceList();

    /// <summary>
    /// A framework assembly (mscorlib, System.*, Microsoft.*), found without a path.
    /// </summary>
    internal static bool IsKnownAssembly(string assemblyName)
    {
        string name = assemblyName.Split(',')[0].Trim();
        return name == "mscorlib" || name.StartsWith("System", StringComparison.OrdinalIgnoreCase) || name.StartsWith("Microsoft.", StringComparison.OrdinalIgnoreCase);
    }

    /// <summary>
    /// The number of members of this name in a framework or referenced type.
    /// </summary>
    internal static int GetMemberCount(string typeName, string memberName, bool includeFinal)
    {
        int count = FrameworkData.GetMemberCount(typeName, memberName, includeFinal);
        return count > 0 ? count : ReferenceData.GetMemberCount(typeName, memberName, includeFinal);
    }

    /// <summary>
    /// "key=value" and "key  =  value" become "key = value" (the form the project readers look for).
    /// </summary>
    internal static void normalizeEqualsSpacing(ref string content, string key)
    {
        content = System.Text.RegularExpressions.Regex.Replace(content, @"(?<!\w)" + key + @"[ \t]*=[ \t]*", key + " = ", System.Text.RegularExpressions.RegexOptions.IgnoreCase);
    }

    /// <summary>
    /// "key = value" becomes "key=value" (the form of XML attributes).
    /// </summary>
    internal static void normalizeAttributeSpacing(ref string content, string key)
    {
        content = System.Text.RegularExpressions.Regex.Replace(content, @"\b" + key + @"\s*=\s*", key + "=");
    }
    internal static bool ModeSet = false;
    private static string s_runtimeVersion;

    /// <summary>
    /// Set by the static constructor from Environment.Version and never changed afterwards in this
    /// class.
    /// </summary>
    internal static string RuntimeVersion
    {
        get
        {
            return s_runtimeVersion;
        }
    }

    /// <summary>
    /// Per-type record of a name, its imports list, the names it refers to and its methods.
    /// References works as a set in which each key maps to itself.
    /// </summary>
    internal class TypeEntry
    {
        internal string Name;
        internal List<string> Imports;
        internal Dictionary<string, string> References = new Dictionary<string, string>();
        internal Dictionary<string, MethodEntry> Methods = new Dictionary<string, MethodEntry>();

        internal TypeEntry(string name, List<string> imports)
        {
            Name = name;
            Imports = imports;
        }

        /// <summary>
        /// A reference that is already present is ignored, so adding the same name twice leaves one
        /// entry.
        /// </summary>
        internal void AddReference(string reference)
        {
            if (!References.ContainsKey(reference))
                References.Add(reference, reference);
        }

        internal void AddMethod(string name, int parameterCount, string signature, string returnType, string parameters, string parameterTypes, bool isSubroutine, bool isShared, bool isVirtual)
        {
            // Overloads are told apart by joining name, parameter count, signature and return type
            // with no separators, e.g. "Add" + "2" + signature + "Int32". A second method with the
            // same key is dropped, and the first entry is kept.
            string key = name + parameterCount.ToString() + signature + returnType;
            if (!Methods.ContainsKey(key))
                Methods.Add(key, new MethodEntry(name, parameters, parameterTypes, returnType, isSubroutine, isShared, isVirtual));
        }

        /// <summary>
        /// IsIndexer and HasReturnValue are worked out once in the constructor and are not
        /// recomputed if Name or ReturnType is changed later.
        /// </summary>
        internal class MethodEntry
        {
            internal string Name;
            internal string Parameters;
            internal string ParameterTypes;
            internal string ReturnType;
            internal bool IsSubroutine;
            internal bool IsShared;
            internal bool IsVirtual;
            internal bool IsIndexer;
            internal bool HasReturnValue;

            internal MethodEntry(string name, string parameters, string parameterTypes, string returnType, bool isSubroutine, bool isShared, bool isVirtual)
            {
                Name = name;
                Parameters = parameters;
                ParameterTypes = parameterTypes;
                ReturnType = returnType;
                IsSubroutine = isSubroutine;
                IsShared = isShared;
                IsVirtual = isVirtual;
                // "get_Item" is also the name GetCalledMethodName returns for indexer calls, so
                // both places spot indexers the same way.
                IsIndexer = (Name == "get_Item");
                // A subroutine never has a return value, and an empty return type or "Void" also
                // means none. ("Int32", not a subroutine) gives true, and ("Void", not a
                // subroutine) gives false. returnType must not be null, because its Length is
                // read.
                HasReturnValue = ((!IsSubroutine) && ((returnType.Length > 0) && (returnType != "Void")));
            }
        }
    }

    internal enum eMode
    {
        Demo,
        Standard
    }

    internal enum eTarget
    {
        TargetVB,
        TargetCPlus,
        TargetJava,
        TargetCSharp
    }

    /// <summary>
    /// Runs once, before any static member is used. It detects an installed v3.5 framework, records
    /// the runtime version and fills the keyword tables. Any exception thrown here, such as one
    /// from a duplicate Add, surfaces as a TypeInitializationException on every later use of the
    /// class.
    /// </summary>
    static Conversion()
    {
        #region find out if we're targeting .NET 3.x
        // Looks for a subkey named exactly "v3.5" under the NDP setup key. If the returned array
        // is null, the flag stays false.
        string[] versions;
        RegistryStore.GetLocalMachineSubKeyNames(@"SOFTWARE\Microsoft\NET Framework Setup\NDP", out versions);
        s_isNet35Installed = false;
        if (versions != null)
        {
            foreach (string version in versions)
            {
                if (version == "v3.5")
                {
                    s_isNet35Installed = true;
                    break;
                }
            }
        }
        #endregion

        // Environment.Version is the version of the runtime running this program, not of the code
        // being converted.
        s_runtimeVersion = Environment.Version.ToString();

        // The directives use VB spelling, with capitalised words and a space inside "#End If" and
        // "#End Region".
        PreprocessorDirectives.Add("#If");
        PreprocessorDirectives.Add("#Else");
        PreprocessorDirectives.Add("#ElseIf");
        PreprocessorDirectives.Add("#End If");
        PreprocessorDirectives.Add("#Const");
        PreprocessorDirectives.Add("#Region");
        PreprocessorDirectives.Add("#End Region");

        // from http://msdn.microsoft.com/en-us/library/dksh3ac1.aspx
        VBTypeKeywords.Add("Integer", null);
        VBTypeKeywords.Add("Long", null);
        VBTypeKeywords.Add("Short", null);
        VBTypeKeywords.Add("UInteger", null);
        VBTypeKeywords.Add("ULong", null);
        VBTypeKeywords.Add("UShort", null);
        VBTypeKeywords.Add("String", null);
        VBTypeKeywords.Add("Byte", null);
        VBTypeKeywords.Add("SByte", null);
        VBTypeKeywords.Add("Boolean", null);
        VBTypeKeywords.Add("Double", null);
        VBTypeKeywords.Add("Single", null);
        VBTypeKeywords.Add("Decimal", null);
        VBTypeKeywords.Add("Object", null);
        VBTypeKeywords.Add("Char", null);
        VBTypeKeywords.Add("Date", null);
        s_linqKeywords.Add("Ascending", null);
        s_linqKeywords.Add("Avg", null);
        s_linqKeywords.Add("By", null);
        s_linqKeywords.Add("Count", null);
        s_linqKeywords.Add("Descending", null);
        s_linqKeywords.Add("Distinct", null);
        s_linqKeywords.Add("Equals", null);
        s_linqKeywords.Add("From", null);
        s_linqKeywords.Add("Group", null);
        s_linqKeywords.Add("Into", null);
        s_linqKeywords.Add("Join", null);
        s_linqKeywords.Add("Let", null);
        s_linqKeywords.Add("Max", null);
        s_linqKeywords.Add("Min", null);
        s_linqKeywords.Add("On", null);
        s_linqKeywords.Add("Order", null);
        s_linqKeywords.Add("Select", null);
        s_linqKeywords.Add("Sum", null);
        s_linqKeywords.Add("Where", null);

        // from http://msdn.microsoft.com/en-us/library/aa711630%28v=VS.71%29.aspx
        VBKeywords.Add("addhandler", null);
        VBKeywords.Add("addressof", null);
        VBKeywords.Add("alias", null);
        VBKeywords.Add("and", null);
        VBKeywords.Add("andalso", null);
        VBKeywords.Add("ansi", null);
        VBKeywords.Add("as", null);
        VBKeywords.Add("assembly", null);
        VBKeywords.Add("auto", null);
        VBKeywords.Add("boolean", null);
        VBKeywords.Add("byref", null);
        VBKeywords.Add("byte", null);
        VBKeywords.Add("byval", null);
        VBKeywords.Add("call", null);
        VBKeywords.Add("case", null);
        VBKeywords.Add("catch", null);
        VBKeywords.Add("cbool", null);
        VBKeywords.Add("cbyte", null);
        VBKeywords.Add("cchar", null);
        VBKeywords.Add("cdate", null);
        VBKeywords.Add("cdec", null);
        VBKeywords.Add("cdbl", null);
        VBKeywords.Add("char", null);
        VBKeywords.Add("cint", null);
        VBKeywords.Add("class", null);
        VBKeywords.Add("clng", null);
        VBKeywords.Add("cobj", null);
        VBKeywords.Add("const", null);
        VBKeywords.Add("continue", null);
        VBKeywords.Add("csbyte", null);
        VBKeywords.Add("cshort", null);
        VBKeywords.Add("csng", null);
        VBKeywords.Add("cstr", null);
        VBKeywords.Add("ctype", null);
        VBKeywords.Add("cuint", null);
        VBKeywords.Add("culng", null);
        VBKeywords.Add("cushort", null);
        VBKeywords.Add("date", null);
        VBKeywords.Add("decimal", null);
        VBKeywords.Add("declare", null);
        VBKeywords.Add("default", null);
        VBKeywords.Add("delegate", null);
        VBKeywords.Add("dim", null);
        VBKeywords.Add("do", null);
        VBKeywords.Add("double", null);
        VBKeywords.Add("each", null);
        VBKeywords.Add("else", null);
        VBKeywords.Add("elseif", null);
        VBKeywords.Add("end", null);
        VBKeywords.Add("endif", null);
        VBKeywords.Add("enum", null);
        VBKeywords.Add("erase", null);
        VBKeywords.Add("error", null);
        VBKeywords.Add("event", null);
        VBKeywords.Add("exit", null);
        VBKeywords.Add("explicit", null);
        VBKeywords.Add("false", null);
        VBKeywords.Add("for", null);
        VBKeywords.Add("finally", null);
        VBKeywords.Add("friend", null);
        VBKeywords.Add("function", null);
        VBKeywords.Add("get", null);
        VBKeywords.Add("gettype", null);
        VBKeywords.Add("global", null);
        VBKeywords.Add("goto", null);
        VBKeywords.Add("handles", null);
        VBKeywords.Add("if", null);
        VBKeywords.Add("implements", null);
        VBKeywords.Add("imports", null);
        VBKeywords.Add("in", null);
        VBKeywords.Add("inherits", null);
        VBKeywords.Add("integer", null);
        VBKeywords.Add("interface", null);
        VBKeywords.Add("is", null);
        VBKeywords.Add("isnot", null);
        VBKeywords.Add("let", null);
        VBKeywords.Add("lib", null);
        VBKeywords.Add("like", null);
        VBKeywords.Add("long", null);
        VBKeywords.Add("loop", null);
        VBKeywords.Add("me", null);
        VBKeywords.Add("mod", null);
        VBKeywords.Add("module", null);
        VBKeywords.Add("mustinherit", null);
        VBKeywords.Add("mustoverride", null);
        VBKeywords.Add("mybase", null);
        VBKeywords.Add("myclass", null);
        VBKeywords.Add("namespace", null);
        VBKeywords.Add("new", null);
        VBKeywords.Add("next", null);
        VBKeywords.Add("not", null);
        VBKeywords.Add("nothing", null);
        VBKeywords.Add("notinheritable", null);
        VBKeywords.Add("notoverridable", null);
        VBKeywords.Add("object", null);
        VBKeywords.Add("of", null);
        VBKeywords.Add("off", null);
        VBKeywords.Add("on", null);
        VBKeywords.Add("operator", null);
        VBKeywords.Add("option", null);
        VBKeywords.Add("optional", null);
        VBKeywords.Add("or", null);
        VBKeywords.Add("orelse", null);
        VBKeywords.Add("overloads", null);
        VBKeywords.Add("overridable", null);
        VBKeywords.Add("overrides", null);
        VBKeywords.Add("paramarray", null);
        VBKeywords.Add("partial", null);
        VBKeywords.Add("preserve", null);
        VBKeywords.Add("private", null);
        VBKeywords.Add("property", null);
        VBKeywords.Add("protected", null);
        VBKeywords.Add("public", null);
        VBKeywords.Add("raiseevent", null);
        VBKeywords.Add("readonly", null);
        VBKeywords.Add("redim", null);
        VBKeywords.Add("rem", null);
        VBKeywords.Add("removehandler", null);
        VBKeywords.Add("resume", null);
        VBKeywords.Add("return", null);
        VBKeywords.Add("sbyte", null);
        VBKeywords.Add("select", null);
        VBKeywords.Add("set", null);
        VBKeywords.Add("shadows", null);
        VBKeywords.Add("shared", null);
        VBKeywords.Add("short", null);
        VBKeywords.Add("single", null);
        VBKeywords.Add("static", null);
        VBKeywords.Add("step", null);
        VBKeywords.Add("stop", null);
        VBKeywords.Add("strict", null);
        VBKeywords.Add("string", null);
        VBKeywords.Add("structure", null);
        VBKeywords.Add("sub", null);
        VBKeywords.Add("synclock", null);
        VBKeywords.Add("then", null);
        VBKeywords.Add("throw", null);
        VBKeywords.Add("to", null);
        VBKeywords.Add("true", null);
        VBKeywords.Add("try", null);
        VBKeywords.Add("typeof", null);
        VBKeywords.Add("unicode", null);
        VBKeywords.Add("until", null);
        VBKeywords.Add("using", null);
        VBKeywords.Add("uinteger", null);
        VBKeywords.Add("ulong", null);
        VBKeywords.Add("ushort", null);
        VBKeywords.Add("variant", null);
        VBKeywords.Add("when", null);
        VBKeywords.Add("while", null);
        VBKeywords.Add("with", null);
        VBKeywords.Add("withevents", null);
        VBKeywords.Add("writeonly", null);
        VBKeywords.Add("xor", null);
    }

    private static Form s_mainForm;
    internal static Form MainForm
    {
        get
        {
            return s_mainForm;
        }
        set
        {
            s_mainForm = value;
        }
    }

    /// <summary>
    /// Always TargetVB, so the other eTarget values are never returned here.
    /// </summary>
    internal static eTarget Target
    {
        get
        {
            return eTarget.TargetVB;
        }
    }

    /// <summary>
    /// A word match on any one of the four Constants keywords marks the line as unsafe. Each search
    /// starts at index 0 and passes IndexOfWord the same trailing flags.
    /// </summary>
    internal static bool IsUnsafeCode(string line)
    {
        // http://msdn.microsoft.com/en-us/library/wf9yfahf.aspx
        return
            (strings_CS.IndexOfWord(line, Constants.Unsafe, 0, false, true) > -1) ||
            (strings_CS.IndexOfWord(line, Constants.StackAlloc, 0, false, true) > -1) ||
            (strings_CS.IndexOfWord(line, Constants.Fixed, 0, false, true) > -1) ||
            (strings_CS.IndexOfWord(line, Constants.SizeOf, 0, false, true) > -1);
    }

    /// <summary>
    /// Stack.CopyTo writes items in pop order, top first, so the loop walks the array backwards to
    /// build the name outermost first: pushing "NS", "Outer", "Inner" gives "NS.Outer.Inner". Empty
    /// parts are skipped, and an empty stack gives "".
    /// </summary>
    internal static string GetQualifiedName(Stack<string> names)
    {
        if (names.Count > 0)
        {
            string[] parts = new string[names.Count];
            names.CopyTo(parts, 0);
            string result = "";
            for (int i = parts.Length - 1; i > -1; i--)
            {
                if (result.Length == 0)
                    result = parts[i];
                else if (parts[i].Length > 0)
                    result += "." + parts[i];
            }
            return result;
        }
        return "";
    }

    /// <summary>
    /// The first source whose HasMember says yes decides, even if its GetMemberKind then returns 0,
    /// and later sources are not tried. The order is FrameworkData, ReferenceData, then TypeIndex,
    /// with 0 when none of them has the name.
    /// </summary>
    internal static int GetMemberKind(string memberName, string typeName, bool isShared)
    {
        if (FrameworkData.HasMember(memberName))
            return FrameworkData.GetMemberKind(memberName, typeName, isShared);
        else if (ReferenceData.HasMember(memberName))
            return ReferenceData.GetMemberKind(memberName, typeName, isShared);
        else if (TypeIndex.HasMember(memberName))
            return TypeIndex.GetMemberKind(memberName, typeName, isShared);

        return 0;
    }

    /// <summary>
    /// Unlike GetMemberKind, this moves on to the next source whenever a kind of 0 comes back.
    /// found therefore holds what the last queried source reported: a framework miss followed by a
    /// TypeIndex hit leaves found set by TypeIndex.
    /// </summary>
    internal static int GetMethodKind(string memberName, string typeName, bool isShared, out bool found)
    {
        int kind = FrameworkData.GetMethodKind(memberName, typeName, isShared, out found);
        if (kind == 0)
            kind = ReferenceData.GetMethodKind(memberName, typeName, isShared, out found);
        if (kind == 0)
            kind = TypeIndex.GetMethodKind(memberName, typeName, isShared, out found);

        return kind;
    }

    /// <summary>
    /// Reads a member declaration line and returns its name with any generic or indexer suffix, or
    /// "" for lines that look like methods, operators or destructors. A position index moves past
    /// the indentation, the modifiers and the name, and then past any &lt;...&gt;, (Of ...) or
    /// [...] group that follows.
    /// </summary>
    internal static string GetPropertyName(string line)
    {
        // A Constants.Void or Constants.Operator word anywhere on the line rules out a property at
        // once.
        if ((strings_CS.IndexOfWord(line, Constants.Void, 0, false, true) > -1) || (strings_CS.IndexOfWord(line, Constants.Operator, 0, false, true) > -1))
            return "";

        bool searching = true;
        string[] modifiers =
            {
                Constants.Public,
                Constants.Private,
                Constants.Internal,
                Constants.Protected,
                Constants.Static,
                Constants.Virtual,
                Constants.Override,
                Constants.Abstract,
                Constants.Sealed,
                strings_CS.Capitalize(Constants.New)
            };

        int position = strings_CS.GetIndent(line).Length;
        // Each pass tests every modifier in array order from the current position and steps past
        // each one that matches, then repeats until a pass finds none, so modifiers may come in
        // any order. Matching uses StartsWith with no word boundary, and the +1 assumes exactly
        // one space after each modifier.
        while (searching)
        {
            // scrap any modifiers
            bool foundModifier = false;
            for (int i = 0; i < modifiers.Length; i++)
            {
                if (line.Substring(position).StartsWith(modifiers[i]))
                {
                    position = position + modifiers[i].Length + 1;    // +1 for the space char
                    foundModifier = true;
                }
            }
            if (!foundModifier)  // no more modifiers
                searching = false;
        }

        // A '~' where the name should start marks a destructor.
        if (strings_CS.CharAt(line, position) == '~')   // This is a destructor
            return "";

        // nameStart is searched for from position, and position is then set to just after the
        // name, ready for the suffix checks.
        string name = strings_CS.GetFirstWord(line.Substring(position));
        int nameStart = line.IndexOf(name, position);
        position = nameStart + name.Length;

        // A '<' directly after the name is matched to its closing '>' and included in the result.
        // With no match, the bare name is returned.
        if (strings_CS.CharAt(line, position) == '<')   // generic
        {
            int angleStart = line.IndexOf("<", nameStart);  // potential problem
            int angleEnd = strings_CS.FindClosingBracket(line, angleStart, strings_CS.inputType.Angle);
            if (angleEnd > -1)
                position = angleEnd + 1;
            else
                return line.Substring(nameStart, position - nameStart).Trim();
        }

        // A VB (Of ...) group may follow after white space, because TrimStart with an empty array
        // trims white space. If no such group follows but the next character is '(', the line is a
        // method and "" is returned.
        if (line.Substring(position).TrimStart(new char[] { }).StartsWith("(Of "))
        {
            // this is likely VB.NET
            int ofStart = line.IndexOf("(Of ", position);  // potential problem
            int ofEnd = strings_CS.FindClosingBracket(line, ofStart, strings_CS.inputType.Round);
            if (ofEnd > -1)
                position = ofEnd + 1;
            else
                return line.Substring(nameStart, position - nameStart).Trim();
        }
        else if (strings_CS.CharAt(line, position) == '(')
            return "";
        // A C# indexer parameter list in square brackets stays in the result, matched by
        // CodeBlockHelper.FindClosingSquareBracket.
        if (line.Substring(position).TrimStart(new char[] { }).StartsWith("["))
        {
            // this is C# indexer
            int squareStart = line.IndexOf("[", position);  // potential problem
            int squareEnd = CodeBlockHelper.FindClosingSquareBracket(line, squareStart);
            if (squareEnd > -1)
                position = squareEnd + 1;
            else
                return line.Substring(nameStart, position - nameStart).Trim();
        }

        string result = line.Substring(nameStart, position - nameStart).Trim();

        // the above contains a substring.  If this is a VB.NET generic type, C#
        // isn't going to want the Of and the parentheses.  We'll switch it.
        int ofPosition = -1;
        // Each (Of ...) group is rewritten as <...>, so "List(Of T)" becomes "List<T>". The
        // closing bracket is replaced first because it lies after ofPosition, and replacing the
        // four-character "(Of " first would shift it. The search resumes at ofPosition + 1, and a
        // group with no match is left as it is.
        while ((ofPosition = result.IndexOf("(Of ", ofPosition + 1)) > -1)
        {
            int closing = strings_CS.FindClosingBracket(result, ofPosition, strings_CS.inputType.Round);
            if (closing > -1)
            {
                strings_CS.ReplaceAt(ref result, closing, 1, ">");
                strings_CS.ReplaceAt(ref result, ofPosition, "(Of ".Length, "<");
            }
        }

        return result;
    }

    /// <summary>
    /// Splits an expression at its last code dot into a member name and a qualifier. With no dot,
    /// the whole expression is the member name and isQualified is false.
    /// </summary>
    internal static void SplitMemberAccess(string expression, out string memberName, out string qualifier, out bool isQualified)
    {
        expression = expression.Trim();
        int dot = strings_CS.LastIndexOfCode(expression, ".", expression.Length - 1);
        if (dot > -1)
        {
            memberName = strings_CS.GetIdentifier(expression.Substring(dot + 1));
            // GetTextAfter must return exactly the text after the dot. Otherwise the dot is not
            // taken as a member access, and all the outputs are empty.
            if (strings_CS.GetTextAfter(expression, dot, false) == expression.Substring(dot + 1))
            {
                isQualified = true;
                qualifier = strings_CS.GetTextBefore(expression, dot, false);
                // A qualifier that opens with a parenthesised group, as in a cast, keeps only the
                // text after that group: "(Foo)bar.Baz" gives qualifier "bar". When the group ends
                // the qualifier, as in "(x).y", the qualifier stays "(x)".
                if (qualifier.StartsWith("("))
                {
                    int closing = strings_CS.FindClosingBracket(qualifier, 0, strings_CS.inputType.Round);
                    if ((closing > -1) && (closing != qualifier.Length - 1) && (closing + 1 < qualifier.Length))
                    {
                        qualifier = qualifier.Substring(closing + 1).Trim();
                    }
                }
            }
            else
            {
                memberName = "";
                isQualified = false;
                qualifier = "";
            }
        }
        else
        {
            // Prefixing a dot reuses the same GetTextAfter test. If the text after that dot
            // differs from the expression, memberName is empty.
            if (strings_CS.GetTextAfter("." + expression, 0, false) != expression)
                memberName = "";
            else
                memberName = strings_CS.GetIdentifier(expression);
            isQualified = false;
            qualifier = "";
        }
    }

    /// <summary>
    /// Checks run from cheapest to widest: built-in types, Constants.CSharpObject, system and
    /// framework names known to strings_CS, names TypeParser recognises, then partial classes
    /// recorded in Members. The first true ends the search.
    /// </summary>
    internal static bool IsKnownType(string typeName)
    {
        // string is for anonymous function
        // object for an anonymous type

        typeName = typeName.Trim();

        if (strings_CS.IsBuiltInType(typeName))
            return true;

        if (typeName == Constants.CSharpObject)
            return true;

        if (strings_CS.IsSystemType(typeName))
            return true;

        if (strings_CS.IsFrameworkType(typeName))
            return true;

        if (TypeParser.IsTypeName(typeName))
            return true;

        // this is a class that was defined by a partial class
        if (Members.IsPartialClass(typeName))
            return true;

        return false;
    }

    /// <summary>
    /// The six VB integer keywords must match exactly, including case. Any other name passes if
    /// strings_CS.ContainsText finds INT16, INT32 or INT64 in it.
    /// </summary>
    internal static bool IsIntegerType(string typeName)
    {
        if (
            (typeName == "Integer") ||
            (typeName == "UInteger") ||
            (typeName == "Short") ||
            (typeName == "UShort") ||
            (typeName == "Long") ||
            (typeName == "ULong") ||
            (strings_CS.ContainsText(typeName, "INT16", true, false)) ||
            (strings_CS.ContainsText(typeName, "INT32", true, false)) ||
            (strings_CS.ContainsText(typeName, "INT64", true, false))
           )
            return true;

        return false;
    }

    /// <summary>
    /// Members is asked first, then ReferenceData, then FrameworkData, and a yes from any one of
    /// them is enough.
    /// </summary>
    internal static bool IsStructure(string typeName)
    {
        return Members.IsStructureType(typeName) || ReferenceData.IsStructure(typeName) || FrameworkData.IsStructure(typeName);
    }

    /// <summary>
    /// A fixed list of VB keyword and framework names is matched first. After that come Nullable,
    /// and any name that ReferenceData, FrameworkData or Members records as a structure or an enum.
    /// Comparison is exact, so "int" or "system.int32" fall through to the catalog checks.
    /// </summary>
    internal static bool IsValueType(string typeName)
    {
        switch (typeName)
        {
            case "Integer":
            case "System.Int32":
            case "Int32":
            case "UInteger":
            case "System.UInt32":
            case "UInt32":
            case "Long":
            case "System.Int64":
            case "Int64":
            case "ULong":
            case "System.UInt64":
            case "UInt64":
            case "Short":
            case "System.Int16":
            case "Int16":
            case "UShort":
            case "System.UInt16":
            case "UInt16":
            case "Boolean":
            case "System.Boolean":
            case "String":
            case "System.String":
            case "Double":
            case "System.Double":
            case "Decimal":
            case "System.Decimal":
            case "Single":
            case "System.Single":
            case "Char":
            case "System.Char":
            case "DateTime":
            case "System.DateTime":
            case "Byte":
            case "System.Byte":
            case "SByte":
            case "System.SByte":
            case "IntPtr":
            case "System.IntPtr":
            case "UIntPtr":
            case "System.UIntPtr":
                return true;
            default:
                break;
        }

        if (typeName == "Nullable" || typeName == "System.Nullable")
            return true;
        else if (ReferenceData.IsStructure(typeName) || ReferenceData.IsEnum(typeName))
            return true;
        else if (FrameworkData.IsStructure(typeName) || FrameworkData.IsEnum(typeName))
            return true;
        else if (Members.IsStructureType(typeName) || Members.IsEnumType(typeName))
            return true;

        return false;
    }

    /// <summary>
    /// Any separator anywhere in the trimmed text makes it not simple. '.', '!' and '@' are not in
    /// the list, so "a.b" still counts as a simple identifier.
    /// </summary>
    internal static bool IsSimpleIdentifier(string text)
    {
        char[] separators = { ' ', '{', '}', '[', ']', '(', ')', '=', ',', '/', '<', '>', '+', '*', '-', ';', ':', '\"', '^', '~', '#', '$', '%', '&', '|', '\'', '\\', '?' };
        if (text.Trim().IndexOfAny(separators) > -1)
            return false;
        return true;
    }

    /// <summary>
    /// startLine should be the line after the #If, because starting on the #If itself counts it as
    /// nested. Nested #If blocks raise depth, so their #Else lines are ignored. A #End If at depth
    /// 0 closes the block with no else branch. "#ElseIf" also starts with "#Else" and counts as an
    /// else branch, and running off the end returns false.
    /// </summary>
    internal static bool HasElseBranch(List<string> lines, int startLine)
    {
        int depth = 0;
        for (int i = startLine; i <= lines.Count - 1; i++)
        {
            if (lines[i].Trim().StartsWith("#If"))
                depth++;
            else if (lines[i].Trim().StartsWith("#End If"))
            {
                if (depth == 0)
                    return false;
                depth--;
            }
            else if ((depth == 0) && (lines[i].Trim().StartsWith("#Else")))
                return true;
        }
        return false;
    }

    /// <summary>
    /// Case-insensitive: "DIM", "Dim" and "dim" all match.
    /// </summary>
    internal static bool IsVBKeyword(string word)
    {
        return VBKeywords.ContainsKey(word.ToLower());
    }

    /// <summary>
    /// Also needs a capital first letter and a lower-case last letter, so "Dim" gives true while
    /// "DIM" and "dim" give false. An empty word fails the lookup first, so word[0] is never read
    /// for it.
    /// </summary>
    internal static bool IsCasedVBKeyword(string word)
    {
        return (VBKeywords.ContainsKey(word.ToLower()) && char.IsUpper(word[0]) && char.IsLower(word[word.Length - 1]));
    }

    /// <summary>
    /// Case-sensitive against the capitalised entries added by the static constructor.
    /// </summary>
    internal static bool IsLinqKeyword(string word)
    {
        return s_linqKeywords.ContainsKey(word);
    }

    internal static bool IsXNamespace(string typeName)
    {
        switch (typeName)
        {
            case "XNamespace":
            case "System.Xml.Linq.XNamespace":
                return true;
            default:
                break;
        }
        return false;
    }
    /// <summary>
    /// Nullable and XElement always give true. IntPtr, Color, Rectangle, Size and Guid give true
    /// only when SupportsUnsignedTypes is false, and every other name gives false.
    /// </summary>
    internal static bool IsSpecialValueType(string typeName)
    {
        switch (typeName)
        {
            case "System.Nullable":
            case "Nullable":
            case "System.Xml.Linq.XElement":
            case "XElement":
                return true;
            case "System.IntPtr":
            case "IntPtr":
            case "System.Drawing.Color":
            case "Color":
            case "System.Drawing.Rectangle":
            case "Rectangle":
            case "System.Drawing.Size":
            case "Size":
            case "System.Guid":
            case "Guid":
                if (!SupportsUnsignedTypes)
                    return true;
                break;
            default:
                return false;
        }
        return false;
    }

    /// <summary>
    /// The last word is taken as the name and the rest as the declaration. A bracket-aware search
    /// finds a "(" + Constants.Of group, cuts it out into genericArguments with its parentheses,
    /// and rejoins the declaration around it.
    /// </summary>
    internal static void ParseParameter(string parameter, out string name, out string genericArguments, out string typeName, out string modifiers, out bool isVoidPointer)
    {
        name = strings_CS.GetLastWord(parameter);
        string declaration = parameter.Substring(0, parameter.Length - name.Length).Trim();
        int ofStart = strings_CS.IndexOfCode(declaration, "(" + Constants.Of, 0);
        if (ofStart > -1)
        {
            int ofEnd = strings_CS.FindClosingBracket(declaration, ofStart, strings_CS.inputType.Round);
            genericArguments = declaration.Substring(ofStart, 1 + ofEnd - ofStart);
            if (ofEnd != declaration.Length - 1)
                declaration = declaration.Substring(0, ofStart) + declaration.Substring(ofEnd + 1);
            else
                declaration = declaration.Substring(0, ofStart);
        }
        else
            genericArguments = "";
        // Spaces are ignored, so Constants.Void followed by '*' counts as a void pointer with or
        // without a space before the '*'. Its type becomes the capitalised Constants.VBObject, and
        // ConvertParameterList adds a to-do comment for it.
        if (declaration.Replace(" ", "") == Constants.Void + "*")
        {
            typeName = strings_CS.Capitalize(Constants.VBObject);
            declaration = Constants.VBObject;
            isVoidPointer = true;
        }
        else
        {
            typeName = TypeParser.GetTypeName(declaration);
            isVoidPointer = false;
        }
        // modifiers is the declaration text left in front of the type name, which assumes the type
        // name ends the declaration.
        modifiers = declaration.Substring(0, declaration.Length - typeName.Length).Trim();
    }

    /// <summary>
    /// Maps C# keyword and framework names to VB conversion function names. The unsigned types and
    /// sbyte give a function only when SupportsUnsignedTypes is true; otherwise the break leads to
    /// "", as does any unlisted name. Names without System. are accepted only for the integer types
    /// and DateTime, so "Boolean" on its own gives "".
    /// </summary>
    internal static string GetConversionFunction(string typeName)
    {
        switch (typeName)
        {
            case "int":
            case "System.Int32":
            case "Int32":
                return "CInt";
            case "uint":
            case "System.UInt32":
            case "UInt32":
                if (SupportsUnsignedTypes)
                    return "CUInt";
                break;
            case "long":
            case "System.Int64":
            case "Int64":
                return "CLng";
            case "ulong":
            case "System.UInt64":
            case "UInt64":
                if (SupportsUnsignedTypes)
                    return "CULng";
                break;
            case "short":
            case "System.Int16":
            case "Int16":
                return "CShort";
            case "ushort":
            case "System.UInt16":
            case "UInt16":
                if (SupportsUnsignedTypes)
                    return "CUShort";
                break;
            case "bool":
            case "System.Boolean":
                return "CBool";
            case "string":
            case "System.String":
                return "CStr";
            case "double":
            case "System.Double":
                return "CDbl";
            case "decimal":
            case "System.Decimal":
                return "CDec";
            case "float":
            case "System.Single":
                return "CSng";
            case "char":
            case "System.Char":
                return "CChar";
            case "DateTime":
            case "System.DateTime":
                return "CDate";
            case "byte":
            case "System.Byte":
                return "CByte";
            case "sbyte":
            case "System.SByte":
                if (SupportsUnsignedTypes)
                    return "CSByte";
                break;
            case "object":
            case "System.Object":
                return "CObj";
            default:
                return "";
        }
        return "";
    }

    /// <summary>
    /// Collects hex digits starting at start. For 'u' and 'x' at most 4 are taken, for 'U' at most
    /// 8, and any other escape letter takes the whole run. A non-hex character ends the run early:
    /// with 'x' and "4G" the result is "4". If the text ends first, the rest from start is
    /// returned, and that may be empty.
    /// </summary>
    internal static string GetHexDigits(string text, int start, char escapeChar)
    {
        for (int i = start; i < text.Length; i++)
        {
            if (escapeChar == 'u' || escapeChar == 'x')
            {
                if (i == start + 4)
                    return text.Substring(start, 4);
            }
            if (escapeChar == 'U' && i == start + 8)
            {
                return text.Substring(start, 8);
            }
            if ("0123456789abcdefABCDEF".IndexOf(text[i]) == -1)
            {
                return text.Substring(start, i - start);
            }
        }

        return text.Substring(start);
    }

    /// <summary>
    /// Takes four hex digits in either case and returns the C# escape letter for that control
    /// character, e.g. "000a" gives 'n'. Any other code gives '\0'.
    /// </summary>
    internal static char GetEscapeChar(string hexCode)
    {
        switch (hexCode.ToUpper())
        {
            case "000D":
                return 'r';
            case "000A":
                return 'n';
            case "000C":
                return 'f';
            case "000B":
                return 'v';
            case "0009":
                return 't';
            case "0008":
                return 'b';
            default:
                return '\0';
        }
    }

    /// <summary>
    /// useConstants picks between the Constants.vbX and ControlChars.X spellings. The letters
    /// GetEscapeChar produces, plus '0' for the null char, are covered, and any other character
    /// gives "".
    /// </summary>
    internal static string GetControlCharConstant(char escapeChar, bool useConstants)
    {
        switch (escapeChar)
        {
            case 'r':
                if (useConstants)
                    return "Constants.vbCr";
                else
                    return "ControlChars.Cr";
            case 'n':
                if (useConstants)
                    return "Constants.vbLf";
                else
                    return "ControlChars.Lf";
            case 'b':
                if (useConstants)
                    return "Constants.vbBack";
                else
                    return "ControlChars.Back";
            case 't':
                if (useConstants)
                    return "Constants.vbTab";
                else
                    return "ControlChars.Tab";
            case 'v':
                if (useConstants)
                    return "Constants.vbVerticalTab";
                else
                    return "ControlChars.VerticalTab";
            case 'f':
                if (useConstants)
                    return "Constants.vbFormFeed";
                else
                    return "ControlChars.FormFeed";
            case '0':
                if (useConstants)
                    return "Constants.vbNullChar";
                else
                    return "ControlChars.NullChar";
            default:
                return "";
        }
    }

    /// <summary>
    /// The array suffix split off by TypeParser.SplitArraySuffix is appended again after the name
    /// is mapped, so "int[]" becomes "Int32[]" when the split gives "int" and "[]". "void" returns
    /// "Void" without the suffix, and unlisted names go through strings_CS.GetRootName.
    /// </summary>
    internal static string GetFrameworkTypeName(string typeName)
    {
        string arraySuffix = "";
        string baseType;
        TypeParser.SplitArraySuffix(typeName, out baseType, out arraySuffix);
        switch (baseType)
        {
            case "void":
                return "Void";
            case "string":
                return "String" + arraySuffix;
            case "float":
                return "Single" + arraySuffix;
            case "bool":
                return "Boolean" + arraySuffix;
            case "double":
                return "Double" + arraySuffix;
            case "byte":
                return "Byte" + arraySuffix;
            case "sbyte":
                return "SByte" + arraySuffix;
            case "char":
                return "Char" + arraySuffix;
            case "decimal":
                return "Decimal" + arraySuffix;
            case "object":
                return "Object" + arraySuffix;
            case "short":
                return "Int16" + arraySuffix;
            case "int":
                return "Int32" + arraySuffix;
            case "long":
                return "Int64" + arraySuffix;
            case "ushort":
                return "UInt16" + arraySuffix;
            case "uint":
                return "UInt32" + arraySuffix;
            case "ulong":
                return "UInt64" + arraySuffix;
            default:
                return strings_CS.GetRootName(baseType) + arraySuffix;
        }
    }

    /// <summary>
    /// Generic groups are removed first, so the first '(' opens the argument list. A call ending in
    /// '}' has its initializer skipped by matching the opening brace. Text ending in ']', before
    /// that brace or at the very end, is an indexer and gives "get_Item", the name MethodEntry
    /// treats as an indexer.
    /// </summary>
    internal static string GetCalledMethodName(string call)
    {
        RemoveGenericArguments(ref call);
        int bracket = call.IndexOf("(");
        if (bracket > -1)
            return strings_CS.GetRootName(call.Substring(0, bracket));
        else
        {
            if (call.EndsWith("}"))
            {
                int curlyStart = strings_CS.FindOpeningBracket(call, call.Length - 1, strings_CS.inputType.Curly);
                if (call.Substring(0, curlyStart).TrimEnd(new char[] { }).EndsWith("]"))
                    return "get_Item";
                return strings_CS.GetRootName(call.Substring(0, curlyStart));
            }
            else if (call.EndsWith("]"))
                return "get_Item";
            else
                return strings_CS.GetRootName(call);
        }
    }

    /// <summary>
    /// Finds the method name much as GetCalledMethodName does, except that a '(' inside curly
    /// braces is ignored and a "Me[" indexer gives "Me". namePosition is the last code occurrence
    /// of that name before the bracket, and the qualifier comes from the text before it.
    /// </summary>
    internal static void ParseMethodCall(string call, out string methodName, out string qualifier, out bool isGeneric)
    {
        isGeneric = false;

        // The unmodified call is kept because the generic test below needs the (Of group that
        // RemoveGenericArguments strips.
        string originalCall = call;

        RemoveGenericArguments(ref call);

        int namePosition;

        // name to look for
        int bracket = call.IndexOf("(");
        if ((bracket > -1) && !strings_CS.IsInsideBrackets(call, bracket, strings_CS.inputType.Curly))
        {
            methodName = strings_CS.GetRootName(call.Substring(0, bracket));
            namePosition = strings_CS.LastIndexOfCode(call, methodName, bracket);

        }
        else if (call.EndsWith("}"))
        {
            int curlyStart = strings_CS.FindOpeningBracket(call, call.Length - 1, strings_CS.inputType.Curly);
            methodName = strings_CS.GetRootName(call.Substring(0, curlyStart));
            namePosition = strings_CS.LastIndexOfCode(call, methodName, curlyStart);
        }
        else
        {
            if (call.IndexOf("Me[") > -1)
                methodName = "Me";
            else
                methodName = strings_CS.GetRootName(call);
            namePosition = strings_CS.LastIndexOfCode(call, methodName, call.Length - 1);
        }

        if (namePosition > -1)
        {
            bool foundIndexer = false;
            qualifier = "";

            // this is probably an indexer [starts with []]
            string beforeName = call.Substring(0, namePosition).TrimEnd(new char[] { });
            // If the text before the name ends in a bracketed index, the qualifier is the word
            // before the '[' plus the whole bracket, so the indexed expression stays together.
            if (beforeName.EndsWith("]"))
            {
                int squareStart = strings_CS.FindOpeningBracket(beforeName, beforeName.Length - 1, strings_CS.inputType.Square);
                if (squareStart > -1)
                {
                    qualifier = strings_CS.GetLastWord(beforeName.Substring(0, squareStart).TrimEnd(new char[] { })) + beforeName.Substring(squareStart).TrimEnd(new char[] { });
                    foundIndexer = true;
                }
            }

            if (!foundIndexer)
                qualifier = strings_CS.GetLastWord(call.Substring(0, namePosition));

            // VB shoves the "Of" and "(" and ")" on after a generic method name - we assume this won't happen 
            // without C# doing it too ie that the syntax is exactly the same
            originalCall = originalCall.Replace(qualifier + " (Of ", qualifier + "(Of ");
            // The call counts as generic when the first word match of the qualifier is the one
            // directly followed by "(Of ". " (Of " was folded into "(Of " just before, so a space
            // before the group makes no difference.
            if (strings_CS.IndexOfWord(originalCall, qualifier, 0) == strings_CS.IndexOfWord(originalCall, qualifier + "(Of ", 0))
            {
                isGeneric = true;
                return;
            }
        }
        else
            qualifier = "";
    }

    /// <summary>
    /// Without a project file, the wizard's 2003 target flag turns unsigned types off. A 2005 or
    /// 2008 project schema turns them on, and any other schema turns them off. The value is worked
    /// out again on each read, so it follows changes to the project or the wizard.
    /// </summary>
    internal static bool SupportsUnsignedTypes
    {
        get
        {
            if (Instant_VB_CS.Project.ProjFileSchema == Instant_VB_CS.Project.ProjectFileSchema.None)
            {
                if (frmConversionWizard.t_b2003Target)
                    return false;
                else
                    return true;
            }
            else if (Instant_VB_CS.Project.ProjFileSchema == Instant_VB_CS.Project.ProjectFileSchema.Schema2005 || Instant_VB_CS.Project.ProjFileSchema == Instant_VB_CS.Project.ProjectFileSchema.Schema2008)
                return true;
            return false;
        }
    }

    /// <summary>
    /// Without a project file, an explicit 2008 target wins, then a 2005 or 2003 target turns the
    /// features off, and with no target flag set the registry check decides. Among project schemas,
    /// only Schema2008 turns them on.
    /// </summary>
    internal static bool SupportsVB2008Features
    {
        get
        {
            if (Instant_VB_CS.Project.ProjFileSchema == Instant_VB_CS.Project.ProjectFileSchema.None)
            {
                if (frmConversionWizard.t_b2008Target)
                    return true;
                else if (frmConversionWizard.t_b2005Target || frmConversionWizard.t_b2003Target)
                    return false;
                return s_isNet35Installed;
            }
            else if (Instant_VB_CS.Project.ProjFileSchema == Instant_VB_CS.Project.ProjectFileSchema.Schema2008)
                return true;
            return false;
        }
    }

    internal static bool IsNet35Installed
    {
        get
        {
            return s_isNet35Installed;
        }
    }

    /// <summary>
    /// A name ending in "EventHandler" counts without any lookup. Otherwise Members, ReferenceData
    /// and FrameworkData are asked in that order.
    /// </summary>
    internal static bool IsEventHandler(string name)
    {
        if (name.EndsWith("EventHandler"))
            return true;
        else if (Members.IsEventHandler(name))
            return true;
        else if (ReferenceData.EventHandlers.ContainsKey(name))
            return true;
        else if (FrameworkData.EventHandlers.ContainsKey(name))
            return true;
        return false;
    }

    /// <summary>
    /// Local events are checked before field events, then referenced and framework handlers, with
    /// "" when none of them knows the name.
    /// </summary>
    internal static string GetEventHandlerType(string name)
    {
        if (TypeIndex.LocalEvents.ContainsKey(name))
            return TypeIndex.LocalEvents[name].TypeName;
        else if (TypeIndex.FieldEvents.ContainsKey(name))
            return TypeIndex.FieldEvents[name].TypeName;
        else if (ReferenceData.EventHandlers.ContainsKey(name))
            return ReferenceData.EventHandlers[name].ToString();
        else if (FrameworkData.EventHandlers.ContainsKey(name))
            return FrameworkData.EventHandlers[name].ToString();

        return "";
    }

    /// <summary>
    /// Decides whether a line is a C# event subscription. When Constants.New follows +=, with or
    /// without one space, the line passes if the constructed type is a known handler or the name in
    /// the parentheses is a method TypeIndex defines. A bare += is judged by its right-hand side
    /// instead.
    /// </summary>
    internal static bool IsEventAttach(string line)
    {
        if (strings_CS.IndexOfCode(line, "+=", 0) == -1)
            return false;

        int operatorPosition = strings_CS.IndexOfCode(line, "+= " + Constants.New, 0);
        if (operatorPosition == -1)
            operatorPosition = strings_CS.IndexOfCode(line, "+=" + Constants.New, 0);
        if (operatorPosition > -1)
        {
            // handlerName is the root name of the first word after Constants.New, the type being
            // constructed.
            int newPosition = strings_CS.IndexOfWord(line, Constants.New, operatorPosition);

            // get the name of the handler and a guess at its name - not perfect but good enough
            string handlerType = strings_CS.GetFirstWord(line.Substring(newPosition + Constants.New.Length));
            string handlerName = strings_CS.GetRootName(handlerType);

            // if it's not a C#.NET method there may not be parentheses.  Let's get them anyway - but ignore any Of
            int bracket = line.IndexOf("(", operatorPosition + 1);
            if (bracket > -1)
            {
                // what if a generic was passed in - let's strip off any [ Of]
                if (line.Substring(bracket).StartsWith("(Of "))
                {
                    // When the first '(' opens a (Of ...) group, bracket moves to the next '('
                    // after that group, which holds the constructor argument.
                    int ofEnd = strings_CS.FindClosingBracket(line, bracket, strings_CS.inputType.Round);
                    if (ofEnd > -1)
                        bracket = line.IndexOf("(", ofEnd + 1);
                }

                // does it look like the name of one of our handlers?
                if (IsEventHandler(handlerName))
                {
                    return true;
                }
                else
                {
                    // well, does it look like an anonymous method?
                    string methodName = strings_CS.GetBracketContents(line, bracket, strings_CS.inputType.Round);
                    // if it's on this type it'll be called in its event attach method
                    if (TypeIndex.IsMethodDefined(methodName))
                        return true;
                }
            }
        }
        else
        {
            operatorPosition = strings_CS.IndexOfCode(line, "+=", 0);
            if (operatorPosition > -1)
            {
                // Only lines with text after += go on. The right side must then be an AddressOf of
                // an AnonymousMethod name, start with a method TypeIndex knows, or start with
                // Constants.ComListener.
                if ((operatorPosition + 2) < line.Length)
                {
                    string rightSide = line.Substring(operatorPosition + 2).Trim();
                    if (rightSide.StartsWith(Constants.AddressOf + " AnonymousMethod"))  //explicit delegate construction
                        return true;
                    else if (TypeIndex.IsMethodDefined(strings_CS.GetFirstWord(rightSide)))    // defined method - but out of our index.  Check it out
                        return true;
                    else if (strings_CS.StartsWithText(rightSide, Constants.ComListener))    // COM listener - we assume that this is an event
                        // Yes, I know there's a conversion at goload to allow for this
                        // being on the declaration, but the conversion routines are
                        // supposed to be isolated entities that are independent of the
                        // app, and that means we have to have this check
                        return true;
                }
            }
        }

        return false;
    }

    /// <summary>
    /// Mirrors IsEventAttach for -=, except that the bare form has no Constants.ComListener case.
    /// </summary>
    internal static bool IsEventDetach(string line)
    {
        if (strings_CS.IndexOfCode(line, "-=", 0) == -1)
            return false;

        int operatorPosition = strings_CS.IndexOfCode(line, "-= " + Constants.New, 0);
        if (operatorPosition == -1)
            operatorPosition = strings_CS.IndexOfCode(line, "-=" + Constants.New, 0);
        if (operatorPosition > -1)
        {
            int newPosition = strings_CS.IndexOfWord(line, Constants.New, operatorPosition);

            // get the name of the handler and a guess at its name - not perfect but good enough
            string handlerType = strings_CS.GetFirstWord(line.Substring(newPosition + Constants.New.Length));
            string handlerName = strings_CS.GetRootName(handlerType);

            // if it's not a C#.NET method there may not be parentheses.  Let's get them anyway - but ignore any Of
            int bracket = line.IndexOf("(", operatorPosition + 1);
            if (bracket > -1)
            {
                // what if a generic was passed in - let's strip off any [ Of]
                if (line.Substring(bracket).StartsWith("(Of "))
                {
                    int ofEnd = strings_CS.FindClosingBracket(line, bracket, strings_CS.inputType.Round);
                    if (ofEnd > -1)
                        bracket = line.IndexOf("(", ofEnd + 1);
                }

                // does it look like the name of one of our handlers?
                if (IsEventHandler(handlerName))
                {
                    return true;
                }
                else
                {
                    // well, does it look like an anonymous method?
                    string methodName = strings_CS.GetBracketContents(line, bracket, strings_CS.inputType.Round);
                    // if it's on this type it'll be called in its event attach method
                    if (TypeIndex.IsMethodDefined(methodName))
                        return true;
                }
            }
        }
        else
        {
            operatorPosition = strings_CS.IndexOfCode(line, "-=", 0);
            if (operatorPosition > -1)
            {
                if ((operatorPosition + 2) < line.Length)
                {
                    string rightSide = line.Substring(operatorPosition + 2).Trim();
                    if (rightSide.StartsWith(Constants.AddressOf + " AnonymousMethod"))  //explicit delegate construction
                        return true;
                    else if (TypeIndex.IsMethodDefined(strings_CS.GetFirstWord(rightSide)))    // defined method - but out of our index.  Check it out
                        return true;
                }
            }
        }

        return false;
    }

    /// <summary>
    /// Only a trimmed line starting with "using " and a space qualifies. It gives
    /// strings_CS.GetLastWord of the line after trailing semicolons are trimmed; any other line
    /// gives "".
    /// </summary>
    internal static string GetUsingStatement(string line)
    {
        if (line.Trim().StartsWith("using "))
            return strings_CS.GetLastWord(line.TrimEnd(new char[] { ';' }));
        else
            return "";
    }

    /// <summary>
    /// Returns the trimmed name before the first "(" + Constants.Of group. genericArguments keeps
    /// everything from that '(' to the end of the text, so anything after the group stays in it
    /// too.
    /// </summary>
    internal static string SplitGenericArguments(string typeName, out bool isGeneric, out string genericArguments)
    {
        int ofStart = strings_CS.IndexOfCode(typeName, "(" + Constants.Of, 0);
        if (ofStart > -1)
        {
            isGeneric = true;
            genericArguments = typeName.Substring(ofStart).Trim();
            return typeName.Substring(0, ofStart).Trim();
        }
        else
        {
            isGeneric = false;
            genericArguments = "";
            return typeName;
        }
    }

    /// <summary>
    /// Only lines starting with Constants.Var and a space are considered. The text after the first
    /// '=', with trailing semicolons cut, is the creation expression. A generic one gets a trailing
    /// backtick, the marker IsDelegate strips before asking TypeIndex. The variable name is the
    /// text between the Constants.Var word and the '='.
    /// </summary>
    internal static bool IsDelegateAssignment(string line, out string variableName, out string delegateCreation)
    {
        // we need to make sure it's a delegate - make sure name got created in class scope.  We'll assume the kiddy's got this right.
        if (line.Trim().StartsWith(Constants.Var + " "))    // use string instead of int because name may be "delegate int..."
        {
            int equalsPosition = line.IndexOf("=");
            if (equalsPosition > -1)
            {
                string rightSide = line.Substring(equalsPosition + 1).Trim();
                string creation = rightSide.TrimEnd(new char[] { ';' });
                bool isGeneric;
                string genericArguments;
                string typeName = SplitGenericArguments(creation, out isGeneric, out genericArguments);
                if (isGeneric)
                    typeName += "`";  // indicate generic

                if (IsDelegate(typeName))
                {
                    variableName = line.Substring(0, equalsPosition).Trim().Substring(Constants.Var.Length + 1).Trim();
                    delegateCreation = creation;
                    return true;
                }
            }
        }
        variableName = "";
        delegateCreation = "";
        return false;
    }

    /// <summary>
    /// TypeIndex is asked with the backtick marker removed, while ReferenceData and FrameworkData
    /// get it kept. Failing those, a root name of at least three characters shaped as "I", then a
    /// capital, then a non-capital counts: "IComparer" passes, while "IO" and "IXML" do not.
    /// </summary>
    internal static bool IsDelegate(string typeName)
    {
        if (TypeIndex.IsDelegate(typeName.TrimEnd(new char[] { '`' })))
            return true;
        else if (ReferenceData.IsDelegate(typeName))
            return true;
        else if (FrameworkData.IsDelegate(typeName))
            return true;
        else
        {
            string rootName = strings_CS.GetRootName(typeName.TrimEnd(new char[] { '`' }));
            if (rootName.Length > 2 && rootName.StartsWith("I") && char.IsUpper(rootName[1]) && !char.IsUpper(rootName[2]))
                return true;
        }

        return false;
    }

    /// <summary>
    /// Deletes every "(" + Constants.Of + " " group together with its matching ')'. If the group is
    /// followed by anything but a space or '.', a space is inserted first so the text on either
    /// side doesn't run together, and CollapseSpaces then reduces doubled spaces. A group with no
    /// closing bracket stays in place.
    /// </summary>
    internal static void RemoveGenericArguments(ref string text)
    {
        // C# allows formatting like this:  WrapMethod ( sender ... but we're going to control how all this stuff gets put back together so we clear the space here
        int ofStart = -1;
        // The search restarts one past the last group start, and the length check stops it once
        // that index reaches the last character.
        while (ofStart < text.Length - 1 && (ofStart = strings_CS.IndexOfCode(text, "(" + Constants.Of + " ", ofStart + 1)) > -1)
        {
            int ofEnd = strings_CS.FindClosingBracket(text, ofStart, strings_CS.inputType.Round);
            if (ofEnd > -1)
            {
                if (ofEnd + 1 < text.Length)
                {
                    if (text[ofEnd + 1] != ' ' && text[ofEnd + 1] != '.')
                        text = text.Insert(ofEnd + 1, " ");
                }
                text = text.Remove(ofStart, 1 + ofEnd - ofStart);
                strings_CS.CollapseSpaces(ref text);
            }
        }
    }

    /// <summary>
    /// C# keyword types become VB keywords. Unsigned types use VB keywords only when
    /// SupportsUnsignedTypes is true and fully qualified System names otherwise, so "uint[]" can
    /// become "System.UInt32[]". "Assembly" is qualified with System.Reflection, other names pass
    /// through unchanged, and the array suffix is put back in every case.
    /// </summary>
    internal static string GetVBTypeName(string typeName)
    {
        string baseType;
        string arraySuffix;
        TypeParser.SplitArraySuffix(typeName, out baseType, out arraySuffix);
        string vbType;
        switch (baseType)
        {
            case "int":
                vbType = "Integer";
                break;
            case "double":
                vbType = "Double";
                break;
            case "string":
                vbType = "String";
                break;
            case "bool":
                vbType = "Boolean";
                break;
            case "object":
                vbType = "Object";
                break;
            case "short":
                vbType = "Short";
                break;
            case "long":
                vbType = "Long";
                break;
            case "decimal":
                vbType = "Decimal";
                break;
            case "float":
                vbType = "Single";
                break;
            case "char":
                vbType = "Char";
                break;
            case "byte":
                vbType = "Byte";
                break;
            case "sbyte":
                vbType = "SByte";
                break;
            // special case.  We have to do this for some place in the code
            case "ushort":
                if (SupportsUnsignedTypes)
                    vbType = "UShort";
                else
                    vbType = "System.UInt16";
                break;
            case "uint":
                if (SupportsUnsignedTypes)
                    vbType = "UInteger";
                else
                    vbType = "System.UInt32";
                break;
            case "ulong":
                if (SupportsUnsignedTypes)
                    vbType = "ULong";
                else
                    vbType = "System.UInt64";
                break;
            case "Assembly":
                vbType = "System.Reflection.Assembly";
                break;
            default:
                vbType = baseType;
                break;
        }
        return vbType + arraySuffix;
    }

    /// <summary>
    /// "Version", "Culture" and "PublicKeyToken" must all appear, anywhere in the text and with
    /// exact case, for it to count as an assembly display name.
    /// </summary>
    internal static bool IsAssemblyName(string text)
    {
        return text.Contains("Version") && text.Contains("Culture") && text.Contains("PublicKeyToken");
    }

    /// <summary>
    /// Converts a C# parameter list to VB text one part at a time, splitting on commas outside
    /// brackets, and adds each part's framework type name to parameterTypes. parameterCount is the
    /// number of parts. For each part it sets the passing mode, turns attributes into VB form,
    /// places the array brackets and, when addVariables is set, records the name as a local of
    /// memberName on typeName in Members.
    /// </summary>
    internal static string ConvertParameterList(string parameters, bool addVariables, List<string> addedVariables, List<string> parameterTypes, out int parameterCount, string memberName, string typeName, bool isDeclarationOnly, string returnType, bool escapeKeywords)
    {
        string result = "";
        string[] parts = strings_CS.SplitOutsideBrackets(parameters, ',');
        parameterCount = parts.Length;
        for (int i = 0; i < parameterCount; i++)
        {
            string name;
            string genericArguments;
            string type;
            string modifiers;
            bool isVoidPointer;
            ParseParameter(parts[i], out name, out genericArguments, out type, out modifiers, out isVoidPointer);
            if (isVoidPointer)    // void*?
                comment_tag.AddErrorComment(comment_tag.Type.ToDo, "There is no equivalent to the 'void*' type in VB.NET");
            string outAttribute;
            // A Constants.Out modifier not already written as an [Out] attribute becomes
            // Constants.ByRef plus an Out() attribute. The attribute goes inside an existing
            // leading attribute bracket, or into a new bracket in front. Constants.Ref becomes
            // Constants.ByRef, and anything else gets Constants.ByVal appended.
            if (strings_CS.IndexOfWord(modifiers, Constants.Out, 0, false, true) > -1 && !strings_CS.StartsWithText(modifiers, "[Out", true, false) && !strings_CS.StartsWithText(modifiers, "[System.Runtime.InteropServices.Out", true, false))    // out
            {
                strings_CS.ReplaceWord(ref modifiers, Constants.Out, Constants.ByRef, false);
                outAttribute = "System.Runtime.InteropServices.Out()";
                if (modifiers.StartsWith("["))
                    modifiers = modifiers.Insert(1, outAttribute + ", ");
                else
                    modifiers = "[" + outAttribute + "] " + modifiers;
            }
            else if (strings_CS.IndexOfWord(modifiers, Constants.Ref, 0, false, true) > -1)    // ref
                strings_CS.ReplaceWord(ref modifiers, Constants.Ref, Constants.ByRef, false);
            else    // in
                modifiers = (modifiers.Length > 0 ? modifiers + " " : "") + Constants.ByVal;

            // Constants.Params maps to Constants.ParamArray after the passing mode has been set.
            strings_CS.ReplaceWord(ref modifiers, Constants.Params, Constants.ParamArray, false);
            string attributes;
            // Modifiers starting with '[' carry attributes, and TypeParser.ExtractAttributes
            // separates them from the rest.
            if (modifiers.StartsWith("["))
            {
                // appears to be attribute - switch them
                string remainder;
                bool hasAttributes;
                TypeParser.ExtractAttributes(ref modifiers, out attributes, out remainder, out hasAttributes);

                // A "param:" target after the opening '<' is dropped, and the rest of the
                // attribute text is kept.
                if (strings_CS.StartsWithText(attributes.Replace(" ", ""), "<param:", true, false))
                    attributes = "<" + attributes.Substring(attributes.IndexOf(":") + 1).Trim();

                // A bare Optional or Optional() is fully qualified. The parts are then rejoined
                // with ", " and wrapped in angle brackets again.
                if (attributes.IndexOf("Optional") > -1)
                {
                    string[] attributeParts = strings_CS.SplitOutsideBrackets(attributes.TrimStart(new char[] { '<' }).TrimEnd(new char[] { '>' }), ',');
                    for (int j = 0; j < attributeParts.Length; j++)
                    {
                        if (attributeParts[j].Trim() == "Optional")
                            attributeParts[j] = "System.Runtime.InteropServices.Optional";
                        else if (attributeParts[j].Trim() == "Optional()")
                            attributeParts[j] = "System.Runtime.InteropServices.Optional()";

                        if (j == 0)
                            attributes = attributeParts[j].Trim();
                        else
                            attributes += ", "+ attributeParts[j].Trim();
                    }

                        attributes = "<" + attributes + ">"; 
                }

                // The attribute text is placed in front of the modifiers that ExtractAttributes
                // left.
                modifiers = attributes + " " + modifiers;
            }

            // The backtick marks a generic parameter type for later routines, the same marker
            // IsDelegateAssignment and IsDelegate use.
            parameterTypes.Add(GetFrameworkTypeName(type) + (genericArguments.Length > 0 ? "`" : ""));    // let other routines know that this is generic

            // With escapeKeywords set, a name that is a VB keyword in any case gets an "@" prefix.
            if (escapeKeywords && IsVBKeyword(name))
                name = "@" + name;

            string vbType = GetVBTypeName(type);
            int bracketPosition = vbType.IndexOf("[");
            string parameter;
            if (bracketPosition > -1)
            {
                string arrayBrackets = vbType.Substring(bracketPosition);
                string elementType = vbType.Substring(0, bracketPosition);
                // Array brackets go after the element type or after the name, depending on
                // frmConversionWizard.t_bArraySpecifierAfterType. "int[] values" gives "values As Integer[]" or
                // "values[] As Integer".
                if (frmConversionWizard.t_bArraySpecifierAfterType)
                    parameter = modifiers + " " + name + " " + Constants.VbAs + " " + elementType + genericArguments + arrayBrackets;
                else
                    parameter = modifiers + " " + name + arrayBrackets + " " + Constants.VbAs + " " + elementType + genericArguments;
            }
            else
                parameter = modifiers + " " + name + " " + Constants.VbAs + " " + vbType + genericArguments;

            if (i == 0)
                result = parameter;
            else
                result = result + ", " + parameter;

            // A name is added to addedVariables only when Members.AddVariable reports that it
            // added it, so the caller's list holds only names this call created.
            if (addVariables)
            {
                bool added;
                Members.AddVariable(name, Members.VariableScope.Local, memberName, vbType, true, 0, false, false, genericArguments.Length > 0, true, out added, typeName, !isDeclarationOnly && returnType != Constants.Void);
                if (added)
                    addedVariables.Add(name);
            }
        }

        return result;
    }

    /// <summary>
    /// Exact short names only, so "System.Collections.ArrayList" returns false.
    /// </summary>
    internal static bool IsNonGenericCollection(string typeName)
    {
        if (
            typeName == "ArrayList" ||
            typeName == "Hashtable" ||
            typeName == "Queue" ||
            typeName == "Stack" ||
            typeName == "StringCollection"
           )
            return true;
        return false;
    }

    /// <summary>
    /// Looks for name in the imports of the current namespace and then of each enclosing one,
    /// dropping the last dotted segment each time: "A.B.C", then "A.B", then "A". The empty key is
    /// checked only when the current namespace is itself empty.
    /// </summary>
    internal static bool IsImported(string name, Dictionary<string, List<string>> importsByNamespace)
    {
        string currentNamespace = Context.currentNamespace;
        bool searching = true;
        do
        {
            if (importsByNamespace.ContainsKey(currentNamespace) && importsByNamespace[currentNamespace].Contains(name))
                return true;
            int dot = currentNamespace.LastIndexOf(".");
            if (dot > -1)
                currentNamespace = currentNamespace.Substring(0, dot);
            else
                searching = false;
        }
        while (searching);

        return false;
    }

    /// <summary>
    /// Returns the index of the '&gt;' that matches the '&lt;' at start, or -1 if start is out of
    /// range, is not '&lt;', has no match, or encloses characters IsValidGenericText rejects. With
    /// start 4, "List&lt;int&gt;" gives 8, while "a &lt; b &amp;&amp; c &gt; d" gives -1 because of
    /// the '&amp;'.
    /// </summary>
    internal static int FindGenericEnd(string text, int start)
    {
        if (start < 0 || start >= text.Length)
            return -1;

        if (text[start] != '<')
            return -1;

        int end = strings_CS.FindClosingBracket(text, start, strings_CS.inputType.Angle);
        if (end == -1)
            return -1;

        string generic = text.Substring(start, 1 + end - start);

        if (IsValidGenericText(generic))
            return end;
        else
            return -1;
    }

    /// <summary>
    /// Mirror of FindGenericEnd, scanning back from a '&gt;' at end. end must be at least 1,
    /// because a '&lt;' has to come before it.
    /// </summary>
    internal static int FindGenericStart(string text, int end)
    {
        if (end < 1 || end >= text.Length)
            return -1;

        if (text[end] != '>')
            return -1;

        int start = strings_CS.FindOpeningBracket(text, end, strings_CS.inputType.Angle);
        if (start == -1)
            return -1;

        string generic = text.Substring(start, 1 + end - start);

        if (IsValidGenericText(generic))
            return start;
        else
            return -1;
    }

    /// <summary>
    /// Allows only white space, letters, digits, '_', angle brackets, '.', ',' and round and square
    /// brackets. Comparisons joined by logical operators, arithmetic or quoted literals are
    /// therefore rejected.
    /// </summary>
    private static bool IsValidGenericText(string text)
    {
        // we're looking for something C# can consume
        for (int i = 0; i < text.Length; i++)
        {
            if ((!char.IsWhiteSpace(text[i])) && !(char.IsLetterOrDigit(text[i]) || text[i] == '_' || text[i] == '<' || text[i] == '>' || text[i] == '.' || text[i] == ',' || text[i] == '(' || text[i] == ')' || text[i] == '[' || text[i] == ']'))
                return false;
        }

        return true;
    }
}
