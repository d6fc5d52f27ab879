/*
 * Converts whole C++ snippets with Engine.ConvertCode and checks fragments of the result. The
 * checks cover class layout, abstract and override, default parameters turned into overloads,
 * containers, out-of-class definitions as partial classes, implicit truth tests, member
 * replacement from the options, and refusal of over-long input. One test changes the shared
 * settings store and restores the earlier value in finally; the rest leave the store alone. Free
 * functions land in a static partial GlobalMembers class, so their bodies are indented eight
 * spaces.
 */
extern alias CppToCSharp;

using System.Linq;
using Xunit;
using Engine = CppToCSharp::Dorbevo.Engine;
using Notices = CppToCSharp::_g823;

namespace CsTests
{
    // 049's conversion engine, run as ConverterPublicMethods and FolderConvert run it. The hidden
    // keyword table stays encoded, so the passes that need its keywords go wrong where they meet
    // one; these tests check what still converts, and the demo edition's line limit.
    public class CppToCSharpEngineTests
    {
        [Fact]
        public void ClassWithMembersAndMainBecomeCSharp()
        {
            string cs = Engine.ConvertCode("#include <iostream>\nclass Point\n{\npublic:\n    Point(int x) : x_(x) {}\n" +
                "    int GetX() const { return x_; }\nprivate:\n    int x_;\n};\n\nint main()\n{\n    Point* p = new Point(1);\n" +
                "    std::cout << p->GetX() << std::endl;\n    delete p;\n    return 0;\n}\n");
            // The member initializer x_(x) becomes an assignment through this inside the
            // constructor body.
            Assert.Contains("public class Point\r\n{\r\n    public Point(int x)\r\n    {\r\n        this.x_ = x;\r\n    }", cs);
            Assert.Contains("    public int GetX()\r\n    {\r\n        return x_;\r\n    }\r\n    private int x_;\r\n}", cs);
            Assert.Contains("public static partial class GlobalMembers", cs);
            // The cout chain is split into one Console.Write per operand, with endl written as
            // "\n", and delete becomes an assignment of null.
            Assert.Contains("        Point p = new Point(1);\r\n        Console.Write(p.GetX());\r\n        Console.Write(\"\\n\");\r\n        p = null;", cs);
        }

        [Fact]
        public void PureVirtualMakesTheClassAbstractAndTheDerivedMethodAnOverride()
        {
            // The "= 0" marks Area as pure virtual, and Square's Area has the same signature
            // without virtual.
            string cs = Engine.ConvertCode("class Shape\n{\npublic:\n    virtual double Area() const = 0;\n};\n" +
                "class Square : public Shape\n{\npublic:\n    double Area() const { return 1.0; }\n};\n");
            Assert.Contains("public abstract class Shape", cs);
            // The const qualifier is dropped from the C# signature.
            Assert.Contains("    public abstract double Area();", cs);
            Assert.Contains("public class Square : Shape", cs);
            Assert.Contains("    public override double Area()", cs);
        }

        [Fact]
        public void DefaultParameterBecomesAnOverload()
        {
            string cs = Engine.ConvertCode("void Report(int count, bool verbose = false)\n{\n}\n");
            // The default value makes an overload without verbose, which calls the full one
            // passing false.
            Assert.Contains("    public static void Report(int count)\r\n    {\r\n        Report(count, false);\r\n    }", cs);
            Assert.Contains("    public static void Report(int count, bool verbose)", cs);
        }

        [Fact]
        public void StandardContainerBecomesAListWithItsMembers()
        {
            string cs = Engine.ConvertCode("#include <vector>\nvoid f()\n{\n    std::vector<int> v;\n    v.push_back(1);\n    int n = v.size();\n}\n");
            // StartsWith requires the using directive that List needs to be the very first text of
            // the output.
            Assert.StartsWith("using System.Collections.Generic;", cs);
            Assert.Contains("        List<int> v = ", cs);
            // push_back maps to Add, and size() maps to the Count property with no parentheses.
            Assert.Contains(" List<int>();\r\n        v.Add(1);\r\n        int n = v.Count;", cs);
        }

        [Fact]
        public void MethodDefinedOutsideItsClassGoesIntoAPartialPart()
        {
            // F is declared in A but defined outside it, so A is split into two partial parts: one
            // holding the field, one holding the definition.
            string cs = Engine.ConvertCode("class A\n{\npublic:\n    int F(int x);\nprivate:\n    int y;\n};\n\nint A::F(int x)\n{\n    return x + y;\n}\n");
            Assert.Contains("public partial class A\r\n{\r\n    private int y;\r\n}", cs);
            Assert.Contains("public partial class A\r\n{\r\n    public int F(int x)\r\n    {\r\n        return x + y;\r\n    }\r\n}", cs);
        }

