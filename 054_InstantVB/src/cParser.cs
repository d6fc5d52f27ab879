/// <summary>
/// Square bracket positions for the expression walks of strings_CS.
/// </summary>
internal class cParser
{
	/// <summary>
	/// The '[' that opens the indexer closed by the ']' at position.
	/// </summary>
	internal static int bracketClosingInPosition(string expr, int position)
	{
		return strings_CS.RevparenthesisClosing(expr, position, strings_CS.inputType.Square);
	}

	/// <summary>
	/// The ']' that closes the indexer opened by the '[' at position.
	/// </summary>
	internal static int arrayIndexSegment(string expr, int position)
	{
		return strings_CS.parenthesisClosing(expr, position, strings_CS.inputType.Square);
	}
}
