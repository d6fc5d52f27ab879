using Xunit;

namespace CsTests
{
    // The members scan's passes on the lines they are written for (054 Instant VB, the chain of
    // InstantVBConversionTests): the C# line before the statement converter takes it, the VB
    // line after.
    public class InstantVBMembersTests
    {
        [Fact]
        public void TypesJoinsCharsAndTheSetterValueKeepWhatTheCSharpMeans()
        {
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(InstantVBConversionTests.Clean(
                "enum Category { Tool, Food }\nclass Customer { public string Name; }\nclass Shelf\n{\n    private int value;\n" +
                "    public int Value\n    {\n        get { return value; }\n        set { this.value = value; }\n    }\n" +
                "    string Find(List<Customer> customers, Category category)\n    {\n        foreach (Customer customer in customers)\n        {\n" +
                "            switch (category)\n            {\n                case Category.Tool: return \"tool \" + category;\n            }\n        }\n        return null;\n    }\n" +
                "    static int Position(int start, string text, string find)\n    {\n        Customer customer = new Customer();\n        return start + text.IndexOf(find);\n    }\n" +
                "    static string Letters(string r, char x)\n    {\n        r = r + x;\n        return r;\n    }\n}\n", false), true, false, false, false);
            // A local named like its type but for case leaves the type's name as it is.
            Assert.Contains("        For Each customer As Customer In customers\r\n            Select Case category\r\n                Case Category.Tool\r\n", vb);
            Assert.Contains("        Dim customer As New Customer()\r\n", vb);
            // An enum joined to a string by its name; an int added to IndexOf; a char joined, not its code.
            Assert.Contains("                    Return \"tool \" & category.ToString()\r\n", vb);
            Assert.Contains("        Return start + text.IndexOf(find)\r\n", vb);
            Assert.Contains("        r = r & x\r\n", vb);
            // The setter's value beside a field renamed for the property Value.
            Assert.Contains("    Private value_Renamed As Integer\r\n", vb);
            Assert.Contains("        Set(ByVal value As Integer)\r\n            Me.value_Renamed = value\r\n", vb);
        }

        [Fact]
        public void ObjectsAndEnumsPrintCastAndDivideAsInCSharp()
        {
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(InstantVBConversionTests.Clean(
                "enum Color { Red, Green }\nclass Money : IEquatable<Money>\n{\n    public int Cents;\n    public static int Made { get { return 0; } }\n" +
                "    public bool Equals(Money other) { return other != null; }\n    public override bool Equals(object obj) { return Equals(obj as Money); }\n" +
                "    public override string ToString() { return Cents + \"c\"; }\n}\nclass Bed\n{\n    public event EventHandler Made;\n}\nclass Program\n{\n" +
                "    static List<Money> all;\n    static Dictionary<int, Color> map;\n    static Color Pick(int i) { return (Color)i; }\n    static int Total() { return 10; }\n    static void Main()\n    {\n        Money m = new Money();\n" +
                "        Color c = (Color)Enum.Parse(typeof(Color), \"Green\"), d = (Color)1;\n        Console.WriteLine(c);\n" +
                "        Console.WriteLine(\"money \" + m + \" picked \" + Pick(1) + (Color)0);\n        int total = 10, count = 4;\n" +
                "        Console.WriteLine(Total() / count + \" made \" + Money.Made + (total + 1) / count + \" \" + all[0]);\n        foreach (KeyValuePair<int, Color> pair in map) Console.WriteLine(pair.Key + \" \" + pair.Value);\n    }\n}\n", false), true, false, false, false);
            // Equals of IEquatable beside the override; an enum cast of a call or a literal.
            Assert.Contains("    Public Overloads Function Equals(ByVal other As Money) As Boolean Implements IEquatable(Of Money).Equals\r\n", vb);
            Assert.Contains("        Dim c As Color = CType([Enum].Parse(GetType(Color), \"Green\"), Color), d As Color = CType(1, Color)\r\n", vb);
            // Enums, objects and a list's element or a pair's value joined or written by their names; a call's and a bracketed sum's integer division (a local named like the method renamed);
            // another class's property named like Bed's event.
            Assert.Contains("        Console.WriteLine(c.ToString())\r\n        Console.WriteLine(\"money \" & m.ToString() & \" picked \" & Pick(1).ToString() & CType(0, Color).ToString())\r\n", vb);
            Assert.Contains("        Dim total_Renamed As Integer = 10, count As Integer = 4\r\n        Console.WriteLine(Total() \\ count & \" made \" & Money.Made & (total_Renamed + 1) \\ count & \" \" & all(0).ToString())\r\n", vb);
            Assert.Contains("            Console.WriteLine(pair.Key & \" \" & pair.Value.ToString())\r\n", vb);
        }

