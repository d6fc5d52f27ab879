/// <summary>
/// Maps each value of the nested Sample enum to a fixed block of C# source text, which
/// GetSourceAndTarget passes back through its ref parameter sSource. The dispatcher keeps no state:
/// each call runs one switch and assigns the string built by the matching private static method, so
/// calls can come in any order and can repeat. Each non-empty text joins its lines with "\r\n" and
/// has no line break after its last line. Several texts carry their own comments about how a
/// construct will convert. The class is never instantiated, so all access goes through the static
/// dispatcher.
/// </summary>
internal class Samples
{

    /// <summary>
    /// The private constructor blocks creation from outside, since every other member is static.
    /// </summary>
    private Samples()
    {
    }

    /// <summary>
    /// Each member has an explicit value, so moving these lines does not change the numbers;
    /// Inheritance = 13, for example, sits between FracturedLines and GenericClasses. The values
    /// run from 0 to 51 with no gaps.
    /// </summary>
    internal enum Sample
    {
        APIFunctions = 0,
        Arrays = 1,
        Attributes = 2,
        Blocks = 3,
        Casting = 4,
        Comments = 5,
        CompoundLines = 6,
        ConditionalCompilation = 7,
        ConditionalOperator = 8,
        Enums = 9,
        EventsAndDelegates = 10,
        ForLoops = 11,
        FracturedLines = 12,
        Inheritance = 13,
        GenericClasses = 14,
        GenericMethods = 15,
        HiddenArrays = 16,
        HiddenAssignmentsWithinExpressions = 17,
        HiddenCasting = 18,
        HiddenConditionalCompilation = 19,
        HiddenConditionalToIfElse = 20,
        HiddenConditionalToIIf = 21,
        HiddenCSharpThreeTest = 22,
        HiddenDefaultAccessModifiersOnTypes = 23,
        HiddenEnums = 24,
        HiddenEventsAndDelegates = 25,
        HiddenGeneric = 26,
        HiddenInterfaces = 27,
        HiddenLogical = 28,
        HiddenLoops = 29,
        HiddenMisc = 30,
        HiddenOO = 31,
        HiddenOverloads = 32,
        HiddenStringLiterals = 33,
        HiddenSwitch = 34,
        HiddenUnsafeCode = 35,
        HiddenUnsignedTypes = 36,
        Interfaces = 37,
        LogicalExpressions = 38,
        MethodHeaders = 39,
        NestedClasses = 40,
        NullableTypes = 41,
        OperatorOverloading = 42,
        Properties = 43,
        ReferenceTypeComparisons = 44,
        StringLiterals = 45,
        Structures = 46,
        Switch = 47,
        TryCatchFinally = 48,
        VariableDeclarations = 49,
        WhileLoops = 50,
        /// <summary>
        /// EOF has no case in GetSourceAndTarget, so passing it leaves sSource exactly as the
        /// caller supplied it.
        /// </summary>
        EOF = 51
    }

