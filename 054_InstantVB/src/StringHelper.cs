using System;

/// <summary>
/// String helpers the main form calls that strings_CS doesn't hold.
/// </summary>
internal class StringHelper
{
	private StringHelper()
	{
	}

	/// <summary>
	/// The whole number in a stored setting; 0 when it holds none.
	/// </summary>
	internal static int LongFromString(string sValue)
	{
		int iResult;
		if (sValue != null && int.TryParse(sValue.Trim(), out iResult))
		{
			return iResult;
		}
		return 0;
	}

	/// <summary>
	/// Replaces every sFind in sValue by sReplace; bMatchCase false ignores case, so ".CSPROJ"
	/// also becomes ".vbproj".
	/// </summary>
	internal static string ReplaceEx(string sValue, string sFind, string sReplace, bool bMatchCase)
	{
		StringComparison comparison = bMatchCase ? StringComparison.Ordinal : StringComparison.OrdinalIgnoreCase;
		int iPos = sValue.IndexOf(sFind, comparison);
		while (iPos > -1)
		{
			sValue = sValue.Substring(0, iPos) + sReplace + sValue.Substring(iPos + sFind.Length);
			iPos = sValue.IndexOf(sFind, iPos + sReplace.Length, comparison);
		}
		return sValue;
	}

	/// <summary>
	/// The last quoted string of a text that ends with a closing quote, quotes included:
	/// Project("{A}") = "App", "Lib\App.csproj" gives "Lib\App.csproj" with its quotes.
	/// </summary>
	internal static string UnquoteString(string sValue)
	{
		int iEnd = sValue.LastIndexOf('"');
		if (iEnd < 1)
		{
			return sValue;
		}
		int iStart = sValue.LastIndexOf('"', iEnd - 1);
		if (iStart < 0)
		{
			return sValue;
		}
		return sValue.Substring(iStart, iEnd - iStart + 1);
	}

	/// <summary>
	/// The trial usage is stored encrypted with the vendor's scheme, which this build doesn't
	/// hold; nothing is decoded and the stored usage reads as none.
	/// </summary>
	internal static long DecryptLong(string sValue)
	{
		return 0;
	}
}
