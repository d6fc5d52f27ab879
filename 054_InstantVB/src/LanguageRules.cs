/// <summary>
/// Which framework type names a C# source can reach by its short name.
/// </summary>
internal class LanguageRules
{
	/// <summary>
	/// C# code reaches the VB run-time types (Microsoft.VisualBasic) only by their full names, so
	/// a short name never matches them.
	/// </summary>
	internal static bool MatchesLanguageCase(string fullTypeName)
	{
		return !fullTypeName.StartsWith("Microsoft.VisualBasic.");
	}
}