    /// <summary>
    /// The switch has no default branch. A member with no case, such as EOF, or an integer cast to
    /// Sample outside 0 to 51 runs no branch and leaves sSource at its incoming value. A matching
    /// case replaces sSource outright and appends nothing. Because both parameters are ref, callers
    /// must pass variables that are already initialized.
    /// </summary>
    internal static void GetSourceAndTarget(Sample eSample, ref string sSource, ref string sTarget)
    {
        // The case labels follow their own order, with Inheritance placed after
        // HiddenUnsignedTypes. A switch matches by value, so moving a case changes nothing, but
        // each value may appear only once.
        switch (eSample)
        {
            // Every case assigns and then breaks; C# forbids falling from one non-empty section
            // into the next, so a case without its break would not compile.
            case Sample.APIFunctions:
                sSource = APIFunctionsSource();
                break;
            case Sample.Arrays:
                sSource = ArraysSource();
                break;
            case Sample.Attributes:
                sSource = AttributesSource();
                break;
            case Sample.Blocks:
                sSource = BlocksSource();
                break;
            case Sample.Casting:
                sSource = CastingSource();
                break;
            case Sample.Comments:
                sSource = CommentsSource();
                break;
            case Sample.CompoundLines:
                sSource = CompoundLinesSource();
                break;
            case Sample.ConditionalCompilation:
                sSource = ConditionalCompilationSource();
                break;
            case Sample.ConditionalOperator:
                sSource = ConditionalOperatorSource();
                break;
            case Sample.Enums:
                sSource = EnumsSource();
                break;
            case Sample.EventsAndDelegates:
                sSource = EventsAndDelegatesSource();
                break;
            case Sample.ForLoops:
                sSource = ForLoopsSource();
                break;
            case Sample.FracturedLines:
                sSource = FracturedLinesSource();
                break;
            case Sample.GenericClasses:
                sSource = GenericClassesSource();
                break;
            case Sample.GenericMethods:
                sSource = GenericMethodsSource();
                break;
            case Sample.HiddenArrays:
                sSource = HiddenArraysSource();
                break;
            case Sample.HiddenAssignmentsWithinExpressions:
                sSource = HiddenAssignmentsWithinExpressionsSource();
                break;
            case Sample.HiddenCasting:
                sSource = HiddenCastingSource();
                break;
            case Sample.HiddenConditionalCompilation:
                sSource = HiddenConditionalCompilationSource();
                break;
            case Sample.HiddenConditionalToIfElse:
                sSource = HiddenConditionalToIfElseSource();
                break;
            case Sample.HiddenConditionalToIIf:
                sSource = HiddenConditionalToIIfSource();
                break;
            // The HiddenCSharpThreeTest label calls HiddenCSharpThreeSource, whose name drops the
            // Test suffix, so search by the method name when tracing this case.
            case Sample.HiddenCSharpThreeTest:
                sSource = HiddenCSharpThreeSource();
                break;
            case Sample.HiddenDefaultAccessModifiersOnTypes:
                sSource = HiddenDefaultAccessModifiersOnTypesSource();
                break;
            case Sample.HiddenEnums:
                sSource = HiddenEnumsSource();
                break;
            case Sample.HiddenEventsAndDelegates:
                sSource = HiddenEventsAndDelegatesSource();
                break;
            case Sample.HiddenGeneric:
                sSource = HiddenGenericSource();
                break;
            case Sample.HiddenInterfaces:
                sSource = HiddenInterfacesSource();
                break;
            case Sample.HiddenLogical:
                sSource = HiddenLogicalSource();
                break;
            case Sample.HiddenLoops:
                sSource = HiddenLoopsSource();
                break;
            case Sample.HiddenMisc:
                sSource = HiddenMiscSource();
                break;
            case Sample.HiddenOO:
                sSource = HiddenOOSource();
                break;
            case Sample.HiddenOverloads:
                sSource = HiddenOverloadsSource();
                break;
            case Sample.HiddenStringLiterals:
                sSource = HiddenStringLiteralsSource();
                break;
            case Sample.HiddenSwitch:
                sSource = HiddenSwitchSource();
                break;
            case Sample.HiddenUnsafeCode:
                sSource = HiddenUnsafeCodeSource();
                break;
            case Sample.HiddenUnsignedTypes:
                sSource = HiddenUnsignedTypesSource();
                break;
            case Sample.Inheritance:
                sSource = InheritanceSource();
                break;
            case Sample.Interfaces:
                sSource = InterfacesSource();
                break;
            case Sample.LogicalExpressions:
                sSource = LogicalExpressionsSource();
                break;
            case Sample.MethodHeaders:
                sSource = MethodHeadersSource();
                break;
            case Sample.NestedClasses:
                sSource = NestedClassesSource();
                break;
            case Sample.NullableTypes:
                sSource = NullableTypesSource();
                break;
            case Sample.OperatorOverloading:
                sSource = OperatorOverloadingSource();
                break;
            case Sample.Properties:
                sSource = PropertiesSource();
                break;
            case Sample.ReferenceTypeComparisons:
                sSource = ReferenceTypeComparisonsSource();
                break;
            case Sample.StringLiterals:
                sSource = StringLiteralsSource();
                break;
            case Sample.Structures:
                sSource = StructuresSource();
                break;
            case Sample.Switch:
                sSource = SwitchSource();
                break;
            case Sample.TryCatchFinally:
                sSource = TryCatchFinallySource();
                break;
            case Sample.VariableDeclarations:
                sSource = VariableDeclarationsSource();
                break;
            case Sample.WhileLoops:
                sSource = WhileLoopsSource();
                break;
        }
    }


    private static string BlocksSource()
    {

        return
"";

    }

    private static string HiddenUnsafeCodeSource()
    {

        return
"";

    }

    private static string HiddenUnsignedTypesSource()
    {

        return
"";

    }

    private static string HiddenEnumsSource()
    {

        return
"";

    }

    private static string HiddenInterfacesSource()
    {

        return
"";

    }

    private static string HiddenLoopsSource()
    {

        return
"";

    }

    private static string ReferenceTypeComparisonsSource()
    {

        return
"";

    }

    private static string HiddenGenericSource()
    {

        return
"";

    }

    private static string MethodHeadersSource()
    {

        return
"";

    }

    private static string StructuresSource()
    {

        return
"";

    }

    private static string HiddenEventsAndDelegatesSource()
    {

        return
"";

    }

    private static string HiddenSwitchSource()
    {

        return
"";

    }

    private static string HiddenStringLiteralsSource()
    {

        return
"";

    }

    private static string HiddenOverloadsSource()
    {

        return
"";

    }

    private static string HiddenConditionalToIfElseSource()
    {

        return
"";

    }

    private static string HiddenConditionalToIIfSource()
    {

        return
"";

    }

    private static string HiddenCSharpThreeSource()
    {

        return
"";

    }

    private static string HiddenArraysSource()
    {

        return
"";

    }

    private static string HiddenAssignmentsWithinExpressionsSource()
    {

        return
"";

    }

    private static string HiddenCastingSource()
    {

        return
"";

    }

    private static string HiddenDefaultAccessModifiersOnTypesSource()
    {

        return
"";

    }

    private static string HiddenConditionalCompilationSource()
    {

        return
"";

    }

    private static string HiddenOOSource()
    {

        return
"";

    }

    /// <summary>
    /// Uses each conditional-compilation directive once: a #define, an #if/#elif/#else/#endif group
    /// whose branches are all empty, and a #region pair. The text holds no ordinary code, so only
    /// directive lines are exercised.
    /// </summary>
    private static string ConditionalCompilationSource()
    {

        return
"#define TEST1\r\n" +
"\r\n" +
"#if x\r\n" +
"\r\n" +
"#elif y\r\n" +
"\r\n" +
"#else\r\n" +
"\r\n" +
"#endif\r\n" +
"\r\n" +
"#region aaa\r\n" +
"\r\n" +
"#endregion";

    }

