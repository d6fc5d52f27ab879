/*
 * Converts C++ functions that use C# keywords as names, array and vector initializers, range-based
 * for, do-while and sized integer types, then checks that each statement lands in its own method.
 * Where a conversion could run without end, the test runs it on a worker task with a 60-second
 * wait, so the test fails instead of hanging.
 */
extern alias CppToCSharp;

using System.Threading.Tasks;
using Xunit;
using Engine = CppToCSharp::Dorbevo.Engine;

namespace CsTests
{
    // Ordinary statements of 049's engine: a conversion that once never ended runs in a
    // bounded wait, and every statement stays in its function.
    public class CppToCSharpStatementTests
    {
        [Fact]
        public void KeywordNamesArrayInitializersRangeForDoWhileAndBasicTypesConvertInTheirFunctions()
        {
            const string code = "#include <string>\n#include <vector>\n" +
                "class Box\n{\npublic:\n    int lock;\n    int Get(int in)\n    {\n        int object = in + lock;\n        return object;\n    }\n};\n" +
                "double Total(double price, int count)\n{\n    double base = price * count;\n    return base * 1.2;\n}\n" +
                "int First()\n{\n    int a[3] = {1, 2, 3};\n    std::vector<int> v = {4, 5};\n    int s = 0;\n    for (int x : a)\n        s += x;\n    return s + v[1];\n}\n" +
                "int CountDigits(int n)\n{\n    int digits = 0;\n    do\n    {\n        n /= 10;\n        digits++;\n    } while (n != 0);\n    return digits;\n}\n" +
                "long long Mul(long long a, size_t n)\n{\n    long long r = a;\n    for (size_t i = 0; i < n; i++)\n        r += i;\n    std::string s;\n    s += \"x\";\n    return r;\n}\n";
            // Wait returns false once the time runs out, so Result is read only after the task has
            // finished and cannot block.
            Task<string> conversion = Task.Run(() => Engine.ConvertCode(code));
            Assert.True(conversion.Wait(60000), "The conversion did not end.");
            string cs = conversion.Result;

            // Names that are C# keywords (lock, in, object, base) get the @ prefix at their
            // declaration and at every use.
            Assert.Contains("    public int @lock;\r\n    public int Get(int @in)\r\n    {\r\n        int @object = @in + @lock;\r\n        return @object;\r\n    }", cs);
            Assert.Contains("        double @base = price * count;\r\n        return @base * 1.2;\r\n    }", cs);
            // The C array initializer keeps its braces under int[], std::vector becomes List<int>
            // with a collection initializer, and the one-statement range for becomes a single-line
            // foreach.
            Assert.Contains("        int[] a = {1, 2, 3};\r\n        List<int> v = new List<int>() {4, 5};\r\n        int s = 0;\r\n" +
                "        foreach (int x in a) s += x;\r\n        return s + v[1];\r\n    }", cs);
            // long long maps to long and size_t to uint, and the std::string declared without a
            // value is given an empty string.
            Assert.Contains("        } while (n != 0);\r\n        return digits;\r\n    }\r\n    public static long Mul(long a, uint n)\r\n    {\r\n" +
                "        long r = a;\r\n        for (uint i = 0; i < n; i++) r += i;\r\n        string s = \"\";\r\n        s += \"x\";\r\n        return r;\r\n    }", cs);
        }

        [Fact]
        public void FmodKeepsTheTruncatedRemainderAndSprintfAddedToACountAddsItsLength()
        {
            string cs = Engine.ConvertCode("double Wrap(double a, double b)\n{\n    return fmod(a, b);\n}\n" +
                "int Fill(char* buf, int len, int n)\n{\n    len = len + sprintf(buf, \"%d\", n);\n    return len;\n}\n");
            // fmod becomes the % operator, whose remainder on doubles takes the dividend's sign as
            // fmod does. The sprintf result added to len is split into a string.Format assignment
            // to buf, followed by adding buf.Length.
            Assert.Contains("        return ((a) % (b));\r\n", cs);
            Assert.Contains("        buf = string.Format(\"{0:D}\", n);\r\n        len += buf.Length;\r\n", cs);
        }
    }
}
