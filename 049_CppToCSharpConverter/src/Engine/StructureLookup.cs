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
	private static string FullName(string typeName, Dictionary<string, StructureInfo> structures, Dictionary<string, List<string>> names)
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

	internal static StructureInfo GetStructure(string typeName, Dictionary<string, StructureInfo> structures, Dictionary<string, List<string>> names)
	{
		string fullName = FullName(typeName, structures, names);
		StructureInfo info;
		return fullName.Length > 0 && structures.TryGetValue(fullName, out info) ? info : null;
	}

	internal static StructureInfo FindStructure(string typeName, Dictionary<string, StructureInfo> structures, Dictionary<string, List<string>> names)
	{
		return GetStructure(typeName, structures, names);
	}

	// typeName has baseName among its bases, at any depth.
	internal static bool InheritsFrom(string typeName, string baseName, Dictionary<string, StructureInfo> structures, Dictionary<string, List<string>> names)
	{
		List<string> visited = new List<string>();
		Queue<string> pending = new Queue<string>();
		pending.Enqueue(typeName);
		while (pending.Count > 0) {
			StructureInfo info = GetStructure(pending.Dequeue(), structures, names);
			if (info == null || info.BaseTypes == null || visited.Contains(info.Name))
				continue;
			visited.Add(info.Name);
			foreach (string baseType in info.BaseTypes) {
				if (StringHelpers.GetShortTypeName(baseType) == StringHelpers.GetShortTypeName(baseName))
					return true;
				pending.Enqueue(baseType);
			}
		}
		return false;
	}

	// The name an alias (typedef) resolves to; "" for other types.
	internal static string ResolveTypeName(string typeName, Dictionary<string, StructureInfo> structures, Dictionary<string, List<string>> names)
	{
		string key = typeName.Trim();
		string result;
		if (resolved.TryGetValue(key, out result))
			return result;
		StructureInfo info = GetStructure(typeName, structures, names);
		result = info != null && info.Alias != null ? info.Alias.BaseType : "";
		resolved[key] = result;
		return result;
	}

	// The underlying type of an alias chain; the name itself for other types.
	internal static string GetBaseTypeName(string typeName, Dictionary<string, StructureInfo> structures, Dictionary<string, List<string>> names)
	{
		string current = typeName;
		for (int depth = 0; depth < 20; depth++) {
			StructureInfo info = GetStructure(current, structures, names);
			if (info == null || info.Alias == null || info.Alias.Definition.Length == 0 || info.Alias.Definition == current)
				break;
			current = info.Alias.Definition;
		}
		return current;
	}

	internal static void ResetCaches()
	{
		resolved.Clear();
	}
}