    /// <summary>
    /// Declares five locals on two multi-variable lines, then makes three ternary assignments; the
    /// second nests a ternary inside the true branch, and the third repeats the first. With the
    /// given values b1 is false, so every assignment takes its false branch: s1 gets s3 in the
    /// first and third lines and s4 in the second.
    /// </summary>
    private static string ConditionalOperatorSource()
    {

        return
"public void ConditionalTest()\r\n" +
"{\r\n" +
"  string s1 = null, s2 = null, s3 = null, s4 = null;\r\n" +
"  bool b1 = false, b2 = false;\r\n" +
"  s1 = b1 ? s2 : s3;\r\n" +
"  s1 = b1 ? (b2 ? s2 : s3) : s4;\r\n" +
"  s1 = b1 ? s2 : s3;\r\n" +
"}";

    }

    /// <summary>
    /// The first enum has an explicit underlying type of short and sets only its first member to 0,
    /// so BTab through ETab take 1 to 4. The second fits on one line and gives no values, so
    /// EditMode is 0, NewMode is 1 and CopyMode is 2.
    /// </summary>
    private static string EnumsSource()
    {

        return
"public enum TabSequence: short\r\n" +
"{\r\n" +
"\tATab = 0,\r\n" +
"\tBTab,\r\n" +
"\tCTab,\r\n" +
"\tDTab,\r\n" +
"\tETab\r\n" +
"}\r\n" +
"\r\n" +
"public enum FormMode: int {EditMode, NewMode, CopyMode}";

    }

    /// <summary>
    /// Mixes the short-circuit || and &amp;&amp; with the non-short-circuit |, &amp;, ^ and unary
    /// !, plus null comparisons. The fourth test depends on C# precedence: == binds first, then
    /// &amp;, then ^, then |, giving (o1 == null) | ((!(true &amp; false)) ^ b1). With b1 false,
    /// !(false) is true and true ^ false is true, so the condition holds whatever o1 is.
    /// </summary>
    private static string LogicalExpressionsSource()
    {

        return
"private void Testing()\r\n" +
"{\r\n" +
"\tbool b1 = false;\r\n" +
"\tbool b2 = false;\r\n" +
"\tobject o1 = null;\r\n" +
"\tobject o2 = null;\r\n" +
"\r\n" +
"\tif (b1 || b2)\r\n" +
"\t{\r\n" +
"\t}\r\n" +
"\tif (b1 && b2)\r\n" +
"\t{\r\n" +
"\t}\r\n" +
"\r\n" +
"\tif (o1 != null)\r\n" +
"\t{\r\n" +
"\t}\r\n" +
"\tif (o1 == null | ! (true & false) ^ b1)\r\n" +
"\t{\r\n" +
"\t}\r\n" +
"\tif (o1 != null | o2 != null)\r\n" +
"\t{\r\n" +
"\t}\r\n" +
"}";

    }

    /// <summary>
    /// Eight generic class headers cover the constraint forms: no constraint, one base type, a
    /// constraint on only the first of two parameters, new() alone, two bases, separate where
    /// clauses for each parameter, two parameters with no constraint, and a base combined with
    /// new(). GenericInstantiator then uses closed types in one field with an initializer and one
    /// without.
    /// </summary>
    private static string GenericClassesSource()
    {

        return
"public class GenericServer1 <SomeType>\r\n" +
"{\r\n" +
"}\r\n" +
"public class GenericServer2 <SomeType> where SomeType: SomeBase\r\n" +
"{\r\n" +
"}\r\n" +
"public class GenericServer3 <SomeType, SomeOtherType> where SomeType: SomeBase\r\n" +
"{\r\n" +
"}\r\n" +
"public class GenericServer4 <SomeType> where SomeType: new()\r\n" +
"{\r\n" +
"}\r\n" +
"public class GenericServer5 <SomeType> where SomeType: Base1, Base2\r\n" +
"{\r\n" +
"}\r\n" +
"public class GenericServer6 <SomeType, SomeOtherType> where SomeType: Base1, Base2 where SomeOtherType: new()\r\n" +
"{\r\n" +
"}\r\n" +
"public class GenericServer7 <SomeType, SomeOtherType>\r\n" +
"{\r\n" +
"}\r\n" +
"public class GenericServer8 <SomeType, SomeOtherType> where SomeType: Base1, Base2 where SomeOtherType: Base3, new()\r\n" +
"{\r\n" +
"}\r\n" +
"\r\n" +
"public class GenericInstantiator\r\n" +
"{\r\n" +
"  private GenericServer1<short> GenericVariable1 = new GenericServer1<short>();\r\n" +
"  private GenericServer2<TypeInheritingSomeBase> GenericVariable2;\r\n" +
"}";

    }

