extern alias CppToCSharp;

using System;
using System.Collections.Generic;
using System.IO;
using Xunit;
using FolderConvert = CppToCSharp::FolderConvert;

namespace CsTests
{
    // 049's folder conversion, file by file as ConverterPublicMethods.ConvertFolder runs it: a
    // C++ project's headers and .cpp files give .cs files that belong together.
    public class CppToCSharpFolderTests
    {
        [Fact]
        public void FilesOfAFolderConvertToPartsThatFitTogether()
        {
            string dir = Path.Combine(Path.GetTempPath(), "cpp2csfolder" + Guid.NewGuid().ToString("N"));
            string source = Path.Combine(dir, "source");
            Directory.CreateDirectory(source);
            Dictionary<string, string> files = new Dictionary<string, string>
            {
                { "Box.h", "#include <string>\n#include <vector>\nclass Box\n{\npublic:\n    int NameLength() const;\n    void Put(int x);\n" +
                    "    static int count;\nprivate:\n    std::string m_name;\n    std::vector<int> m_items;\n};\n" },
                { "Box.cpp", "#include \"Box.h\"\nint Box::count = 7;\nint Box::NameLength() const\n{\n    return m_name.length();\n}\n" +
                    "void Box::Put(int x)\n{\n    m_items.push_back(x);\n}\n" },
                { "shapes.cpp", "class Shape\n{\npublic:\n    virtual double Area() const = 0;\n    virtual double Scale(double f) const;\n};\n" +
                    "class Square : public Shape\n{\npublic:\n    double Area() const;\n    double Scale(double f) const;\n};\n" +
                    "double Shape::Scale(double f) const\n{\n    return Area() * f;\n}\ndouble Square::Area() const\n{\n    return 1.0;\n}\n" +
                    "double Square::Scale(double f) const\n{\n    return Shape::Scale(f) * 2;\n}\n" },
                { "geo.cpp", "namespace geo\n{\nint Twice(int x)\n{\n    return x * 2;\n}\n}\nusing namespace geo;\n" +
                    "int Add(int a, int b)\n{\n    return a + b;\n}\nclass P\n{\npublic:\n    int Get() { return Add(1, 2) + geo::Twice(3); }\n};\n" },
                { "util.h", "#define SQUARE(x) ((x) * (x))\nint Triple(int n);\nclass Counter\n{\npublic:\n    int Total() const;\n};\n" },
                { "util.cpp", "#include \"util.h\"\nint Triple(int n)\n{\n    return n * 3;\n}\nint Counter::Total() const\n{\n    return 1;\n}\n" },
                { "main.cpp", "#include \"util.h\"\nclass Calc\n{\npublic:\n    int Run(int x) { return Triple(x) + SQUARE(x) + Total() + Calc::made; }\n" +
                    "    int Total();\n    static int made;\n};\nint Calc::made = 0;\nint Calc::Total()\n{\n    return Triple(3);\n}\nint Four()\n{\n    return Triple(2);\n}\n" },
            };
            foreach (KeyValuePair<string, string> file in files)
                File.WriteAllText(Path.Combine(source, file.Key), file.Value);
            try
            {
                Dictionary<string, string> cs = new Dictionary<string, string>();
                foreach (KeyValuePair<string, string> pair in FolderConvert.GetFilePairs(source, Path.Combine(dir, "target"), FolderConvert.ParseExtensions(".cpp;.h")))
                {
                    FolderConvert.ConvertFile(pair.Key, pair.Value);
                    cs[Path.GetFileName(pair.Value)] = File.ReadAllText(pair.Value).Replace("\r\n", "\n");
                }
                // The header's class and the .cpp's methods are parts of one class; the header's
                // static member takes its value from the .cpp, and the methods read its fields.
                // (static and new come from the keyword table, which stays encoded.)
                Assert.Matches(@"\npublic partial class Box\n\{\n    public \S+ int count = 7;\n    private string m_name;\n    private List<int> m_items = \S+ List<int>\(\);\n\}$", cs["Box.h.cs"]);
                Assert.DoesNotContain("count", cs["Box.cs"]);
                Assert.Contains("    public int NameLength()\n    {\n        return m_name.Length;\n    }\n    public void Put(int x)\n    {\n        m_items.Add(x);", cs["Box.cs"]);
                // Methods defined outside their class keep virtual and override and call the base.
                Assert.Contains("public abstract partial class Shape\n", cs["shapes.cs"]);
                Assert.Contains("    public virtual double Scale(double f)\n", cs["shapes.cs"]);
                Assert.Contains("    public override double Area()\n", cs["shapes.cs"]);
                Assert.Contains("    public override double Scale(double f)\n    {\n        return base.Scale(f) * 2;", cs["shapes.cs"]);
                // Each file's globals class is a part of one; a namespace's function is called there.
                Assert.StartsWith("using geo;\n\npublic static partial class GlobalMembers\n{\n    public static int Twice(int x)", cs["geo.cs"].TrimStart('\uFEFF'));
                Assert.Contains("        return GlobalMembers.Add(1, 2) + GlobalMembers.Twice(3);", cs["geo.cs"]);
                // A global function that only an included header declares (a prototype) is called
                // there too; a method the header declares in its class, one the file defines
                // outside its class, the class of a static member's definition, a macro and a call
                // in the globals class itself stay as they are.
                Assert.Contains("        return GlobalMembers.Triple(x) + ((x) * (x)) + Total() + Calc.made;", cs["main.cs"]);
                Assert.Contains("        return Triple(2);", cs["main.cs"]);
                // So is it from a method defined outside its class.
                Assert.Contains("        return GlobalMembers.Triple(3);", cs["main.cs"]);
            }
            finally
            {
                Directory.Delete(dir, true);
            }
        }
    }
}
