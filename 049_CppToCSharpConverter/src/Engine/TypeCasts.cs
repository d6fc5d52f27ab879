/// <summary>
/// Casts as Engine calls them: the cast conversions of CastConversionFunctions.
/// </summary>
internal static class TypeCasts
{
	internal static void ConvertCStyleCasts(ref string line)
	{
		bool changed = false;
		CastConversionFunctions.ConvertCasts(ref line, ref changed);
	}

	// "(T*)x" and "(T&)x" casts lose their pointer/reference marks.
	internal static void CleanUp(ref string line)
	{
		line = System.Text.RegularExpressions.Regex.Replace(line, @"\(\s*([A-Za-z_][\w\.]*)\s*[\*&\^]+\s*\)", "($1)");
	}
}