    /// <summary>
    /// Two overloads of the static generic Compare differ only in the number of type parameters,
    /// one with T and one with T1 and T2. Each returns 0, -1 or 1 through an if/else-if/else chain
    /// on Ordinal. TestCompare calls both with explicit type arguments, and the second call passes
    /// a DateTime.Parse result whose string argument is written with escaped quotes in this host
    /// literal.
    /// </summary>
    private static string GenericMethodsSource()
    {

        return
"public class Comparer\r\n" +
"{\r\n" +
"\tpublic static short Compare<T>(T Arg1, T Arg2)\r\n" +
"\t{\r\n" +
"\t\tif (Arg1.Ordinal == Arg2.Ordinal)\r\n" +
"\t\t{\r\n" +
"\t\t\treturn 0;\r\n" +
"\t\t}\r\n" +
"\t\telse if (Arg1.Ordinal < Arg2.Ordinal)\r\n" +
"\t\t{\r\n" +
"\t\t\treturn -1;\r\n" +
"\t\t}\r\n" +
"\t\telse\r\n" +
"\t\t{\r\n" +
"\t\t\treturn 1;\r\n" +
"\t\t}\r\n" +
"\t}\r\n" +
"\tpublic static short Compare<T1, T2>(T1 Arg1, T2 Arg2)\r\n" +
"\t{\r\n" +
"\t\tif (Arg1.Ordinal == Arg2.Ordinal)\r\n" +
"\t\t{\r\n" +
"\t\t\treturn 0;\r\n" +
"\t\t}\r\n" +
"\t\telse if (Arg1.Ordinal < Arg2.Ordinal)\r\n" +
"\t\t{\r\n" +
"\t\t\treturn -1;\r\n" +
"\t\t}\r\n" +
"\t\telse\r\n" +
"\t\t{\r\n" +
"\t\t\treturn 1;\r\n" +
"\t\t}\r\n" +
"\t}\r\n" +
"}\r\n" +
"\r\n" +
"public class TestCompare\r\n" +
"{\r\n" +
"\tpublic void Test()\r\n" +
"\t{\r\n" +
"\t\tshort X = 0;\r\n" +
"\t\tX = Comparer.Compare<int>(10, 20);\r\n" +
"\t\tX = Comparer.Compare<int, System.DateTime>(10, DateTime.Parse(\"1/1/2005\"));\r\n" +
"\t}\r\n" +
"}";

    }

    /// <summary>
    /// The four casts reach further each time: a bare name, a parenthesized name, a member access,
    /// and a chain of call, index and member access. Member access, calls and indexing bind tighter
    /// than a cast, so (int)z.d()[3].e casts the final e value, not z.
    /// </summary>
    private static string CastingSource()
    {

        return
"void SampleCasts()\r\n" +
"{\r\n" +
"\tint i1 = (int)z;\r\n" +
"\tint i2 = (int)(z);\r\n" +
"\tint i3 = (int)z.d;\r\n" +
"\tint i4 = (int)z.d()[3].e;\r\n" +
"}";

    }

    /// <summary>
    /// The ten fields v1 to v10 combine access modifiers with readonly, static and const, and some
    /// have no access modifier at all. The method then declares locals: initialized and
    /// uninitialized ones, an as conversion, a local const, and two multi-variable lines, one
    /// without initializers and one with them.
    /// </summary>
    private static string VariableDeclarationsSource()
    {

        return
"private int v1;\r\n" +
"private int v2 = 1;\r\n" +
"private readonly int v3;\r\n" +
"private static int v4;\r\n" +
"protected internal readonly int v5;\r\n" +
"int v6;\r\n" +
"readonly int v7;\r\n" +
"public int v8;\r\n" +
"\r\n" +
"public const int v9 = 2;\r\n" +
"const int v10 = 3;\r\n" +
"\r\n" +
"public void TestLocalVariables()\r\n" +
"{\r\n" +
"\tint v11 = 1;\r\n" +
"\tint v12;\r\n" +
"\r\n" +
"\t//conversion of the C# 'as' keyword:\r\n" +
"\tint v13 = z as int;\r\n" +
"\r\n" +
"\tconst int v14 = 2;\r\n" +
"\r\n" +
"\t//multi-variable declarations:\r\n" +
"\tint v15, v16;\r\n" +
"\tint v17 = 1, v18 = 2;\r\n" +
"}";

    }

    /// <summary>
    /// Fields x1 to x12 and locals x13 to x24 match one for one: each local xN has the same type
    /// and initializer as field x(N-12), so the same array forms appear with and without modifiers.
    /// For example, x20 and x8 both create new short[2] {1,2}. The forms cover single and
    /// rectangular ranks, a jagged int[2][], sizes given by a name or a number, and initializers
    /// written with new, without a size, and without new.
    /// </summary>
    private static string ArraysSource()
    {

        return
"internal class TestArrays\r\n" +
"{\r\n" +
"\tint[] x1;\r\n" +
"\tprivate z[] x2;\r\n" +
"\tprivate z[,] x3;\r\n" +
"\tprivate z[] x4 = new z[e];\r\n" +
"\tprivate int[,] x5 = new int[2,3];\r\n" +
"\tprivate int[][] x6 = new int[2][];\r\n" +
"\tinternal short[] x7 = new short[2];\r\n" +
"\tinternal short[] x8 = new short[2] {1,2};\r\n" +
"\tinternal short[] x9 = new short[] {1,2};\r\n" +
"\tinternal short[] x10 = {1,2};\r\n" +
"\tprotected internal short[,] x11 = new short[2,2] {{1,2}, {3,4}};\r\n" +
"\tprotected internal short[,] x12 = {{1,2}, {3,4}};\r\n" +
"\r\n" +
"\tprivate void TestLocalArrays()\r\n" +
"\t{\r\n" +
"\t\tint[] x13;\r\n" +
"\t\tz[] x14;\r\n" +
"\t\tz[,] x15;\r\n" +
"\t\tz[] x16 = new z[e];\r\n" +
"\t\tint[,] x17 = new int[2,3];\r\n" +
"\t\tint[][] x18 = new int[2][];\r\n" +
"\t\tshort[] x19 = new short[2];\r\n" +
"\t\tshort[] x20 = new short[2] {1,2};\r\n" +
"\t\tshort[] x21 = new short[] {1,2};\r\n" +
"\t\tshort[] x22 = {1,2};\r\n" +
"\t\tshort[,] x23 = new short[2,2] {{1,2}, {3,4}};\r\n" +
"\t\tshort[,] x24 = {{1,2}, {3,4}};\r\n" +
"\t}\r\n" +
"}";

    }

