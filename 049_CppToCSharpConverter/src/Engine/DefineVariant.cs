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
/// The define table of _g75: every variant of each defined constant, by name.
/// </summary>
internal class _g1069
{
	internal Dictionary<string, List<DefineVariant>> _g91 = new Dictionary<string, List<DefineVariant>>();

	internal void _g1070(string name, DefineVariant variant)
	{
		if (!_g91.ContainsKey(name))
			_g91.Add(name, new List<DefineVariant>());
		_g91[name].Add(variant);
	}

	/// <summary>
	/// Uses of defined constants in a code line refer to the defines class that Engine writes.
	/// </summary>
	internal void _g1072(ref string line)
	{
		if (line.TrimStart().StartsWith("#"))
			return;
		foreach (string name in _g91.Keys)
			if (Strings.IndexOfWord(line, name, 0, false, true) > -1 && Strings.IndexOfWord(line, Conversion.DefinesClassName + "." + name, 0, false, true) == -1)
				Strings.ReplaceAll(ref line, name, Conversion.DefinesClassName + "." + name, true, false, true);
	}
}
