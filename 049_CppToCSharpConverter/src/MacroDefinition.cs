/*
 * Holds one macro-style definition: its name, parameter names, replacement text and a
 * function-like flag. It can also produce a copy with its own parameter list.
 */
using System.Collections.Generic;

/// <summary>
/// A named definition with its parameter list and replacement text.
/// </summary>
internal class MacroDefinition
{
	internal string Name;
	internal string Replacement;
	internal bool IsFunctionLike;
	internal List<string> Parameters = new List<string>();

	internal MacroDefinition(string name, List<string> parameters, string replacement, bool isFunctionLike)
	{
		Name = name;
		// The caller's list is kept as is, so Parameters may be null here.
		Parameters = parameters;
		Replacement = replacement;
		IsFunctionLike = isFunctionLike;
	}

	private MacroDefinition()
	{
	}

	internal MacroDefinition Clone
	{
		// The copy always has a new list, which is left empty when Parameters is null or empty.
		get
		{
			MacroDefinition copy = new MacroDefinition();
			if (Parameters != null && Parameters.Count > 0)
			{
				copy.Parameters.AddRange(Parameters.ToArray());
			}
			copy.Name = Name;
			copy.Replacement = Replacement;
			copy.IsFunctionLike = IsFunctionLike;
			return copy;
		}
	}
}
