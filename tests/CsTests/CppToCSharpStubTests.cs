/*
 * Runs C++ snippets through the engine and checks substrings of the C# output. The snippets cover
 * method modifiers, trailing return types, calling-convention macros, preprocessor directives, a
 * class defined in both branches of a conditional, and literal values that need a new type. The
 * last test also sets options through WithOptions and checks the copy warnings they produce.
 */
extern alias CppToCSharp;

using Xunit;
using Engine = CppToCSharp::Dorbevo.Engine;

namespace CsTests
{
    // 049's engine members that were stubs, through the conversion as the program runs it.
    public class CppToCSharpStubTests
    {
        [Fact]
        public void MethodModifiersAndReturnTypesAfterTheParameterListAndCallingConventionMacros()
        {
            string cs = Engine.ConvertCode("class B\n{\npublic:\n    virtual void F() { }\n    virtual void G() { }\n};\nclass D : public B\n{\npublic:\n" +
                "    void F() const override { }\n    virtual void G() final { }\n    virtual void H() new { }\n    STDMETHOD(Run)(int x) { return 0; }\n" +
                "    auto Half(double d) const -> double { return d / 2; }\n    STDMETHODIMP Stop() { return 0; }\n};\n");
            // const override collapses to override, virtual final becomes sealed override, and
            // virtual with new becomes new virtual.
            Assert.Contains("    public override void F()\r\n", cs);
            Assert.Contains("    public sealed override void G()\r\n", cs);
            Assert.Contains("    public new virtual void H()\r\n", cs);
            // STDMETHOD yields a virtual method returning HRESULT and STDMETHODIMP a non-virtual
            // one. The trailing -> double replaces auto as Half's return type.
            Assert.Contains("    public virtual HRESULT Run(int x)\r\n", cs);
            Assert.Contains("    public double Half(double d)\r\n", cs);
            Assert.Contains("    public HRESULT Stop()\r\n", cs);
        }

        [Fact]
        public void DirectivesConditionalBranchesAndClassesDeclaredTwice()
        {
            string cs = Engine.ConvertCode("#  define LIMIT 10\n#pragma comment(lib, \"user32.lib\")\nclass Cell\n{\npublic:\n#ifdef WIDE\n" +
                "    void Set(long x)\n    {\n#else\n    void Set(int x)\n    {\n#endif\n        v = x * LIMIT;\n    }\n    int v;\n};\n" +
                "int Twice(int n) { return n * 2; }\n");
            // The space between # and define is dropped and the macro's value is left out of the
            // C# directive. Uses of LIMIT are qualified with DefineConstants instead.
            Assert.StartsWith("#define LIMIT\r\n", cs);
            Assert.Contains("//TODO: There is no equivalent to most C++ 'pragma' directives in C#:", cs);
            Assert.Contains("        public void Set(int x)\r\n", cs);
            Assert.Contains("v = x * DefineConstants.LIMIT;\r\n        }\r\n        public int v;\r\n    }", cs);
            Assert.Contains("public static partial class GlobalMembers\r\n{\r\n    public static int Twice(int n)", cs);
            // Two definitions of Cell in the branches of one conditional both become partial
            // classes, and #ifdef turns into #if.
            cs = Engine.ConvertCode("#ifdef WIDE\nclass Cell\n{\npublic:\n    long v;\n};\n#else\nclass Cell\n{\npublic:\n    int v;\n};\n#endif\n");
            Assert.Contains("#if WIDE\r\npublic partial class Cell\r\n{\r\n    public long v;\r\n}\r\n#else\r\npublic partial class Cell\r\n", cs);
            // The source ends on a macro line closed by a backslash with nothing after it; the
            // function before it must still be converted.
            cs = Engine.ConvertCode("int Two()\n{\n    return 2;\n}\n#define ADD(a, b) \\\n    ((a) + (b)) \\");
            Assert.Contains("    public static int Two()\r\n", cs);
        }

        [Fact]
        public void BoolStringAndBracedListDeclarations()
        {
            string cs = Engine.ConvertCode("void f()\n{\n    bool done = 0;\n    char* name = 0;\n    double s = 0;\n    if (done == 0)\n    {\n" +
                "        done = 1;\n    }\n    for (auto d : {1.5, 2.5})\n    {\n        s += d;\n    }\n}\n");
            // A 0 given to or compared with a bool becomes false and a 1 becomes true, and a 0
            // given to a char* becomes null. A braced list in a range for becomes a List<double>.
            Assert.Contains("        bool done = false;\r\n        string name = null;\r\n", cs);
            Assert.Contains("        if (done == false)\r\n        {\r\n            done = true;\r\n", cs);
            Assert.Contains("        foreach (var d in new List<double>() {1.5, 2.5})\r\n", cs);
        }

        [Fact]
        public void MiscOptionsOmitRegionsAndCopyObjects()
        {
            // With LEGACY among the semicolon-separated omit tokens, the #ifdef LEGACY branch is
            // dropped and only push_back(2) remains. Detect Copy Assignment turns both the copy
            // initialization and the later assignment into a new List built from a. Each gets a
            // warning and keeps its C++ line as a comment.
            string cs = CppToCSharpDeclarationTests.WithOptions(() => Engine.ConvertCode("#include <vector>\nvoid f()\n{\n    std::vector<int> a;\n    std::vector<int> b = a;\n    std::vector<int> c;\n" +
                "    c = a;\n#ifdef LEGACY\n    c.push_back(1);\n#else\n    c.push_back(2);\n#endif\n}\n"), "Omit From Conversion Tokens", "OLD;LEGACY", "Detect Copy Assignment", "true");
            string warning = "    //WARNING: C# assigns and passes objects by reference, so a copy is made here with the class's copy constructor:\r\n";
            Assert.Contains(warning + "    //std::vector<int> b = a;\r\n        List<int> b = new List<int>(a);\r\n", cs);
            Assert.Contains(warning + "    //c = a;\r\n        c = new List<int>(a);\r\n        c.Add(2);\r\n    }", cs);
        }
    }
}
