/// <summary>
/// Licence and edition holder, written from its callers as the unlicensed demo edition: no key is
/// held, the edition is Demo and the demo line limit is 200 code lines per conversion.
/// </summary>
static class _g19 {
	// Edition; _g75._g98 reads it as int, where 0 is the demo edition.
	internal static AccessLevel _g21 = AccessLevel.Demo;
	// Key handed to _g386._g387: the demo edition holds none.
	internal static string _g24 = "";
	// Demo line limit; _g75._g98 refuses to convert when the demo edition's limit is not 200.
	internal static int _g31 = 200;
	// Auto-properties ({ get; set; }) instead of a backing field and property.
	internal static bool _g35 = false;
	/// <summary>
	/// True when codeLineCount code lines may be converted; else shows the limit notice.
	/// </summary>
	internal static bool _g39(int codeLineCount) {
		if (_g21 != AccessLevel.Demo || codeLineCount <= _g31)
			return true;
		_g823._g856(string.Format("The demo edition converts up to {1} code lines; this code has {0}.", codeLineCount, _g31));
		return false;
	}
}
