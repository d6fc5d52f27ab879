using System.Collections.Generic;

/// <summary>
/// A structure (class, struct, interface, delegate) that CompilationUnitManager keeps: its kind,
/// bases, members by name with their overload signatures, attributes and operator flags.
/// </summary>
internal class _g313
{
	internal _g313(string name, ParameterType kind, List<string> baseTypes, bool isTemplate)
	{
		_g82 = name;
		_g316 = kind;
		_g322 = baseTypes;
		_g324 = isTemplate;
	}
	internal string _g82;
	internal _g1399 _g315;
	internal ParameterType _g316;
	internal bool _g317;
	internal bool _g318;
	internal List<string> _g319 = new List<string>();
	// Implemented members, then pure (abstract) members, each by name with their overloads.
	internal Dictionary<string, List<_g309>> _g320 = new Dictionary<string, List<_g309>>();
	internal Dictionary<string, List<_g309>> _g321 = new Dictionary<string, List<_g309>>();
	internal List<string> _g322;
	internal bool _g323;
	internal bool _g324;
	internal bool _g325;
	internal bool _g326;
	internal bool _g327;
	internal bool _g328;

	/// <summary>
	/// Records a method by its declaration line: a pure one ("= 0" or abstract) among the pure members.
	/// </summary>
	internal void _g332(string name, string line, bool isManaged)
	{
		string[] signature = new string[0];
		string[] managedTypes = null;
		_g176._g216(line, isManaged, ref signature, ref managedTypes);
		string code = line.Replace(" ", "");
		bool isPure = code.EndsWith(")=0;") || code.EndsWith("=0;") && code.Contains(")") || line.Contains(" abstract");
		Add(isPure ? _g321 : _g320, name, signature);
	}

	/// <summary>
	/// Records a field: it has no signature.
	/// </summary>
	internal void _g333(string name, string line, bool isManaged)
	{
		Add(_g320, name, new string[0]);
	}

	private static void Add(Dictionary<string, List<_g309>> members, string name, string[] signature)
	{
		if (!members.ContainsKey(name))
			members.Add(name, new List<_g309>());
		members[name].Add(new _g309(name, signature));
	}
}

/// <summary>
/// One overload of a structure member: its name and parameter type signature.
/// </summary>
internal class _g309
{
	internal _g309(string name, string[] signature)
	{
		_g82 = name;
		_g311 = signature;
	}
	internal string _g82;
	internal string[] _g311;
}

/// <summary>
/// An indexer of a type: its name, parameter count and the definition text before its name.
/// </summary>
internal class _g303
{
	internal _g303(string name, int parameterCount, string definitionPrefix)
	{
		_g82 = name;
		_g305 = parameterCount;
		_g306 = definitionPrefix;
	}
	internal string _g82;
	internal int _g305;
	internal string _g306;
}

/// <summary>
/// A type alias of a structure: the alias name, its definition, its base type and context.
/// </summary>
internal class _g1399
{
	internal _g1399(string name, string definition, string baseType, string context)
	{
		_g82 = name;
		_g1402 = definition;
		_g1403 = baseType;
		_g1404 = context;
	}
	internal string _g82;
	internal string _g1402;
	internal string _g1403;
	internal string _g1404;
}
