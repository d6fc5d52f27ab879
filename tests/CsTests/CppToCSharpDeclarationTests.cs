/*
 * Runs the converter's engine on small C++ snippets, and on files written to a temporary folder,
 * then checks exact slices of the C# text it returns. Inputs use "\n" breaks while the output uses
 * "\r\n", so the expected strings spell out CRLF. WithOptions keeps option changes apart from
 * other tests. It points the settings store at a fresh folder and applies the given name/value
 * pairs. It then runs the conversion and points the store back. Tests that read headers create
 * their own folder and delete it afterwards.
 */
extern alias CppToCSharp;

using System;
using System.IO;
using Xunit;
using Engine = CppToCSharp::Dorbevo.Engine;
using DorbevoSettings = CppToCSharp::DorbevoSettings;
using FolderConvert = CppToCSharp::FolderConvert;

namespace CsTests
{
    // 049's engine passes for declarations, the preprocessor, attributes and enums, run through
    // Engine.ConvertCode as the snippet converter runs it and through the folder conversion's
    // file step. Words the passes take from the encoded keyword table (such as 'new') stay
    // encoded, so the checks leave them out.
    public class CppToCSharpDeclarationTests
    {
        // Runs convert with the options set to the values given, in a settings store of its own
        // (a fresh folder), then goes back to the store as it was.
        internal static string WithOptions(Func<string> convert, params string[] nameValues)
        {
            // Saved first so that the finally block can point the store back at the folder it had.
            string savedFolder = DorbevoSettings.SettingsFolder;
            // The GUID in "N" format is 32 hex digits with no hyphens, so every call gets a folder
            // name that no other run shares.
            DorbevoSettings.SettingsFolder = Path.Combine(Path.GetTempPath(), "cpp2csopt" + Guid.NewGuid().ToString("N"));
            DorbevoSettings.Reset();
            try
            {
                // The pairs are flat: the name sits at an even index and its value at the next,
                // e.g. ("Expand Macros Inline", "true") sets one option.
                for (int i = 0; i < nameValues.Length; i += 2)
                    DorbevoSettings.SetOptionValue(nameValues[i], nameValues[i + 1]);
                return convert();
            }
            finally
            {
                // Because this is in finally, the store goes back even when convert throws.
                DorbevoSettings.SettingsFolder = savedFolder;
                DorbevoSettings.Reset();
            }
        }

        [Fact]
        public void ObjectsAndContainersDeclaredWithoutInitializerAreConstructed()
        {
            // Only declarations without an initializer are involved. The vector, the map, the
            // struct and the string get built, while the int and the typedef'd pointer do not.
            string cs = Engine.ConvertCode("#include <vector>\n#include <map>\n#include <string>\nstruct Point { int x; int y; };\n" +
                "typedef Point *PointPtr;\nclass Holder\n{\npublic:\n    Point origin;\n    PointPtr last;\n};\n" +
                "void f()\n{\n    std::vector<int> values;\n    std::map<std::string, int> ages;\n    Point pt;\n    int k;\n    std::string s;\n}\n");
            // Each expected slice ends one declaration and starts the next across a CRLF, so the
            // order of the locals is pinned as well as their text.
            Assert.Contains("        List<int> values = ", cs);
            Assert.Contains(" List<int>();\r\n        Dictionary<string, int> ages = ", cs);
            Assert.Contains(" Dictionary<string, int>();\r\n        Point pt = ", cs);
            // The int stays bare, and std::string becomes string set to an empty literal instead
            // of being constructed.
            Assert.Contains(" Point();\r\n        int k;\r\n        string s = \"\";\r\n", cs);
            Assert.Contains("    public Point origin = ", cs);
            // PointPtr resolves through the typedef to Point, and being a pointer it gets no
            // initializer.
            Assert.Contains("    public Point last;\r\n", cs);
        }

        [Fact]
        public void OctalLiteralGetsATaskNote()
        {
            string cs = Engine.ConvertCode("void f()\n{\n    int mode = 0755;\n    int none = 0;\n    int hex = 0x1F;\n    double d = 0.5;\n}\n");
            Assert.Contains("        //TODO: Octal literals cannot be represented in C#:\r\n        int mode = 0755;\r\n        int none = 0;\r\n        int hex = 0x1F;\r\n        double d = 0.5;", cs);
        }