        [Fact]
        public void EqualsOfAnObjectFieldCastsTheFieldWithItsQualifier()
        {
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(InstantVBConversionTests.Clean(
                "class B { public object w; }\nclass A\n{\n    object o;\n    B bb;\n    void M(object b, int c)\n    {\n" +
                "        bool e = o.Equals(b), f = this.o.Equals(b);\n        Show(c, bb.w.Equals(b));\n    }\n}\n", false), true, false, false, false);
            Assert.Contains("        Dim e As Boolean = CType(o, Object).Equals(b), f As Boolean = CType(Me.o, Object).Equals(b)\r\n" +
                "        Show(c, CType(bb.w, Object).Equals(b))\r\n", vb);
        }

        [Fact]
        public void MethodGroupsJoinedObjectsCharCastsAndCastsOfCallsBecomeValidVB()
        {
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(InstantVBConversionTests.Clean(
                "enum Kind { Start, End }\nenum Level { Low, High }\nstruct Point\n{\n    public int X;\n    public static Point operator +(Point a, Point b) { a.X += b.X; return a; }\n}\n" +
                "class Item\n{\n    public Point Where { get; set; }\n    public Kind Type { get; set; }\n}\nclass Person { public Level Rank; }\nclass Meter { public event Action<double> Changed; }\nclass Program\n{\n" +
                "    static int Twice(int x) { return x * 2; }\n    static void Main()\n    {\n        List<double> seen = new List<double>();\n        List<Person> people = new List<Person>();\n" +
                "        int[] nums = Array.ConvertAll(\"1,2\".Split(','), int.Parse);\n        Array.ForEach(nums, Console.WriteLine);\n        Func<double, double> f = Math.Sqrt;\n" +
                "        Func<int, int> g = Twice;\n        Meter t = new Meter();\n        t.Changed += seen.Add;\n        Console.WriteLine(\"top \" + (Level)people.Max(p => (int)p.Rank));\n" +
                "        List<Item> items = new List<Item>();\n        Item[] all = items.ToArray();\n        Point a = new Point(), b = new Point();\n" +
                "        Console.WriteLine(\" \" + items[1].Where + \" \" + all[all.Length - 1].Type + \" sum \" + (a + b));\n" +
                "        char next = 'b', c = 'x';\n        int code = (int)'A' + (int)next;\n        int[] counts = new int[26];\n" +
                "        counts[c - 'a']++;\n        Console.WriteLine((char)('a' + (c - 'a' + 3) % 26));\n    }\n}\n", false), true, false, false, false);
            // A method of a framework type, of a variable of one or of the class, handed on as a value.
            Assert.Contains("        Dim nums As Integer() = Array.ConvertAll(\"1,2\".Split(\",\"c), AddressOf Integer.Parse)\r\n        Array.ForEach(nums, AddressOf Console.WriteLine)\r\n" +
                "        Dim f As Func(Of Double, Double) = AddressOf Math.Sqrt\r\n        Dim g As Func(Of Integer, Integer) = AddressOf Twice\r\n", vb);
            Assert.Contains("        AddHandler t.Changed, AddressOf seen.Add\r\n", vb);
            // A cast of a call whose argument holds brackets of its own, joined to a string by its name.
            Assert.Contains("        Console.WriteLine(\"top \" & CType(people.AsEnumerable().Max(Function(p) CInt(p.Rank)), Level).ToString())\r\n", vb);
            // A class's property read from a list's element, an enum member of an element at an expression, a bracketed operation of a structure declaring it.
            Assert.Contains("        Console.WriteLine(\" \" & items(1).Where.ToString() & \" \" & all(all.Length - 1).Type.ToString() & \" sum \" & (a + b).ToString())\r\n", vb);
            // A char's code cast to int, char arithmetic within a cast to char and in an element's index.
            Assert.Contains("        Dim code As Integer = AscW(\"A\"c) + AscW([next])\r\n", vb);
            Assert.Contains("        counts(AscW(c) - AscW(\"a\"c)) += 1\r\n        Console.WriteLine(ChrW((AscW(\"a\"c) + (AscW(c) - AscW(\"a\"c) + 3) Mod 26)))\r\n", vb);
        }
    }
}
