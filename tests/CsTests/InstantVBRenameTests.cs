/*
 * Checks the rename notes that the standard edition writes above members the members scan has
 * renamed. The test converts one C# class through the same chain as the other conversion tests,
 * then looks for each note together with the VB lines under it.
 */
using Xunit;

namespace CsTests
{
    // The members scan's renames and escapes, applied by the statement converter to the lines
    // of the members they concern (054 Instant VB, the chain of InstantVBConversionTests). Notes
    // are kept out of the demo edition, so the conversion runs as the standard one here.
    public class InstantVBRenameTests
    {
        [Fact]
        public void LocalsNamedLikeTheirFunctionOrAKeywordAndEventsReadAsValues()
        {
            // Conversion.Mode is static, so the standard mode set here lasts past this test. The
            // finally block sets it back to Demo whatever the outcome, because the other tests
            // expect the demo edition's notices.
            Conversion.Mode = Conversion.eMode.Standard;
            try
            {
                string vb = StylizeCode.BeautifyAndStylizeSourceCode(InstantVBConversionTests.Clean(
                    "class Shop\n{\n    decimal price;\n    public decimal Price { get { return price; } }\n    public event EventHandler Changed;\n    int Sum(int[] values)\n    {\n        int sum = 0;\n" +
                    "        foreach (int next in values)\n            sum += next;\n        EventHandler handler = Changed;\n        return sum;\n    }\n" +
                    "    int Count(int count)\n    {\n        int end = count;\n        return end;\n    }\n}\n", false), true, false, false, false);
                // VB names are not case-sensitive, so the field price clashes with the property
                // Price and is renamed. Every use of the field inside the getter follows the
                // rename.
                Assert.Contains("'INSTANT VB NOTE: The variable price was renamed since Visual Basic does not allow class members with the same name:\r\n    Private price_Renamed As Decimal\r\n" +
                    "    Public ReadOnly Property Price() As Decimal\r\n        Get\r\n            Return price_Renamed", vb);
                // The local sum takes the name of its function Sum and is renamed; next and end
                // are VB keywords, so they are bracketed rather than renamed. The event Changed,
                // read as a value, becomes ChangedEvent.
                Assert.Contains("'INSTANT VB NOTE: The local variable sum was renamed since Visual Basic will not allow local variables with the same name as their enclosing function or property:\r\n        Dim sum_Renamed As Integer = 0\r\n" +
                    "        For Each [next] As Integer In values\r\n            sum_Renamed += [next]\r\n        Next\r\n        Dim handler As EventHandler = ChangedEvent\r\n        Return sum_Renamed", vb);
                // A parameter named like its function is renamed in the signature and at each use.
                Assert.Contains("'INSTANT VB NOTE: The parameter count was renamed since Visual Basic will not allow parameters with the same name as their enclosing function or property:\r\n" +
                    "    Function Count(ByVal count_Renamed As Integer) As Integer\r\n        Dim [end] As Integer = count_Renamed\r\n        Return [end]", vb);
            }
            finally
            {
                Conversion.Mode = Conversion.eMode.Demo;
            }
        }
    }
}
