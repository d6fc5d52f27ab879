/*
 * Converts one C++ source with a set of options applied through WithOptions, which is passed
 * setting names each followed by its value. The test then checks that the formatting and the
 * replacements appear in the output.
 */
extern alias CppToCSharp;

using Xunit;
using Engine = CppToCSharp::Dorbevo.Engine;

namespace CsTests
{
    // 049's options, set under the names the options window saves them, reach the conversion.
    public class CppToCSharpOptionsTests
    {
        [Fact]
        public void FormattingMiscAndReplacementOptionsChangeTheConversion()
        {
            // Replacement entries are tab-separated pairs, so myfunc maps to OtherFunc and Counter
            // to Tally. The String Replacements value is a tab-separated record, and only its
            // effect of "hi" becoming "bye" is checked.
            string cs = CppToCSharpDeclarationTests.WithOptions(() => Engine.ConvertCode("class Counter\n{\npublic:\n    int Add(int x, int y = 2)\n    {\n        if (x > 0)\n        {\n" +
                "            return x + y;\n        }\n        return 0;\n    }\n};\nvoid f(int a)\n{\n    Counter c;\n    int n = c.Add(1, a);\n" +
                "    for (int i = 0; i < n; i++)\n    {\n        myfunc(\"hi\", i);\n    }\n}\n"),
                "Brace Style", "SameLine", "Indent With Tabs", "true", "Space After Keywords", "false", "Spaces Around Operators", "false",
                "Space After Commas", "false", "Space After Semicolons In For", "false", "Space Before Call Parentheses", "true",
                "Use Optional Parameters", "true", "Function Replacements", "myfunc\tOtherFunc", "Type And Member Replacements", "Counter\tTally",
                "String Replacements", "true\tfalse\thi\tbye\tAfter\tfalse\tfalse\tfalse\ttrue");
            // This expected text shows SameLine braces, tab indents, and no spaces around
            // operators, after commas or after keywords, with a space kept before call
            // parentheses. The default y=2 stays because optional parameters are on.
            Assert.Contains("public class Tally {\r\n\tpublic int Add (int x,int y=2) {\r\n\t\tif(x>0) {\r\n\t\t\treturn x+y;\r\n\t\t}", cs);
            Assert.Contains("\t\tTally c=", cs);
            Assert.Contains(" Tally ();\r\n\t\tint n=c.Add (1,a);\r\n\t\tfor(int i=0;i<n;i++) {\r\n\t\t\tOtherFunc (\"bye\",i);\r\n\t\t}", cs);
        }
    }
}
