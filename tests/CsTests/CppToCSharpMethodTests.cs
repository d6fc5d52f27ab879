/*
 * Runs small C++ sources through the engine's ConvertCode and checks exact substrings of the C# it
 * returns, so indentation and CRLF line ends are part of each expectation.
 */
extern alias CppToCSharp;

using Xunit;
using Engine = CppToCSharp::Dorbevo.Engine;

namespace CsTests
{
    // 049's engine as the snippet converter runs it: what the class scan records about members
    // and methods, and destructors.
    public class CppToCSharpMethodTests
    {
        [Fact]
        public void ClassScanRecordsFieldsAndGlobalFunctions()
        {
            string cs = Engine.ConvertCode("#include <string>\nint counter = 0;\nint helper(int x) { return x + counter; }\n" +
                "class Animal\n{\npublic:\n    std::string name;\n};\n" +
                "class Dog : public Animal\n{\npublic:\n    int Len() { return helper(name.length()); }\n};\n");
            // A call from Dog's method to the global function helper comes out qualified with
            // GlobalMembers, and name.length() on the field inherited from Animal becomes the
            // Length property.
            Assert.Contains("        return GlobalMembers.helper(name.Length);", cs);
        }

        [Fact]
        public void ConstructorCallsAndDestructors()
        {
            string cs = Engine.ConvertCode("class Point\n{\npublic:\n    Point(int x) { this->x = x; }\n    ~Point() { x = 0; }\n" +
                "    Point Add(int d) { return Point(x + d); }\nprivate:\n    int x;\n};\n");
            // The temporary Point(x + d) becomes a new expression, while the destructor keeps its
            // tilde form.
            Assert.Contains("        return new Point(x + d);", cs);
            Assert.Contains("\r\n    ~Point()\r\n    {\r\n        x = 0;\r\n    }", cs);
        }
    }
}
