using Xunit;

namespace CsTests
{
    // The members scan's passes on the lines they are written for (054 Instant VB, the chain of
    // InstantVBConversionTests): the C# line before the statement converter takes it, the VB
    // line after.
    public class InstantVBMembersTests
    {
        [Fact]
        public void TypesJoinsCharsAndTheSetterValueKeepWhatTheCSharpMeans()
        {
            string vb = StylizeCode.BeautifyAndStylizeSourceCode(InstantVBConversionTests.Clean(
                "enum Category { Tool, Food }\nclass Customer { public string Name; }\nclass Shelf\n{\n    private int value;\n" +
                "    public int Value\n    {\n        get { return value; }\n        set { this.value = value; }\n    }\n" +
                "    string Find(List<Customer> customers, Category category)\n    {\n        foreach (Customer customer in customers)\n        {\n" +
                "            switch (category)\n            {\n                case Category.Tool: return \"tool \" + category;\n            }\n        }\n        return null;\n    }\n" +
                "    static int Position(int start, string text, string find)\n    {\n        Customer customer = new Customer();\n        return start + text.IndexOf(find);\n    }\n" +
                "    static string Letters(string r, char x)\n    {\n        r = r + x;\n        return r;\n    }\n}\n", false), true, false, false, false);
            // A local named like its type but for case leaves the type's name as it is.
            Assert.Contains("        For Each customer As Customer In customers\r\n            Select Case category\r\n                Case Category.Tool\r\n", vb);
            Assert.Contains("        Dim customer As New Customer()\r\n", vb);
            // An enum joined to a string by its name; an int added to IndexOf; a char joined, not its code.
            Assert.Contains("                    Return \"tool \" & category.ToString()\r\n", vb);
            Assert.Contains("        Return start + text.IndexOf(find)\r\n", vb);
            Assert.Contains("        r = r & x\r\n", vb);
            // The setter's value beside a field renamed for the property Value.
            Assert.Contains("    Private value_Renamed As Integer\r\n", vb);
            Assert.Contains("        Set(ByVal value As Integer)\r\n            Me.value_Renamed = value\r\n", vb);
        }
    }
}
