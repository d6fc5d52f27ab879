/*
 * Keeps what scans record about types, members, method headers and constants in static collections
 * shared by the whole conversion, and answers queries on them. The record methods add to these
 * collections, and the name lists skip duplicates. Reset clears every collection, so names from an
 * earlier conversion remain until it runs. IsClassName, IsBaseClassOf and GetBaseClassName read
 * the type names and the base map, and QualifyEnumValues rewrites a line from DefinedConstants.
 */
using System.Collections.Generic;

/// <summary>
/// What Statements' scans record about the file's types: type and namespace definitions with
/// their bases, interfaces, members, function pointer and pointer type names, constants.
/// </summary>
internal static class TypeConverter
{
	internal static Dictionary<string, List<string>> ClassesAndTheirStatements = new Dictionary<string, List<string>>();
	/// <summary>
	/// Maps a name to its replacement text; QualifyEnumValues uses only entries whose value ends
	/// with "." plus the key, such as "Green" to "Color.Green".
	/// </summary>
	internal static Dictionary<string, string> DefinedConstants = new Dictionary<string, string>();
	/// <summary>
	/// Holds one direct base per class; a later record for the same class replaces the earlier one.
	/// </summary>
	private static readonly Dictionary<string, string> baseClasses = new Dictionary<string, string>();
	private static readonly List<string> typeNames = new List<string>();
	private static readonly List<string> memberNames = new List<string>();
	/// <summary>
	/// IsClassName rejects names listed here even when typeNames also holds them.
	/// </summary>
	private static readonly List<string> nonStructuralNames = new List<string>();
	private static readonly List<string> pointerLines = new List<string>();
	private static readonly List<string> methodHeaders = new List<string>();
	private static readonly List<string> abstractMethodHeaders = new List<string>();
	private static readonly List<string> nonStatementLines = new List<string>();

	internal static void Reset()
	{
		ClassesAndTheirStatements.Clear();
		DefinedConstants.Clear();
		baseClasses.Clear();
		typeNames.Clear();
		memberNames.Clear();
		nonStructuralNames.Clear();
		pointerLines.Clear();
		methodHeaders.Clear();
		abstractMethodHeaders.Clear();
		nonStatementLines.Clear();
	}

	internal static void RecordTypeOrNamespaceDefinition(string name, string qualifiedName, string baseClassName, ParameterType defaultAccess, List<string> baseTemplateParameters, string templateClauses)
	{
		if (!typeNames.Contains(name))
			typeNames.Add(name);
		// An empty base name records nothing and leaves any earlier base in place.
		if (baseClassName.Length > 0)
			RecordBaseClassName(name, baseClassName);
	}

	internal static void RecordBaseClassName(string className, string baseClassName)
	{
		baseClasses[className] = baseClassName;
	}

	internal static void RecordInterfaceName(string name)
	{
		if (!typeNames.Contains(name))
			typeNames.Add(name);
	}

	internal static void RecordAnonymousEnumName(string name)
	{
		// Anonymous enum names join typeNames, so IsClassName treats them like type names.
		RecordInterfaceName(name);
	}

	internal static void RecordMemberName(string name)
	{
		if (!memberNames.Contains(name))
			memberNames.Add(name);
	}

	// A function pointer type declares a name that is no structure.
	internal static void RecordNonStructuralDeclaration(string name)
	{
		if (!nonStructuralNames.Contains(name))
			nonStructuralNames.Add(name);
	}

	internal static void RecordPointerIdentifierName(string line)
	{
		pointerLines.Add(line);
	}

	internal static void RecordAbstractMethodHeader(string line)
	{
		abstractMethodHeaders.Add(line);
	}

	internal static void RecordMethodHeaderFullParametersList(string line)
	{
		methodHeaders.Add(line);
	}

	internal static void RecordMethodHeaderFullParametersList(string methodName, string line)
	{
		RecordMemberName(methodName);
		methodHeaders.Add(line);
	}

	internal static void RecordArgument(string line, string className)
	{
		RecordMemberName(Analyzer.GetDeclaredName(line));
	}

	internal static void RecordArgument(string line, string className, int indexerIndex)
	{
		// Every indexer records the same member name, so repeated indexers collapse into one
		// entry.
		RecordMemberName("operator []");
	}

	internal static void RecordNonStatementLine(string line)
	{
		nonStatementLines.Add(line);
	}

	internal static void RecordNonStatementLine()
	{
		nonStatementLines.Add("");
	}

	// A new type's members begin.
	internal static void EnterMemberContext()
	{
		nonStatementLines.Clear();
	}

	internal static bool IsMethodName(string name, Dictionary<string, List<MethodDetail>> classMethods, KeyedLists<MethodDetail> methodsByName)
	{
		// Get returns null for a name never added, which is why null is checked; the per-class
		// lists are searched only when this lookup finds nothing.
		List<MethodDetail> named = methodsByName.Get(name);
		if (named != null && named.Count > 0)
			return true;
		foreach (List<MethodDetail> methods in classMethods.Values)
			if (methods.Exists(m => m.Name == name))
				return true;
		return false;
	}

	// baseClassName is className's base at any depth.
	internal static bool IsBaseClassOf(string baseClassName, string className)
	{
		string current = className;
		// Each TryGetValue replaces current with its base, one step up per pass, and the walk
		// stops at a class with no recorded base or after 50 steps, so a cycle cannot loop
		// forever. With B based on A and C based on B, IsBaseClassOf("A", "C") finds B and then A.
		for (int depth = 0; depth < 50 && baseClasses.TryGetValue(current, out current); depth++)
			if (current == baseClassName)
				return true;
		return false;
	}

	internal static string GetBaseClassName(string className)
	{
		string baseClassName;
		return baseClasses.TryGetValue(className, out baseClassName) ? baseClassName : "";
	}

	internal static bool IsClassName(string name)
	{
		return typeNames.Contains(name) && !nonStructuralNames.Contains(name);
	}

	// Bare uses of the values of unscoped enums, as CodeConverter recorded them, are qualified
	// with their enum: "Color col = Green;" gives "Color col = Color.Green;".
	internal static void QualifyEnumValues(ref string line)
	{
		foreach (KeyValuePair<string, string> value in DefinedConstants) {
			if (!value.Value.EndsWith("." + value.Key))
				continue;
			int index = -1;
			// The search is case-sensitive, skips string literals and restarts one past the last
			// hit.
			while ((index = Strings.IndexOfWord(line, value.Key, index + 1, false, true)) > -1) {
				string before = line.Substring(0, index).TrimEnd();
				// A word that follows ".", "::" or "->" is already a member access and is left
				// alone.
				if (before.EndsWith(".") || before.EndsWith("::") || before.EndsWith("->"))
					continue;
				line = line.Insert(index, value.Value.Substring(0, value.Value.Length - value.Key.Length));
				// Moving past the inserted "Color." keeps the next search from finding the same
				// "Green" again.
				index += value.Value.Length - value.Key.Length;
			}
		}
	}
}