        [Fact]
        public void IncludedHeaderIsReadBesideTheFileAndInTheIncludeFolders()
        {
            string dir = Path.Combine(Path.GetTempPath(), "cpp2csinc" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(Path.Combine(dir, "lib"));
            try
            {
                File.WriteAllText(Path.Combine(dir, "Shape.h"), "#pragma once\n#define PI 3.14159\nclass Circle\n{\npublic:\n    double Area() const;\n    double r;\n};\n");
                File.WriteAllText(Path.Combine(dir, "Shape.cpp"), "#include \"Shape.h\"\ndouble Circle::Area() const\n{\n    return PI * r * r;\n}\n");
                File.WriteAllText(Path.Combine(dir, "lib", "limits.h"), "#define LIMIT 5\n");
                // The header is not converted in this step; Shape.cpp's conversion only reads it
                // to learn PI and the class.
                FolderConvert.ConvertFile(Path.Combine(dir, "Shape.cpp"), Path.Combine(dir, "Shape.cs"));
                string cs = File.ReadAllText(Path.Combine(dir, "Shape.cs"));
                Assert.Contains("        return DefineConstants.PI * r * r;", cs);
                // The header's own conversion writes its constant and its class.
                Assert.DoesNotContain("const double PI", cs);
                Assert.DoesNotContain("public double r;", cs);

                // limits.h lies only in lib and ConvertCode has no file location, so the
                // angle-bracket include can be found only through the "Header Include Folders"
                // option.
                cs = WithOptions(() => Engine.ConvertCode("#include <limits.h>\nint f()\n{\n    return LIMIT;\n}\n"), "Header Include Folders", Path.Combine(dir, "lib"));
                Assert.Contains("        return DefineConstants.LIMIT;", cs);
            }
            finally
            {
                // Recursive, so lib, the headers and the generated Shape.cs all go.
                Directory.Delete(dir, true);
            }
        }

        [Fact]
        public void FunctionMacroCallsAreExpandedInlineUnlessTheOptionIsOff()
        {
            // Expanding substitutes radius for each (x), giving ((radius) * (radius)).
            const string code = "#define SQUARE(x) ((x) * (x))\ndouble Area(double radius)\n{\n    return 3.14 * SQUARE(radius);\n}\n";
            string cs = WithOptions(() => Engine.ConvertCode(code), "Expand Macros Inline", "true");
            Assert.Contains("//NOTE: The following #define macro was replaced in-line:", cs);
            Assert.Contains("        return 3.14 * ((radius) * (radius));", cs);

            cs = WithOptions(() => Engine.ConvertCode(code), "Expand Macros Inline", "false");
            Assert.Contains("//TODO: The following #define macro was ignored, as specified on the Options dialog:", cs);
            Assert.Contains("        return 3.14 * SQUARE(radius);", cs);
        }

        [Fact]
        public void LeadingAttributeStandsOnItsOwnLineConverted()
        {
            // The snippet is C++/CLI: a ref class, an attribute on the same line as its member, a
            // returnvalue: target and a :: path inside an attribute argument.
            string cs = Engine.ConvertCode("using namespace System;\n[Serializable]\npublic ref class Person\n{\npublic:\n" +
                "    [Obsolete(\"old\")] void Old() {}\n    [returnvalue: MarshalAs(UnmanagedType::Bool)]\n    bool Ok() { return true; }\n};\n");
            Assert.Contains("[Serializable]\r\npublic class Person\r\n{\r\n    [Obsolete(\"old\")]\r\n    public void Old()", cs);
            // The returnvalue target becomes return, and UnmanagedType::Bool becomes
            // UnmanagedType.Bool.
            Assert.Contains("    [return: MarshalAs(UnmanagedType.Bool)]\r\n    public bool Ok()", cs);
            // No empty brackets may be left where an attribute was moved to a line of its own.
            Assert.DoesNotContain("[]", cs);
        }

        [Fact]
        public void ValuesOfAnUnscopedEnumAreQualifiedWithIt()
        {
            // Color is unscoped, so Red, Green and Blue are written bare; Shade is scoped and
            // already qualified with ::.
            string cs = Engine.ConvertCode("enum Color { Red, Green = 2, Blue };\nenum class Shade { Light, Dark };\n" +
                "void f(bool b)\n{\n    Color col = Green;\n    Shade s = Shade::Dark;\n    switch (col)\n    {\n    case Red:\n        break;\n    }\n    col = b ? Blue : Red;\n}\n");
            Assert.Contains("        Color col = Color.Green;\r\n        Shade s = Shade.Dark;", cs);
            Assert.Contains("case Color.Red:", cs);
            // Both arms of the conditional get the enum's name.
            Assert.Contains("        col = b ? Color.Blue : Color.Red;", cs);
            // Inside the enum body the values stay bare: the explicit = 2 is kept and the others
            // stay unnumbered.
            Assert.Contains("    Red,\r\n    Green = 2,\r\n    Blue\r\n", cs);
        }
    }
}
