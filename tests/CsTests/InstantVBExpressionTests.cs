using Xunit;

namespace CsTests
{
    // Common C# expressions that the statement converter of 054 Instant VB turns into VB, run
    // through the engine's chain as the program runs it (InstantVBConversionTests.Clean): conditionals,
    // lambdas, LINQ calls a property hides, indexers, new objects, the new modifier, casts, anonymous
    // types, keyword-named types and enum members, char arithmetic, a string holding ; or =.
    public class InstantVBExpressionTests
    {
        [Fact]
        public void CommonExpressionsBecomeValidVB()
        {
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(InstantVBConversionTests.Clean(
                "using Lib.Shapes;\nclass Derived : Base\n{\n    public new void Show() { }\n    string M(int a, int b, object o, Dictionary<int, string> d, int[] keys, int i)\n    {\n" +
                "        int max = (a > b) ? a : b;\n        string t = d.ContainsKey(2) ? d[2] : \"none\";\n        Console.WriteLine(a > 0 ? keys[0] : b, o is string ? \"text\" : \"other\");\n" +
                "        lines.ForEach(line => Console.WriteLine(line));\n        Action done = () => Console.WriteLine(\"done\");\n        Ticked += (s, e) => ticks++;\n" +
                "        Func<int, int> twice = x => x * 2;\n        int count = d.Values.Count(v => v.Length > 1) + d.Count();\n        StringBuilder sb = new StringBuilder().Append(\"a\");\n        return d[keys[i]];\n    }\n}\n" +
                "class Module { }\nclass Rack\n{\n    object Make(int[] a, double d, int i, char c, List<object> items)\n    {\n        int[] b = (int[])a.Clone();\n" +
                "        int n = (int)d + (int)i;\n        char up = (char)((int)c + 1);\n        string s = ((string)items[1]).Trim();\n        int m = (short)-d;\n        long h = (long)items[1].GetHashCode();\n        char nx = (char)(c + 1);\n        int code = s[0] - 'a';\n        s += n + \"=;\";\n        Module[] all = new Module[2];\n        return new { Count = n, Name = \"n\" };\n    }\n}\n" +
                "enum Level { Low, High }\nenum Switch { On, Off }\nclass Job\n{\n    private Level state;\n    public Level State { get { return state; } }\n    public Level Level { get; set; }\n" +
                "    public override string ToString() { return \"job \" + state + \" \" + Level; }\n}\n", false), true, false, false, false);
            Assert.Contains("    Public Shadows Sub Show()\r\n    End Sub", vb);
            Assert.Contains("        Dim max As Integer = If((a > b), a, b)\r\n        Dim t As String = If(d.ContainsKey(2), d(2), \"none\")\r\n" +
                "        Console.WriteLine(If(a > 0, keys(0), b), If(TypeOf o Is String, \"text\", \"other\"))\r\n", vb);
            Assert.Contains("        lines.ForEach(Sub(line) Console.WriteLine(line))\r\n        Dim done As Action = Sub() Console.WriteLine(\"done\")\r\n" +
                "        AddHandler Ticked, Sub(s, e) ticks += 1\r\n        Dim twice As Func(Of Integer, Integer) = Function(x) x * 2\r\n", vb);
            Assert.Contains("        Dim count As Integer = d.Values.AsEnumerable().Count(Function(v) v.Length > 1) + d.Count()\r\n", vb);
            Assert.Contains("        Dim sb As StringBuilder = New StringBuilder().Append(\"a\")\r\n        Return d(keys(i))", vb);
            Assert.Contains("    Dim b As Integer() = CType(a.Clone(), Integer())", vb);
            Assert.Contains("    Dim n As Integer = CInt(Fix(d)) + CInt(i)", vb);
            // A cast within a cast's operand, of a char's code, of an element, of a negated operand, of a member after an element.
            Assert.Contains("    Dim up As Char = ChrW((AscW(c) + 1))\r\n        Dim s As String = (CStr(items(1))).Trim()\r\n        Dim m As Integer = CShort(Fix(-d))\r\n        Dim h As Long = CLng(Fix(items(1).GetHashCode()))", vb);
            // Char arithmetic is on the codes (a char plus a number, a char literal subtracted); a ';' or '=' in a string stays in it.
            Assert.Contains("        Dim nx As Char = ChrW((AscW(c) + 1))\r\n        Dim code As Integer = AscW(s.Chars(0)) - AscW(\"a\"c)\r\n        s &= n & \"=;\"\r\n", vb);
            Assert.Contains("    Dim all(1) As [Module]", vb);
            Assert.Contains("Imports [Lib].Shapes\r\n", vb);
            Assert.Contains("    Return New With {.Count = n, .Name = \"n\"}", vb);
            // An enum member named like a VB keyword is escaped where it is declared.
            Assert.Contains("Enum Switch\r\n    [On]\r\n    [Off]\r\nEnd Enum", vb);
            // An enum joined by its name: a field renamed for its property, a property named like its enum.
            Assert.Contains("        Return \"job \" & state_Renamed.ToString() & \" \" & Level.ToString()", vb);
        }
    }
}
