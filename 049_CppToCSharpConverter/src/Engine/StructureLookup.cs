using System.Collections.Generic;

/// <summary>
/// Structure lookups behind CompilationUnitManager: a type name (short, qualified, or with
/// template arguments) found among the recorded structures (full name to structure) through the
/// short names (short name to full names).
/// </summary>
internal static class StructureLookup
{
	private static readonly Dictionary<string, string> resolved = new Dictionary<string, string>();

	// The full name a type name stands for; "" when it is no recorded structure.
	private static string FullName(string typeName, Dictionary<string, _g313> structures, Dictionary<string, List<string>> names)
	{
		string name = typeName.Trim().Replace("::", ".").TrimEnd('*', '&', '^', ' ');
		if (structures != null && structures.ContainsKey(name))
			return name;
		List<string> fullNames;
		string shortName = StringHelpers.GetShortTypeName(name);
		if (names.TryGetValue(shortName, out fullNames) && fullNames.Count > 0) {
			foreach (string fullName in fullNames)
				if (fullName == name || fullName.EndsWith("." + name))
					return fullName;
			return fullNames[0];
		}
		return "";
	}

	// The type is a recorded structure.
	internal static bool TypeExists(string typeName, Dictionary<string, List<string>> names)
	{
		return FullName(typeName, null, names).Length > 0;
	}

	internal static _g313 GetStructure(string typeName, Dictionary<string, _g313> structures, Dictionary<string, List<string>> names)
	{
		string fullName = FullName(typeName, structures, names);
		_g313 info;
		return fullName.Length > 0 && structures.TryGetValue(fullName, out info) ? info : null;
	}

	internal static _g313 FindStructure(string typeName, Dictionary<string, _g313> structures, Dictionary<string, List<string>> names)
	{
		return GetStructure(typeName, structures, names);
	}

	// typeName has baseName among its bases, at any depth.
	internal static bool InheritsFrom(string typeName, string baseName, Dictionary<string, _g313> structures, Dictionary<string, List<string>> names)
	{
		List<string> visited = new List<string>();
		Queue<string> pending = new Queue<string>();
		pending.Enqueue(typeName);
		while (pending.Count > 0) {
			_g313 info = GetStructure(pending.Dequeue(), structures, names);
			if (info == null || info._g322 == null || visited.Contains(info._g82))
				continue;
			visited.Add(info._g82);
			foreach (string baseType in info._g322) {
				if (StringHelpers.GetShortTypeName(baseType) == StringHelpers.GetShortTypeName(baseName))
					return true;
				pending.Enqueue(baseType);
			}
		}
		return false;
	}

	// The name an alias (typedef) resolves to; "" for other types.
	internal static string ResolveTypeName(string typeName, Dictionary<string, _g313> structures, Dictionary<string, List<string>> names)
	{
		string key = typeName.Trim();
		string result;
		if (resolved.TryGetValue(key, out result))
			return result;
		_g313 info = GetStructure(typeName, structures, names);
		result = info != null && info._g315 != null ? info._g315._g1403 : "";
		resolved[key] = result;
		return result;
	}

	// The underlying type of an alias chain; the name itself for other types.
	internal static string GetBaseTypeName(string typeName, Dictionary<string, _g313> structures, Dictionary<string, List<string>> names)
	{
		string current = typeName;
		for (int depth = 0; depth < 20; depth++) {
			_g313 info = GetStructure(current, structures, names);
			if (info == null || info._g315 == null || info._g315._g1402.Length == 0 || info._g315._g1402 == current)
				break;
			current = info._g315._g1402;
		}
		return current;
	}

	internal static void ResetCaches()
	{
		resolved.Clear();
	}
}
