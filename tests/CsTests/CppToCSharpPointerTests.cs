/*
 * Converts C++ snippets that use pointers and arrays, and checks how the engine removes pointer
 * syntax. Declarations lose their stars, dereferences and address-of disappear, function-pointer
 * parameters become delegates, and pointer offsets become indexes.
 */
extern alias CppToCSharp;

using Xunit;
using Engine = CppToCSharp::Dorbevo.Engine;

namespace CsTests
{
    // 049's pointer and array passes, through the engine's snippet conversion.
    public class CppToCSharpPointerTests
    {
        // Pointers: declarations.
        [Fact]
        public void PointerDeclarationsLoseTheirMarks()
        {
            // In the expected output, char* becomes string, the indexed int* parameter and field
            // become int[], and the FILE and Logger pointers become plain references. makeArray is
            // a global function, so it turns into a static method returning int[].
            string cs = Engine.ConvertCode("class Logger\n{\npublic:\n    void Write(char* text, int* counts)\n    {\n        counts[0] = levels[1];\n    }\n" +
                "private:\n    FILE *file;\n    Logger *next;\n    int *levels;\n};\n\nint* makeArray(int n)\n{\n    int* p = new int[n];\n    p[0] = n;\n    return p;\n}\n");
            Assert.Contains(" string text, int[] counts)", cs);
            Assert.Contains("    private FILE file;\r\n    private Logger next;\r\n    private int[] levels;", cs);
            Assert.Contains("    public static int[] makeArray(int n)", cs);
        }

        // Pointers: uses.
        [Fact]
        public void DereferencesGoAndPointerArithmeticIsNoted()
        {
            string cs = Engine.ConvertCode("class Widget\n{\npublic:\n    int v;\n};\nvoid take(Widget* w)\n{\n}\n" +
                "int sum(int* a, int n)\n{\n    int s = 0;\n    int* q = a;\n    while (n-- > 0)\n    {\n        s += *q;\n        q++;\n    }\n    return s;\n}\n" +
                "void setValue(int* px, int k)\n{\n    *px = 10 * k;\n    Widget w;\n    take(&w);\n}\n");
            // The q++ on q brings the arithmetic note. *q and *px simply lose the star, and &w
            // becomes w.
            Assert.Contains("//TODO: Pointer arithmetic is detected on this variable", cs);
            Assert.Contains("            s += q;", cs);
            Assert.Contains("        px = 10 * k;", cs);
            Assert.Contains("        take(w);", cs);
        }

        // Pointers: a function pointer parameter takes a delegate.
        [Fact]
        public void FunctionPointerParameterBecomesADelegate()
        {
            string cs = Engine.ConvertCode("int applyOp(int (*fn)(int, int), int a, int b)\n{\n    return fn(a, b);\n}\n");
            // The fn parameter gives rise to a delegate type named fnDelegate, whose unnamed int
            // parameters get generated names.
            Assert.Contains(" int fnDelegate(int NamelessParameter1, int NamelessParameter2);", cs);
            Assert.Contains("    public static int applyOp(fnDelegate fn, int a, int b)", cs);
        }

        // Arrays: element access.
        [Fact]
        public void ArrayElementsAreReachedAsCSharpIndexes()
        {
            string cs = Engine.ConvertCode("void arrays()\n{\n    double grid[3][4];\n    grid[1][2] = 0.5;\n    int values[4];\n" +
                "    *(values + 1) = 2;\n    *values = 3;\n}\nvoid fill(int* a)\n{\n    a[0] = 1;\n    *(a + 1) = 2;\n}\n");
            // A two-dimensional C++ array is indexed as a rectangular C# array. *(values + 1) and
            // *values become values[1] and values[0], and the same holds for the pointer parameter
            // a, which turns into int[].
            Assert.Contains("        grid[1, 2] = 0.5;", cs);
            Assert.Contains("        values[1] = 2;\r\n        values[0] = 3;", cs);
            Assert.Contains("    public static void fill(int[] a)\r\n    {\r\n        a[0] = 1;\r\n        a[1] = 2;", cs);
        }
    }
}
