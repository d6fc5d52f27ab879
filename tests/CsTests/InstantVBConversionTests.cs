/*
 * Drives the C#-to-VB conversion engine in process. Clean runs the cleanup pass and the type and
 * member scans, then each test hands the result to BeautifyAndStylizeSourceCode and checks
 * substrings of the returned VB. TextHelper, Conversion and the wizard's option flags hold static
 * state, so Clean resets it first and the option test restores the flags it changes. Two tests
 * instead convert files on disk inside temporary folders, which are deleted in finally.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using Xunit;

namespace CsTests
{
    // 054 Instant VB's conversion engine, run as the program runs it: the cleanup pass, the two
    // scans, the statement converter. The demo edition's limit on snippets and pages is held in
    // the hidden string table, so these tests begin behind it (edition limits not checked).
    public class InstantVBConversionTests
    {
        /// <summary>
        /// isAspNet goes to both the cleanup and the scans. The cleaned text is returned only after
        /// both scans have run over it.
        /// </summary>
        internal static string Clean(string code, bool isAspNet)
        {
            // As the snippet job does: no test takes what an earlier one's conversion recorded.
            TextHelper.Reset();
            TextHelper.IndentString = "    ";
            Conversion.CurrentFile = "//";
            int lines;
            // The cleanup hands back its line count through lines, which Clean does not use. The
            // delegates are the engine's own handlers for constructor calls, ASP script status,
            // content emission, string literals and ++/-- rewriting.
            string cleaned = SourceCleanup.Cleanup(code, out lines, false, isAspNet, true, TextHelper.MoveConstructorCall,
                AspNetPageConverter.DetermineAspScriptStatus, AspNetPageConverter.InsertContentEmissionSegment,
                TextHelper.ConvertStringLiterals, IncrementConversion.convertPostfixAndPrefixIncrements);
            Conversion.CurrentFile = "'";
            // The types scan runs before the members scan, and each is given its own list split
            // from the cleaned text.
            Members.AcquireMemberNameStatusAndQualifyMemberReferencesPass1(new List<string>(strings_CS.Split(cleaned)), isAspNet, Members.AcquireMembersType.Types, false);
            Members.AcquireMemberNameStatusAndQualifyMemberReferencesPass1(new List<string>(strings_CS.Split(cleaned)), isAspNet, Members.AcquireMembersType.Members, false);
            return cleaned;
        }

        [Fact]
        public void SnippetDeclarationsAndStatementsBecomeVB()
        {
            // The stylizer gets the cleaned text and four flags. Across these tests only the last
            // flag differs, and it is true only for the ASP.NET page.
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(Clean(
                "public class Counter : IDisposable\n{\n    private int count;\n    public int Add(int a)\n    {\n" +
                "        for (int i = 0; i < a; i++) count += i; // sum\n        if (count != 0 && a > 1) return count;\n" +
                "        else return -1;\n    }\n    public void Dispose() { }\n}\n", false), true, false, false, false);
            Assert.Contains("Public Class Counter\r\n    Implements IDisposable", vb);
            Assert.Contains("    Private count As Integer", vb);
            Assert.Contains("    Public Function Add(ByVal a As Integer) As Integer", vb);
            // i < a becomes To a - 1, and the trailing // comment moves onto the For line as a '
            // comment.
            Assert.Contains("        For i As Integer = 0 To a - 1 ' sum\r\n            count += i\r\n        Next", vb);
            // && becomes AndAlso and != becomes <>, and the one-statement if/else branches expand
            // into a block If.
            Assert.Contains("        If count <> 0 AndAlso a > 1 Then\r\n            Return count\r\n        Else\r\n            Return -1\r\n        End If", vb);
            Assert.Contains("    End Function", vb);
            Assert.EndsWith("End Class", vb);
        }

        [Fact]
        public void LambdaStatementBodiesBecomeMultiLineLambdas()
        {
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(Clean(
                "void M()\n{\n    list.Sort((a, b) =>\n    {\n        return a.CompareTo(b);\n    });\n    button.Click += (s, e) => { Show(s); };\n    p = delegate(int v) { return v > 2; };\n}\n", false), true, false, false, false);
            // A statement-bodied lambda returning a value becomes a multi-line Function. A lambda
            // added to an event becomes AddHandler with a Sub, and the anonymous delegate keeps
            // its typed ByVal parameter.
            Assert.Contains("    list.Sort(Function(a, b)\r\n        Return a.CompareTo(b)\r\n    End Function)", vb);
            Assert.Contains("    AddHandler button.Click, Sub(s, e)\r\n        Show(s)\r\n    End Sub", vb);
            Assert.Contains("    p = Function(ByVal v As Integer)\r\n        Return v > 2\r\n    End Function", vb);
        }

        [Fact]
        public void IncrementsWithinStatementsBecomeStatementsOfTheirOwn()
        {
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(Clean(
                "int Next()\n{\n    items[count++] = 5;\n    return ++id;\n}\n", false), true, false, false, false);
            // count++ used as an index is read first and incremented in the statement after. ++id
            // is incremented before the Return that reads it.
            Assert.Contains("    items(count) = 5\r\n    count += 1\r\n    id += 1\r\n    Return id", vb);
        }

        [Fact]
        public void AssignmentWithinALoopConditionIsMovedBeforeTheLoopAndItsEnd()
        {
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(Clean(
                "void Read()\n{\n    while ((line = reader.ReadLine()) != null)\n    {\n        Use(line);\n    }\n}\n", false), true, false, false, false);
            // The assignment inside the while condition moves before the loop and is repeated as
            // the body's last statement, so each test of the condition sees a freshly read line.
            Assert.Contains("    line = reader.ReadLine()\r\n    While line IsNot Nothing\r\n        Use(line)\r\n        line = reader.ReadLine()\r\n    End While", vb);
        }

        [Fact]
        public void ReturnValueAttributesStandBeforeTheReturnType()
        {
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(Clean(
                "class N\n{\n    [return: MarshalAs(UnmanagedType.LPStr)]\n    public string Name() { return \"a\"; }\n}\n", false), true, false, false, false);
            // The [return:] attribute moves after As, ahead of the return type.
            Assert.Contains("    Public Function Name() As <MarshalAs(UnmanagedType.LPStr)> String", vb);
        }

        [Fact]
        public void TargetNamingAQualifiedResourcesTypeOutsideQuotesEnds()
        {
            // Runs on a worker task with a 60-second wait, so a conversion that never ends fails
            // the test instead of hanging it. typeof inside the attribute becomes GetType.
            System.Threading.Tasks.Task<string> conversion = System.Threading.Tasks.Task.Run(() => StylizeCode.BeautifyAndStylizeSourceCode(Clean(
                "[Editor(typeof(string), Target = typeof(App.Properties.Resources))]\nclass A\n{\n}\n", false), true, false, false, false));
            Assert.True(conversion.Wait(60000), "The conversion did not end.");
            Assert.Contains("GetType(App.Properties.Resources))> Class A", conversion.Result);
        }

        [Fact]
        public void OptionsForIIfNextTagsAndAsNewAreFollowed()
        {
            // These flags are static, so finally resets them to keep this test's settings from
            // reaching others. The resets leave IIf and Next tags off and As New on.
            frmConversionWizard.t_bConvertConditionalToIIf = frmConversionWizard.t_bIncludeNextTags = true;
            frmConversionWizard.t_bUseAsNewWhereApplicable = false;
            try
            {
                string vb = StylizeCode.BeautifyAndStylizeSourceCode(Clean(
                    "void M()\n{\n    foreach (int x in a) { s = x > 0 ? 1 : 2; }\n    Foo f = new Foo();\n}\n", false), true, false, false, false);
                // With the flags set, ?: becomes IIf and Next names its variable x. Turning As New
                // off keeps the declaration as Dim f As Foo = New Foo().
                Assert.Contains("        s = IIf(x > 0, 1, 2)\r\n    Next x\r\n    Dim f As Foo = New Foo()", vb);
            }
            finally
            {
                frmConversionWizard.t_bConvertConditionalToIIf = frmConversionWizard.t_bIncludeNextTags = false;
                frmConversionWizard.t_bUseAsNewWhereApplicable = true;
            }
        }

        [Fact]
        public void BracesWithinStringLiteralsStayInTheirStatement()
        {
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(Clean("void M()\n{\n    string s = \"a { b }\";\n}\n", false), true, false, false, false);
            // Braces inside the string literal must not count as a block, so the declaration stays
            // whole and End Sub follows it.
            Assert.Contains("    Dim s As String = \"a { b }\"\r\nEnd Sub", vb);
        }

        [Fact]
        public void ForLoopWithSeveralVariablesBecomesAWhileLoop()
        {
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(Clean("for (int i = 0, j = 9; i < j; i++, j--) { }\nfor (i = 0, j = 1; i < j; i++) { }\n", false), true, false, false, false);
            // A for with two variables has no VB For form, so it becomes a While loop whose last
            // statements are the increments. Declared variables share one Dim, while plain
            // assignments become separate statements before the loop.
            Assert.Contains("Dim i As Integer = 0, j As Integer = 9\r\nWhile i < j\r\n    i += 1\r\n    j -= 1\r\nEnd While\r\ni = 0\r\nj = 1\r\nWhile i < j", vb);
        }

        [Fact]
        public void CallingADeclaredEventRaisesIt()
        {
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(Clean(
                "class S\n{\n    public event EventHandler Changed;\n    void OnChanged()\n    {\n        if (Changed != null) Changed(this, EventArgs.Empty);\n    }\n}\n", false), true, false, false, false);
            // Calling the event inside its class becomes RaiseEvent, and the null check reads
            // ChangedEvent, the field VB keeps behind an event.
            Assert.Contains("        If ChangedEvent IsNot Nothing Then\r\n            RaiseEvent Changed(Me, EventArgs.Empty)", vb);
        }

        [Fact]
        public void NullCoalescingTakesItsOwnOperandsOnly()
        {
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(Clean("w.Write(\"{0}\", o ?? (d ?? \"none\"));\n", false), true, false, false, false);
            // Each ?? becomes If(a, b) over its own two operands, so the parenthesised inner one
            // nests inside the outer.
            Assert.Contains("w.Write(\"{0}\", If(o, (If(d, \"none\"))))", vb);
        }

        [Fact]
        public void PlusBesideAStringLiteralJoinsStrings()
        {
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(Clean("x = \"1 + \" + n + \"!\";\nk = a + b;\n", false), true, false, false, false);
            // + becomes & in the chain that has a string literal operand, and the + inside the
            // literal's text is untouched. a + b has no literal and keeps +.
            Assert.Contains("x = \"1 + \" & n & \"!\"\r\nk = a + b", vb);
        }

        [Fact]
        public void OrdinaryDeclarationsAndExpressionsAreValidVB()
        {
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(Clean(
                "using System.Reflection;\n[assembly: AssemblyTitle(\"App\")]\n[assembly: AssemblyVersion(\"1.0\")]\nnamespace Lib\n{\n    class Module\n    {\n" +
                "        public event EventHandler Changed;\n        public string Name { get; private set; }\n        string Show(int count, int i)\n        {\n" +
                "            Changed += (s, e) => Console.WriteLine(count);\n            if (!(i == 3)) return Name + count + i;\n" +
                "            var q = from n in list orderby n select n;\n            return null;\n        }\n    }\n}\n", false), true, false, false, false);
            // Lib and Module are VB keywords and get brackets, and the assembly attributes become
            // <Assembly: ...> lines.
            Assert.Contains("Imports System.Reflection\r\n<Assembly: AssemblyTitle(\"App\")>\r\n<Assembly: AssemblyVersion(\"1.0\")>\r\nNamespace [Lib]\r\n    Class [Module]", vb);
            // The auto-property with a private setter is expanded into a full property over a
            // _Name backing field.
            Assert.Contains("        Public Property Name() As String\r\n            Get\r\n                Return _Name\r\n            End Get\r\n            Private Set(ByVal value As String)", vb);
            // The one-expression lambda added to the event becomes a one-line Sub under
            // AddHandler, and !(…) becomes Not (…). + with the string Name as an operand joins
            // with &.
            Assert.Contains("            AddHandler Changed, Sub(s, e) Console.WriteLine(count)\r\n            If Not (i = 3) Then\r\n                Return Name & count & i", vb);
            Assert.Contains("Dim q = from n in list Order By n select n", vb);
            // No note about an assignment within an expression may appear for this code.
            Assert.DoesNotContain("assignment within an expression", vb);
        }

        [Fact]
        public void CastsStartingAStatementAndExtensionMethodsAreVB()
        {
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(Clean(
                "static class E\n{\n    public static void Run(this Shape s)\n    {\n        ((Circle)s).Draw();\n        (s as Foo).Go();\n        ((IDisposable)(s)).Dispose();\n    }\n}\n", false), true, false, false, false);
            // A this parameter gives the method the Extension attribute. A cast starting a
            // statement becomes CType, as becomes TryCast, and a parenthesised operand keeps its
            // parentheses.
            Assert.Contains("    <System.Runtime.CompilerServices.Extension()> Public Sub Run(ByVal s As Shape)\r\n        CType(s, Circle).Draw()\r\n        TryCast(s, Foo).Go()\r\n        CType((s), IDisposable).Dispose()", vb);
        }

        [Fact]
        public void FieldSetFromAParameterDifferingInCaseOnlyIsQualified()
        {
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(Clean("struct P\n{\n    public int X;\n    public P(int x) { X = x; }\n}\n", false), true, false, false, false);
            // VB names ignore case, so field X and parameter x would clash, and the field
            // assignment is qualified with Me.
            Assert.Contains("    Public Sub New(ByVal x As Integer)\r\n        Me.X = x\r\n", vb);
        }

        [Fact]
        public void AspNetPageKeepsItsMarkupAndConvertsItsScript()
        {
            // isAspNet is true for Clean, and the stylizer's last flag is true too. Markup outside
            // the script blocks must come through unchanged.
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(Clean(
                "<html>\n<script runat=\"server\">\nvoid Page_Load(object sender, EventArgs e)\n{\n    int count = 0;\n}\n</script>\n" +
                "<% for (int i = 0; i < 3; i++) { %>\n<p><%= i %></p>\n<% } %>\n</html>\n", true), true, false, false, true);
            Assert.Contains("Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)\r\n    Dim count As Integer = 0\r\nEnd Sub", vb);
            // The for in a <% %> block becomes For ... To 2 from i < 3, and the closing brace in
            // its own block becomes Next. Each code block ends on a line before its %>.
            Assert.Contains("For i As Integer = 0 To 2\r\n%>", vb);
            Assert.Contains("<p><%= i %></p>", vb);
            Assert.Contains("Next\r\n%>", vb);
            Assert.StartsWith("<html>", vb.TrimStart());
        }

        [Fact]
        public void FolderTreeIsCopiedWithItsCodeFilesConverted()
        {
            // Builds a src tree holding a C# file in a nested sub folder and a text file at its
            // top, to be converted into a sibling vb folder.
            string dir = Path.Combine(Path.GetTempPath(), "ivbf" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(Path.Combine(dir, "src", "sub"));
            try
            {
                TextHelper.IndentString = "    ";
                File.WriteAllText(Path.Combine(dir, "src", "sub", "Shape.cs"), "public struct Shape\n{\n    public double Area(double w, double h) { return w * h; }\n}\n");
                File.WriteAllText(Path.Combine(dir, "src", "notes.txt"), "kept");
                string source = Path.Combine(dir, "src"), target = Path.Combine(dir, "vb");
                int aspLines = 0, codeLines = 0;
                // CountLines runs first over the same source and target, and its counts are not
                // checked. A ProgressBar and Label that are never shown take the progress output.
                WebDirectoryConverter.CountLines(source, target, source, target, ref aspLines, ref codeLines);
                WebDirectoryConverter.ConvertDirectory(source, target, source, target, new ProgressBar(), new Label());
                // Non-code files are copied unchanged, and a .cs file comes out as .vb in the
                // matching subfolder.
                Assert.Equal("kept", File.ReadAllText(Path.Combine(target, "notes.txt")));
                Assert.Contains("Public Structure Shape\r\n    Public Function Area(ByVal w As Double, ByVal h As Double) As Double\r\n        Return w * h", File.ReadAllText(Path.Combine(target, "sub", "Shape.vb")));
            }
            finally
            {
                Directory.Delete(dir, true);
            }
        }

        [Fact]
        public void ProjectFilesAreConvertedIntoTheTargetFolder()
        {
            string dir = Path.Combine(Path.GetTempPath(), "ivbc" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(Path.Combine(dir, "vb"));
            try
            {
                TextHelper.IndentString = "    ";
                string source = Path.Combine(dir, "Class1.cs");
                File.WriteAllText(source, "namespace App\n{\n    public class Class1\n    {\n        public string Name(object o)\n        {\n            return o == null ? \"none\" : o.ToString();\n        }\n    }\n}\n");
                int lines;
                // convertFiles writes Class1.vb into the vb folder and reports the lines it
                // converted. The source has ten lines, which is the expected count.
                Instant_VB_CS.Project.convertFiles(new List<string> { source }, Path.Combine(dir, "vb"), out lines, new List<string> { "" }, false, new ProgressBar(), new Label());
                string vb = File.ReadAllText(Path.Combine(dir, "vb", "Class1.vb"));
                Assert.Equal(10, lines);
                Assert.Contains("Imports Microsoft.VisualBasic", vb);
                // The conditional becomes If(...), and o.ToString() on the object parameter is
                // wrapped as CType(o, Object).ToString().
                Assert.Contains("        Public Function Name(ByVal o As Object) As String\r\n            Return If(o Is Nothing, \"none\", CType(o, Object).ToString())", vb);
            }
            finally
            {
                Directory.Delete(dir, true);
            }
        }

        [Fact]
        public void QuestionMarksIncrementsChainsCharsIteratorsNegationsAndDictionariesBecomeValidVB()
        {
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(Clean(
                "class Order\n{\n    private static int next = 1, @event = 2;\n    public int Number;\n    public Order() { Number = next++; }\n" +
                "    static IEnumerable<int> Evens(int n) { for (int i = 0; i < n; i += 2) yield return i; }\n" +
                "    static string M(string q, bool done)\n    {\n        Console.WriteLine(\"Continue? \" + q);\n        int a, b;\n        a = b = 3;\n" +
                "        char c = 'a';\n        c++;\n        c += (char)2;\n        for (char ch = 'a'; ch <= 'c'; ch++) Console.Write(ch);\n        for (char ch = 'x'; ch <= 'z'; ch++) Console.Write(ch);\n        Console.WriteLine(\"done \" + done + \" \" + !done + !a.Equals(b));\n" +
                "        Dictionary<string, int> ages = new Dictionary<string, int> { { \"ann\", 31 } };\n        return \"?\";\n    }\n}\n", false), true, false, false, false);
            // next and event are VB keywords, so they are bracketed at the declaration and at
            // every use.
            Assert.Contains("    Private Shared [next] As Integer = 1, [event] As Integer = 2\r\n", vb);
            Assert.Contains("        Number = [next]\r\n        [next] += 1\r\n", vb);
            // yield return makes the method an Iterator Function, and static becomes Shared.
            Assert.Contains("    Shared Iterator Function Evens(ByVal n As Integer) As IEnumerable(Of Integer)", vb);
            Assert.Contains("        Console.WriteLine(\"Continue? \" & q)\r\n", vb);
            // The chained a = b = 3 is split from the right: b is set first, then a from b.
            Assert.Contains("        b = 3\r\n        a = b\r\n", vb);
            // A VB Char has no arithmetic, so each step goes through ChrW(AscW(...)). A char for
            // loop becomes a While loop with the step as its last statement, and the second loop
            // only reassigns the ch already declared.
            Assert.Contains("        c = ChrW(AscW(c) + 1)\r\n        c = ChrW(AscW(c) + 2)\r\n        Dim ch As Char = \"a\"c\r\n        While ch <= \"c\"c\r\n            Console.Write(ch)\r\n            ch = ChrW(AscW(ch) + 1)\r\n        End While\r\n        ch = \"x\"c\r\n        While", vb);
            // Each ! operand in the string join becomes (Not ...), so Not stays on that operand
            // within the & chain.
            Assert.Contains("        Console.WriteLine(\"done \" & done & \" \" & (Not done) & (Not a.Equals(b)))\r\n", vb);
            Assert.Contains(" = New Dictionary(Of String, Integer) From { { \"ann\", 31 } }\r\n        Return \"?\"\r\n", vb);
        }

        [Fact]
        public void EnumeratorsTypeParameterLocalsInitializerListsJaggedChainsAndIncrementLambdasBecomeValidVB()
        {
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(Clean(
                "class Bag<T> : IEnumerable<T>\n{\n    List<T> items = new List<T>();\n    public IEnumerator<T> GetEnumerator() { return items.GetEnumerator(); }\n" +
                "    System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() { return GetEnumerator(); }\n" +
                "    static void Swap<T>(ref T a, ref T b) { T t = a; a = b; b = t; }\n" +
                "    static Func<int> Counter(int n) { return () => ++n; }\n" +
                "    static void M(int[][] rows, int i, int id)\n    {\n        rows[i][0] = rows[i][i] = 1;\n        Func<int> next = () => id++;\n" +
                "        List<Item> list = new List<Item> { new Item { Name = \"a\" }, new Item { Tags = new List<int> { 1, 2, } }, };\n    }\n}\n", false), true, false, false, false);
            // The explicit interface implementation becomes a private function named after the
            // interface, with an Implements clause.
            Assert.Contains("    Private Function IEnumerable_GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator\r\n        Return GetEnumerator()\r\n", vb);
            // The local t clashes with type parameter T because VB ignores case, so it is renamed
            // t_Renamed at every use.
            Assert.Contains("        Dim t_Renamed As T = a\r\n        a = b\r\n        b = t_Renamed\r\n", vb);
            // ++n in an expression lambda turns it into a multi-line Function that increments n
            // and then returns it.
            Assert.Contains("        Return Function()\r\n            n += 1\r\n            Return n\r\n        End Function\r\n", vb);
            // The chained assignment on jagged elements is split right to left, with parentheses
            // for indexing.
            Assert.Contains("        rows(i)(i) = 1\r\n        rows(i)(0) = rows(i)(i)\r\n", vb);
            // id++ yields the old value, so the expanded lambda increments id and returns id - 1.
            Assert.Contains("        Dim [next] As Func(Of Integer) = Function()\r\n            id += 1\r\n            Return id - 1\r\n        End Function\r\n", vb);
            // Nested object and collection initializers become With { .Name = ... } and From { ...
            // }, and the trailing commas are dropped.
            Assert.Contains(" = New List(Of Item) From { New Item With { .Name = \"a\" }, New Item With { .Tags = New List(Of Integer) From { 1, 2 } } }\r\n", vb);
        }

        [Fact]
        public void RealLiteralDivisionsNestedBracelessLoopsBracketStatementsAndBracketedStringConditionalsBecomeValidVB()
        {
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(Clean(
                "class M\n{\n    static void F(decimal price, int percent, double[,] cells, M a)\n    {\n        price = price * percent / 100m;\n" +
                "        for (int i = 0; i < 2; i++)\n            for (int j = 0; j < 2; j++)\n                if (i == j)\n                {\n                    cells[i, j] = 1;\n                }\n                else\n                    cells[i, j] = 0;\n" +
                "        (a * a).Print();\n        string row = \"\";\n        row += (percent > 0 ? \" \" : \"\") + cells[0, 0];\n    }\n}\n", false), true, false, false, false);
            // The m suffix on the decimal literal becomes D.
            Assert.Contains("        price = price * percent / 100D\r\n", vb);
            // Each brace-less nested loop gets its own Next, and the brace-less else joins the
            // block If. A statement that starts with a parenthesised expression is prefixed with
            // Call.
            Assert.Contains("        For i As Integer = 0 To 1\r\n            For j As Integer = 0 To 1\r\n                If i = j Then\r\n                    cells(i, j) = 1\r\n                Else\r\n" +
                "                    cells(i, j) = 0\r\n                End If\r\n            Next\r\n        Next\r\n        Call (a * a).Print()\r\n", vb);
            // += on a string becomes &=, and the bracketed ?: becomes If(...) inside its
            // parentheses.
            Assert.Contains("        row &= (If(percent > 0, \" \", \"\")) & cells(0, 0)\r\n", vb);
        }
    }
}
