using Xunit;

namespace CsTests
{
    // 054's statement converter on casts, anonymous types and a type named like a VB keyword (issue 65).
    public class InstantVBExpressionTests2
    {
        [Fact]
        public void CastsAnonymousTypesAndKeywordNamedTypesBecomeValidVB()
        {
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(InstantVBConversionTests.Clean(
                "class Module { }\nclass Rack\n{\n    object Make(int[] a, double d, int i)\n    {\n        int[] b = (int[])a.Clone();\n" +
                "        int n = (int)d + (int)i;\n        Module[] all = new Module[2];\n        return new { Count = n, Name = \"n\" };\n    }\n}\n", false), true, false, false, false);
            Assert.Contains("    Dim b As Integer() = CType(a.Clone(), Integer())", vb);
            Assert.Contains("    Dim n As Integer = CInt(Fix(d)) + CInt(i)", vb);
            Assert.Contains("    Dim all(1) As [Module]", vb);
            Assert.Contains("    Return New With {.Count = n, .Name = \"n\"}", vb);
        }
    }
}