    /// <summary>
    /// The host literal escapes every backslash and quote a second time, so the returned text holds
    /// ordinary C# escapes. For example, the host text \"\\\\\" becomes "\\" in the result, a C#
    /// literal holding one backslash. Likewise '\\'' becomes '\'', a single-quote character.
    /// </summary>
    private static string StringLiteralsSource()
    {

        return
"void test()\r\n" +
"{\r\n" +
"\t//string literals with control chars:\r\n" +
"\tstring x = \"test\\\\test\" + \"\\\\\";\r\n" +
"\tx = \"\\r\\n\";\r\n" +
"\tx = \"\\\\\";\r\n" +
"\tx = \"abc\\rdef\";\r\n" +
"\r\n" +
"\t//character literals, with\r\n" +
"\t//and without control chars:\r\n" +
"\tchar y = 'd';\r\n" +
"\ty = '\\'';\r\n" +
"\ty = '\\\"';\r\n" +
"\ty = '\"';\r\n" +
"\ty = '\\\\';\r\n" +
"\r\n" +
"\t//assign the string \"\" to Test1:\r\n" +
"\tstring Test1 = \"\\\"\\\"\";\r\n" +
"\r\n" +
"\t//assign b \"a\" to Test2:\r\n" +
"\tstring Test2 = \"b \\\"a\\\"\";\r\n" +
"\r\n" +
"\t//assign \"a\" b to Test3:\r\n" +
"\tstring Test3 = \"\\\"a\\\" b\";\r\n" +
"}";

    }

    /// <summary>
    /// Four classes cover raising an event by calling it like a method, declaring delegate types
    /// and the events that use them, and attaching handlers with += new Handler(...), once with
    /// this. and once without. They also cover removing a handler with -= and passing or storing
    /// delegate instances. PageRefresh and PageRefreshAlt are both declared with
    /// PageRefreshEventHandler, the type that matches z2's signature.
    /// </summary>
    private static string EventsAndDelegatesSource()
    {

        return
"public class TestEventRaising\r\n" +
"{\r\n" +
"\tprivate event x y;\r\n" +
"\tpublic void testsub()\r\n" +
"\t{\r\n" +
"\t\ty();\r\n" +
"\t}\r\n" +
"}\r\n" +
"\r\n" +
"public class DelegateServer\r\n" +
"{\r\n" +
"\tpublic delegate void DoubleClickEventHandler(object sender, System.EventArgs e);\r\n" +
"\tpublic event DoubleClickEventHandler DoubleClick;\r\n" +
"\tpublic delegate void PageRefreshEventHandler(object sender, System.EventArgs e);\r\n" +
"\tpublic event PageRefreshEventHandler PageRefresh;\r\n" +
"\tpublic event PageRefreshEventHandler PageRefreshAlt;\r\n" +
"}\r\n" +
"\r\n" +
"public class DelegateClient\r\n" +
"{\r\n" +
"\tprivate DelegateServer x;\r\n" +
"\r\n" +
"\tprivate void InitializeComponent()\r\n" +
"\t{\r\n" +
"\t\tx.DoubleClick += new DelegateServer.DoubleClickEventHandler(this.z1);\r\n" +
"\t\t//z2 will handle two events:\r\n" +
"\t\tx.PageRefresh += new DelegateServer.PageRefreshEventHandler(z2);\r\n" +
"\t\tx.PageRefreshAlt += new DelegateServer.PageRefreshEventHandler(z2);\r\n" +
"\t}\r\n" +
"\r\n" +
"\tpublic void z1(object sender, System.EventArgs e)\r\n" +
"\t{\r\n" +
"\t}\r\n" +
"\tpublic void z2(object sender, System.EventArgs e)\r\n" +
"\t{\r\n" +
"\t}\r\n" +
"\tpublic void z3()\r\n" +
"\t{\r\n" +
"\t\t//add a handler dynamically:\r\n" +
"\t\tx.SomeEvent += new EventHandler(SomeMethod);\r\n" +
"\t\t//then remove it:\r\n" +
"\t\tx.SomeEvent -= new EventHandler(SomeMethod);\r\n" +
"\t}\r\n" +
"}\r\n" +
"\r\n" +
"public class CreatingAndPassingDelegates\r\n" +
"{\r\n" +
"\tpublic delegate string TestDelegate(int y);\r\n" +
"\r\n" +
"\tprivate void abc(TestDelegate td)\r\n" +
"\t{\r\n" +
"\t}\r\n" +
"\r\n" +
"\tprivate void xyz()\r\n" +
"\t{\r\n" +
"\t\tabc(new TestDelegate(SomeMethod));\r\n" +
"\r\n" +
"\t\tTestDelegate z1 = null;\r\n" +
"\t\tz1 = new TestDelegate(SomeMethod);\r\n" +
"\r\n" +
"\t\tTestDelegate z2 = new TestDelegate(SomeOtherMethod);\r\n" +
"\t}\r\n" +
"}";

    }

