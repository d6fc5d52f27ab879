/// <summary>
/// Stand-in for the missing decoder of _g1560's hidden strings. It decodes nothing: _g390 hands each
/// value back as written, so _g1560 keeps its encoded text (and its length check reports it).
/// </summary>
static class _g386 {
	internal static void _g387(string key) {
	}
	internal static string _g390(string value) {
		return value;
	}
	internal static void _g388() {
	}
}