        [Fact]
        public void VariableUsedAsATruthValueGetsAComparison()
        {
            string cs = Engine.ConvertCode("void f(int n)\n{\n    int count = n;\n    if (!count && n)\n        n--;\n}\n");
            // As an operand of &&, !count becomes count == 0 and a bare n becomes n != 0.
            Assert.Contains("if (count == 0 && n != 0)", cs);
        }

        [Fact]
        public void TypeAndMemberReplacementFromTheOptionsTakesTheMembersPlace()
        {
            const string setting = "Type And Member Replacements";
            // Read with an empty default, so the finally block writes back whatever was set
            // before.
            string saved = CppToCSharp::DorbevoSettings.GetOptionValue(setting, "");
            // As this test uses it, the value is the class-qualified member, a tab, then its
            // replacement.
            CppToCSharp::DorbevoSettings.SetOptionValue(setting, "Widget::Size\tCount");
            try
            {
                string cs = Engine.ConvertCode("class Widget\n{\npublic:\n    int Size() { return 1; }\n};\nvoid f()\n{\n    Widget w;\n    int n = w.Size();\n}\n");
                Assert.Contains("        int n = w.Count();", cs);
                // Only the call site is renamed; the method's own declaration keeps Size.
                Assert.Contains("    public int Size()", cs);
            }
            finally
            {
                CppToCSharp::DorbevoSettings.SetOptionValue(setting, saved);
            }
        }

        [Fact]
        public void DemoEditionRefusesMoreThan200CodeLines()
        {
            // Range(0, 201) yields f0 through f200, one function per line, so the input is one
            // line over the limit.
            string code = string.Join("\n", Enumerable.Range(0, 201).Select(i => "int f" + i + "() { return " + i + "; }"));
            // Over the limit, the result is an empty string and the reason is left in
            // Notices.Notice.
            Assert.Equal("", Engine.ConvertCode(code));
            Assert.Contains("up to 200 code lines", Notices.Notice);
        }

        [Fact]
        public void OrdinaryCppConvertsWhereTheJoiningSlipped()
        {
            // A snippet of statements with a while line stays statements.
            string cs = Engine.ConvertCode("int x = 0;\nfor (int i = 0; i < 10; i++)\n{\n    x += i;\n}\nwhile (x > 0)\n{\n    x--;\n}\n");
            // Statements with no enclosing function stay plain statements and are not wrapped in a
            // method.
            Assert.Contains("int x = 0;\r\nfor (int i = 0; i < 10; i++)\r\n{\r\n    x += i;\r\n}\r\nwhile (x > 0)", cs);
            // Array sizes keep their brackets.
            cs = Engine.ConvertCode("void f(int n)\n{\n    int a[5];\n    char buffer[32];\n    int* p = new int[n];\n    int x = p[1];\n}\n");
            Assert.Contains(" int[5];", cs);
            Assert.Contains("        int[] p = new int[n];\r\n        int x = p[1];", cs);
            // A char array becomes a string built from a char array of the same size.
            Assert.Contains("string buffer = new string(new char[32]);", cs);
            // A base initializer chains to the base constructor, in its class or outside it ('base'
            // comes from the keyword table).
            cs = Engine.ConvertCode("class Base\n{\npublic:\n    Base(char* v) {}\n};\nclass Derived : public Base\n{\npublic:\n    Derived() : Base(\"in\") {}\n" +
                "    Derived(int a);\n};\nDerived::Derived(int a) : Base(\"out\")\n{\n}\n");
            // \S+ stands for whatever word is written for the base call, so only its argument and
            // the empty body are fixed.
            Assert.Matches(@"public Derived\(\) : \S+\(""in""\)\r\n    \{\r\n    \}", cs);
            Assert.Matches(@"public Derived\(int a\) : \S+\(""out""\)\r\n    \{\r\n    \}", cs);
            // Managed C++ 2003 types.
            cs = Engine.ConvertCode("public __gc class Circle\n{\n    double radius;\n};\npublic __value struct Money\n{\n    int cents;\n};\n");
            // The __gc class's field becomes private and the __value struct's field becomes
            // public, following the class and struct defaults.
            Assert.Contains("public class Circle\r\n{\r\n    private double radius;\r\n}", cs);
            Assert.Contains("public struct Money\r\n{\r\n    public int cents;\r\n}", cs);
            // A function ending in a braceless if leaves the next one public static.
            cs = Engine.ConvertCode("void fill(int a)\n{\n    if (a > 0)\n        a = 1;\n}\n\nint total(int n)\n{\n    return n;\n}\n");
            // The braceless if at the end of fill must not cost total its public static modifiers.
            Assert.Contains("    public static int total(int n)", cs);
        }
    }
}