    /// <summary>
    /// The six extern declarations A to F each carry a DllImport attribute with a library name, an
    /// EntryPoint, ExactSpelling, CharSet and SetLastError, with CharSet varying among Ansi, Auto
    /// and Unicode. Return types include int, void and int[], and parameters include ref and
    /// by-value strings. Test shows a call that passes ref arguments.
    /// </summary>
    private static string APIFunctionsSource()
    {

        return
"[System.Runtime.InteropServices.DllImport(\"kernel32\", EntryPoint=\"AA\", ExactSpelling=false, CharSet=System.Runtime.InteropServices.CharSet.Ansi, SetLastError=true)]\r\n" +
"private static extern int A(ref string x, ref string y, ref string z);\r\n" +
"\r\n" +
"[System.Runtime.InteropServices.DllImport(\"kernel32\", EntryPoint=\"BB\", ExactSpelling=false, CharSet=System.Runtime.InteropServices.CharSet.Auto, SetLastError=true)]\r\n" +
"private static extern int B(string lpApplicationName, string lpKeyName, string lpString, string lpFileName);\r\n" +
"\r\n" +
"[System.Runtime.InteropServices.DllImport(\"kernel32\", EntryPoint=\"CC\", ExactSpelling=false, CharSet=System.Runtime.InteropServices.CharSet.Ansi, SetLastError=true)]\r\n" +
"private static extern void C(string lpApplicationName, string lpKeyName, string lpString, string lpFileName);\r\n" +
"\r\n" +
"[System.Runtime.InteropServices.DllImport(\"kernel32\", EntryPoint=\"DD\", ExactSpelling=false, CharSet=System.Runtime.InteropServices.CharSet.Unicode, SetLastError=true)]\r\n" +
"private static extern void D(string lpApplicationName, string lpKeyName, string lpString, string lpFileName);\r\n" +
"\r\n" +
"[System.Runtime.InteropServices.DllImport(\"kernel32\", EntryPoint=\"E\", ExactSpelling=false, CharSet=System.Runtime.InteropServices.CharSet.Ansi, SetLastError=true)]\r\n" +
"private static extern int E(string lpApplicationName, string lpKeyName, string lpString, string lpFileName);\r\n" +
"\r\n" +
"[System.Runtime.InteropServices.DllImport(\"kernel32\", EntryPoint=\"F\", ExactSpelling=false, CharSet=System.Runtime.InteropServices.CharSet.Ansi, SetLastError=true)]\r\n" +
"public static extern int[] F(string lpApplicationName, string lpKeyName, string lpString, string lpFileName);\r\n" +
"\r\n" +
"public int Test()\r\n" +
"{\r\n" +
"  return A(ref x, ref y, ref z);\r\n" +
"}";

    }

    /// <summary>
    /// Attributes appear on a class and on a field on the same line as the declaration, on methods
    /// both inline and on the line above, with a return: target, and on a parameter. Some attribute
    /// names have empty parentheses, while ReturnAttribute and xyz do not.
    /// </summary>
    private static string AttributesSource()
    {

        return
"[Serializable()]public abstract class CoreObject\r\n" +
"{\r\n" +
"\r\n" +
"  [NonSerialized()]private int miTestInt;\r\n" +
"\r\n" +
"  [System.Diagnostics.DebuggerHidden()] public void Mask1()\r\n" +
"  {\r\n" +
"  }\r\n" +
"\r\n" +
"  [Obsolete()]\r\n" +
"  public void Mask2()\r\n" +
"  {\r\n" +
"  }\r\n" +
"\r\n" +
"  [return: ReturnAttribute]\r\n" +
"  public int TestReturnValueAttribute()\r\n" +
"  {\r\n" +
"\treturn 0;\r\n" +
"  }\r\n" +
"\r\n" +
"  public void TestParameterAttribute([xyz] int x)\r\n" +
"  {\r\n" +
"  }\r\n" +
"\r\n" +
"}";

    }

    /// <summary>
    /// An interface nested inside a class declares one event, one method, one function and one
    /// read-only property. UseInterface implements it through the qualified name
    /// ProvidesInterface.TestInterface, with public members of matching signatures.
    /// </summary>
    private static string InterfacesSource()
    {

        return
"public class ProvidesInterface\r\n" +
"{\r\n" +
"\tpublic interface TestInterface\r\n" +
"\t{\r\n" +
"\t\tevent EventHandler InterfaceEvent;\r\n" +
"\t\tvoid InterfaceSub();\r\n" +
"\t\tshort InterfaceFunction();\r\n" +
"\t\tint InterfaceProperty {get;}\r\n" +
"\t}\r\n" +
"}\r\n" +
"\r\n" +
"public class UseInterface : ProvidesInterface.TestInterface\r\n" +
"{\r\n" +
"\tpublic event EventHandler InterfaceEvent;\r\n" +
"\r\n" +
"\tpublic void InterfaceSub()\r\n" +
"\t{\r\n" +
"\t}\r\n" +
"\r\n" +
"\tpublic short InterfaceFunction()\r\n" +
"\t{\r\n" +
"\t\treturn 1\r\n" +
"\t}\r\n" +
"\r\n" +
"\tpublic int InterfaceProperty\r\n" +
"\t{\r\n" +
"\t\tget\r\n" +
"\t\t{\r\n" +
"\t\t\treturn 2;\r\n" +
"\t\t}\r\n" +
"\t}\r\n" +
"}";

    }

    private static string NestedClassesSource()
    {

        return
"";

    }

    private static string NullableTypesSource()
    {

        return
"";

    }

