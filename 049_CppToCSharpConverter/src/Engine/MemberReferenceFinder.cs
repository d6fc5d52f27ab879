/// <summary>
/// Finds the next reference to a variable or the next call of a method in a statement, for
/// Statements' rewrites. A local or class-level name must stand on its own (not after '.',
/// '->' or '::'); a global one may carry its class or namespace qualifier.
/// </summary>
internal static class MemberReferenceFinder
{
	/// <summary>
	/// Index of the next reference to name after startIndex; -1 if none. matchStart and matchEnd
	/// delimit the text that names it (with a this-> or qualifier prefix), matchedText is that text.
	/// </summary>
	internal static int FindMemberReference(string statement, string name, ResultIdentifierType scope, int startIndex, bool isGlobal, string namespaceName, string qualifiedClassName, string templateArguments, out string matchedText, string searchClassName, out int matchStart, out int matchEnd, bool isMethod, bool isDeclaration, CodeOrigin origin)
	{
		matchedText = "";
		matchStart = matchEnd = -1;
		int index = startIndex;
		while ((index = Strings.IndexOfWord(statement, name, index + 1, false, true)) > -1) {
			int start = index;
			string before = statement.Substring(0, index).TrimEnd();
			if (before.EndsWith("this->"))
				start = before.Length - "this->".Length;
			else if (before.EndsWith("this."))
				start = before.Length - "this.".Length;
			else if (before.EndsWith(".") || before.EndsWith("->") || before.EndsWith("::") && !isGlobal)
				continue;
			if (isMethod && !statement.Substring(index + name.Length).TrimStart().StartsWith("("))
				continue;
			matchStart = start;
			matchEnd = index + name.Length;
			matchedText = statement.Substring(matchStart, matchEnd - matchStart);
			return index;
		}
		return -1;
	}

	/// <summary>
	/// Index of the next call of the method after startIndex; -1 if none.
	/// </summary>
	internal static int FindMethodCall(string statement, string name, ResultIdentifierType scope, int startIndex, bool isGlobal, string namespaceName, string qualifiedClassName, string templateArguments, bool isStatic, out string matchedText, string searchClassName, out int matchStart, out int matchEnd, string overloadKey, bool isConstructorCall, bool isDeclaration, CodeOrigin origin)
	{
		return FindMemberReference(statement, name, scope, startIndex, isGlobal, namespaceName, qualifiedClassName, templateArguments, out matchedText, searchClassName, out matchStart, out matchEnd, true, isDeclaration, origin);
	}
}
