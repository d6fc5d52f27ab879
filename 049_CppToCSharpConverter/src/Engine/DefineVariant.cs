using System.Collections.Generic;

/// <summary>
/// One declaration that a #define became, and whether it stood inside a conditional block.
/// </summary>
internal class DefineVariant
{
	internal DefineVariant(string name, string declaration, bool isConditional)
	{
		Name = name;
		Text = declaration;
		IsConditional = isConditional;
	}
	internal string Name;
	internal string Text;
	internal bool IsConditional;
}

/// <summary>
/// The define table of CleanupPasses: every variant of each defined constant, by name.
/// </summary>
internal class DefineTable
{
	internal Dictionary<string, List<DefineVariant>> Defines = new Dictionary<string, List<DefineVariant>>();

	internal void Add(string name, DefineVariant variant)
	{
		if (!Defines.ContainsKey(name))
			Defines.Add(name, new List<DefineVariant>());
		Defines[name].Add(variant);
	}

	/// <summary>
	/// Uses of defined constants in a code line refer to the defines class that Engine writes.
	/// </summary>
	internal void QualifyDefines(ref string line)
	{
		if (line.TrimStart().StartsWith("#"))
			return;
		foreach (string name in Defines.Keys)
			if (Strings.IndexOfWord(line, name, 0, false, true) > -1 && Strings.IndexOfWord(line, Conversion.DefinesClassName + "." + name, 0, false, true) == -1)
				Strings.ReplaceAll(ref line, name, Conversion.DefinesClassName + "." + name, true, false, true);
	}
}