    /// <summary>
    /// The outer switch has a single-statement case, three stacked labels 2, 3 and 4 that share one
    /// body, and a default that holds a nested switch. The inner switch has no default, so a value
    /// other than 11 or 22 runs neither u nor v. Every section ends in break.
    /// </summary>
    private static string SwitchSource()
    {

        return
"switch(SomeSwitch)\r\n" +
"{\r\n" +
"case 1:\r\n" +
"  x();\r\n" +
"  break;\r\n" +
"case 2:\r\n" +
"case 3:\r\n" +
"case 4:\r\n" +
"  y();\r\n" +
"  break;\r\n" +
"default:\r\n" +
"  z();\r\n" +
"  switch (SomeOtherSwitch)\r\n" +
"  {\r\n" +
"  case 11:\r\n" +
"    u();\r\n" +
"    break;\r\n" +
"  case 22:\r\n" +
"    v();\r\n" +
"    break;\r\n" +
"  }\r\n" +
"  break;\r\n" +
"}";

    }

    /// <summary>
    /// Abstract class A declares an abstract method and three abstract properties: get-only,
    /// set-only and get-set. B is sealed as a whole, while C seals only its override of x. Both
    /// override x and test1, with getters returning 1 and 2.
    /// </summary>
    private static string InheritanceSource()
    {

        return
"public abstract class A\r\n" +
"{\r\n" +
"  protected abstract void x();\r\n" +
"  public abstract int test1 {get;}\r\n" +
"  public abstract int test2 {set;}\r\n" +
"  public abstract int test3 {get; set;}\r\n" +
"}\r\n" +
"\r\n" +
"public sealed class B : A\r\n" +
"{\r\n" +
"  protected override void x()\r\n" +
"  {\r\n" +
"  }\r\n" +
"  public override int test1\r\n" +
"  {\r\n" +
"\tget\r\n" +
"\t{\r\n" +
"\t  return 1;\r\n" +
"\t}\r\n" +
"  }\r\n" +
"}\r\n" +
"\r\n" +
"public class C : A\r\n" +
"{\r\n" +
"  protected override sealed void x()\r\n" +
"  {\r\n" +
"  }\r\n" +
"  public override int test1\r\n" +
"  {\r\n" +
"\tget\r\n" +
"\t{\r\n" +
"\t  return 2;\r\n" +
"\t}\r\n" +
"  }\r\n" +
"}";

    }

    private static string CommentsSource()
    {

        return
"";

    }

    private static string CompoundLinesSource()
    {

        return
"";

    }

    /// <summary>
    /// Covers foreach, counting for loops using a variable declared outside or in the header,
    /// bodies with and without braces, descending steps, and headers with two variables. For
    /// example, starting at 1 while i &lt; 9 runs 8 times with i = 1 to 8. Starting at 9 with j -=
    /// 2 while j &gt; 0 runs 5 times, with j = 9, 7, 5, 3, 1.
    /// </summary>
    private static string ForLoopsSource()
    {

        return
"foreach(SomeType SomeVar in SomeCollection)\r\n" +
"{\r\n" +
"  code;\r\n" +
"}\r\n" +
"\r\n" +
"int i;\r\n" +
"for (i = 1; i < 9; i ++)\r\n" +
"{\r\n" +
"  code;\r\n" +
"}\r\n" +
"\r\n" +
"for (int j = 1; j < 9; j ++)\r\n" +
"{\r\n" +
"  code;\r\n" +
"}\r\n" +
"\r\n" +
"for (i=1; i<9; i++)\r\n" +
"  code;\r\n" +
"\r\n" +
"for (int j=1; j<9; j++)\r\n" +
"  code;\r\n" +
"\r\n" +
"for (int j=9; j>0; j--)\r\n" +
"  code;\r\n" +
"\r\n" +
"for (int j=9; j>0; j-=2)\r\n" +
"  code;\r\n" +
"\r\n" +
"//complex formats - these will convert to 'while' loops:\r\n" +
"for (int j=9, k=1; j == k + 1 || j != k; j--, k++)\r\n" +
"{\r\n" +
"\tcode;\r\n" +
"}\r\n" +
"\r\n" +
"for (i=9, j=1; i>0 && j<9; i--, j++)\r\n" +
"{\r\n" +
"\tcode;\r\n" +
"}";

    }

    /// <summary>
    /// Three properties show the read-write, read-only and write-only forms, and the setters store
    /// the implicit value parameter in x. A class then adds a read-only indexer, this[int index],
    /// that returns x[index].
    /// </summary>
    private static string PropertiesSource()
    {

        return
"public short test1\r\n" +
"{\r\n" +
"\tget\r\n" +
"\t{\r\n" +
"\t\treturn 1;\r\n" +
"\t}\r\n" +
"\tset\r\n" +
"\t{\r\n" +
"\t\tx = value;\r\n" +
"\t}\r\n" +
"}\r\n" +
"\r\n" +
"public short test2\r\n" +
"{\r\n" +
"\tget\r\n" +
"\t{\r\n" +
"\t\treturn 1;\r\n" +
"\t}\r\n" +
"}\r\n" +
"\r\n" +
"public short test3\r\n" +
"{\r\n" +
"\tset\r\n" +
"\t{\r\n" +
"\t\tx = value;\r\n" +
"\t}\r\n" +
"}\r\n" +
"\r\n" +
"//indexers:\r\n" +
"public class ClassWithIndexer\r\n" +
"{\r\n" +
"\tprivate int[] x;\r\n" +
"\tpublic int this[int index]\r\n" +
"\t{\r\n" +
"\t\tget\r\n" +
"\t\t{\r\n" +
"\t\t\treturn x[index];\r\n" +
"\t\t}\r\n" +
"\t}\r\n" +
"}";

    }

    private static string FracturedLinesSource()
    {

        return
"";

    }

