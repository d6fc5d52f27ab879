extern alias CppToCSharp;

using System.Collections.Generic;
using Xunit;
using Engine = CppToCSharp::Dorbevo.Engine;
using Settings = CppToCSharp::DorbevoSettings;

namespace CsTests
{
    // 049's options, set under the names the options window saves them, reach the conversion.
    public class CppToCSharpOptionsTests
    {
        [Fact]
        public void FormattingMiscAndReplacementOptionsChangeTheConversion()
        {
            // Each option with its default and the value set here.
            string[,] options = {
                { "Brace Style", "NewLine", "SameLine" }, { "Indent With Tabs", "false", "true" },
                { "Space After Keywords", "true", "false" }, { "Spaces Around Operators", "true", "false" },
                { "Space After Commas", "true", "false" }, { "Space After Semicolons In For", "true", "false" },
                { "Space Before Call Parentheses", "false", "true" }, { "Use Optional Parameters", "false", "true" },
                { "Function Replacements", "", "myfunc\tOtherFunc" }, { "Type And Member Replacements", "", "Counter\tTally" },
                { "String Replacements", "", "true\tfalse\thi\tbye\tAfter\tfalse\tfalse\tfalse\ttrue" } };
            Dictionary<string, string> saved = new Dictionary<string, string>();
            for (int i = 0; i < options.GetLength(0); i++)
            {
                saved[options[i, 0]] = Settings.GetOptionValue(options[i, 0], options[i, 1]);
                Settings.SetOptionValue(options[i, 0], options[i, 2]);
            }
            try
            {
                string cs = Engine.ConvertCode("class Counter\n{\npublic:\n    int Add(int x, int y = 2)\n    {\n        if (x > 0)\n        {\n" +
                    "            return x + y;\n        }\n        return 0;\n    }\n};\nvoid f(int a)\n{\n    Counter c;\n    int n = c.Add(1, a);\n" +
                    "    for (int i = 0; i < n; i++)\n    {\n        myfunc(\"hi\", i);\n    }\n}\n");
                Assert.Contains("public class Tally {\r\n\tpublic int Add (int x,int y=2) {\r\n\t\tif(x>0) {\r\n\t\t\treturn x+y;\r\n\t\t}", cs);
                Assert.Contains("\t\tTally c=", cs);
                Assert.Contains(" Tally ();\r\n\t\tint n=c.Add (1,a);\r\n\t\tfor(int i=0;i<n;i++) {\r\n\t\t\tOtherFunc (\"bye\",i);\r\n\t\t}", cs);
            }
            finally
            {
                foreach (KeyValuePair<string, string> option in saved)
                    Settings.SetOptionValue(option.Key, option.Value);
            }
        }
    }
}