    /// <summary>
    /// The catch clauses run from the typed catch with a variable, which rethrows it, to Exception
    /// without a variable, which throws a new Exception, to a bare catch that rethrows with throw;.
    /// C# requires the bare catch to come last, since no clause may follow it. An empty try and an
    /// empty finally surround them.
    /// </summary>
    private static string TryCatchFinallySource()
    {

        return
"try\r\n" +
"{\r\n" +
"}\r\n" +
"catch (SpecificException eSpecific)\r\n" +
"{\r\n" +
"\tthrow eSpecific;\r\n" +
"}\r\n" +
"//in C# we can specify a general exception without a variable, but not in VB:\r\n" +
"catch (Exception)\r\n" +
"{\r\n" +
"\tthrow (new Exception());\r\n" +
"}\r\n" +
"catch\r\n" +
"{\r\n" +
"\tthrow;\r\n" +
"}\r\n" +
"finally\r\n" +
"{\r\n" +
"}";

    }

    /// <summary>
    /// A pre-test while exits through break, and a post-test do-while uses continue. In a do-while,
    /// continue jumps to the (x &lt; y) test at the bottom, not to the top of the body.
    /// </summary>
    private static string WhileLoopsSource()
    {

        return
"while (x < y)\r\n" +
"{\r\n" +
"\t//...\r\n" +
"\tbreak;\r\n" +
"}\r\n" +
"\r\n" +
"do\r\n" +
"{\r\n" +
"\t//...\r\n" +
"\t//this will convert to 'Continue Do' for VB.NET 2005, but a GoTo otherwise:\r\n" +
"\tcontinue;\r\n" +
"\t//...\r\n" +
"} while (x < y);";

    }

    private static string HiddenLogicalSource()
    {

        return
"";

    }

    private static string HiddenMiscSource()
    {

        return
"";

    }

    /// <summary>
    /// Declares explicit and implicit conversion operators, unary !, the binary %, &amp;, |, ^, +,
    /// -, * and /, and comparison operators in the pairs C# requires: == with !=, &lt; with &gt;,
    /// and &lt;= with &gt;=. Arithmetic operators return long, logical and comparison operators
    /// return bool, and the list ends with &lt;&lt; and &gt;&gt; declarations.
    /// </summary>
    private static string OperatorOverloadingSource()
    {

        return
"public static explicit operator SomeOtherType(SomeType X)\r\n" +
"{\r\n" +
"  //...\r\n" +
"}\r\n" +
"public static implicit operator SomeType(SomeOtherType X)\r\n" +
"{\r\n" +
"  //...\r\n" +
"}\r\n" +
"public static bool operator !(SomeType X)\r\n" +
"{\r\n" +
"  return ! X.SomeBoolean;\r\n" +
"}\r\n" +
"public static long operator %(SomeType X, short Y)\r\n" +
"{\r\n" +
"  return X.Value % Y;\r\n" +
"}\r\n" +
"public static bool operator &(SomeType X, SomeType Y)\r\n" +
"{\r\n" +
"  return X.SomeBoolean & Y.SomeBoolean;\r\n" +
"}\r\n" +
"public static bool operator |(SomeType X, SomeType Y)\r\n" +
"{\r\n" +
"  return X.SomeBoolean | Y.SomeBoolean;\r\n" +
"}\r\n" +
"public static bool operator ^(SomeType X, SomeType Y)\r\n" +
"{\r\n" +
"  return X.SomeBoolean ^ Y.SomeBoolean;\r\n" +
"}\r\n" +
"public static long operator +(SomeType X, SomeType Y)\r\n" +
"{\r\n" +
"  return X.Value + Y.Value;\r\n" +
"}\r\n" +
"public static long operator -(SomeType X, SomeType Y)\r\n" +
"{\r\n" +
"  return X.Value - Y.Value;\r\n" +
"}\r\n" +
"public static long operator *(SomeType X, SomeType Y)\r\n" +
"{\r\n" +
"  return X.Value * Y.Value;\r\n" +
"}\r\n" +
"public static long operator /(SomeType X, SomeType Y)\r\n" +
"{\r\n" +
"  return X.Value / Y.Value;\r\n" +
"}\r\n" +
"public static bool operator ==(SomeType X, SomeType Y)\r\n" +
"{\r\n" +
"  return X.Value == Y.Value;\r\n" +
"}\r\n" +
"public static bool operator !=(SomeType X, SomeType Y)\r\n" +
"{\r\n" +
"  return X.Value != Y.Value;\r\n" +
"}\r\n" +
"public static bool operator <(SomeType X, SomeType Y)\r\n" +
"{\r\n" +
"  return X.Value < Y.Value;\r\n" +
"}\r\n" +
"public static bool operator <=(SomeType X, SomeType Y)\r\n" +
"{\r\n" +
"  return X.Value <= Y.Value;\r\n" +
"}\r\n" +
"public static bool operator >(SomeType X, SomeType Y)\r\n" +
"{\r\n" +
"  return X.Value > Y.Value;\r\n" +
"}\r\n" +
"public static bool operator >=(SomeType X, SomeType Y)\r\n" +
"{\r\n" +
"  return X.Value >= Y.Value;\r\n" +
"}\r\n" +
"public static SomeType operator <<(SomeType X)\r\n" +
"{\r\n" +
"  //...\r\n" +
"}\r\n" +
"public static SomeType operator >>(SomeType X)\r\n" +
"{\r\n" +
"  //...\r\n" +
"}";

    }
}
