using System.Collections.Generic;

/// <summary>
/// A structure (class, struct, interface, delegate) that CompilationUnitManager keeps: its kind,
/// bases, members by name with their overload signatures, attributes and operator flags.
/// </summary>
internal class StructureInfo
{
	internal StructureInfo(string name, ParameterType kind, List<string> baseTypes, bool isTemplate)
	{
		Name = name;
		Kind = kind;
		BaseTypes = baseTypes;
		IsTemplate = isTemplate;
	}
	internal string Name;
	internal AliasInfo Alias;
	internal ParameterType Kind;
	internal bool HasData;
	internal bool IsAbstract;
	internal List<string> Attributes = new List<string>();
	// Implemented members, then pure (abstract) members, each by name with their overloads.
	internal Dictionary<string, List<MemberOverload>> ImplementedMembers = new Dictionary<string, List<MemberOverload>>();
	internal Dictionary<string, List<MemberOverload>> PureMembers = new Dictionary<string, List<MemberOverload>>();
	internal List<string> BaseTypes;
	internal bool HasConstructor;
	internal bool IsTemplate;
	internal bool IsThrown;
	internal bool HasNotOperator;
	internal bool HasDereferenceOperator;
	internal bool HasArrowOperator;

	/// <summary>
	/// Records a method by its declaration line: a pure one ("= 0" or abstract) among the pure members.
	/// </summary>
	internal void AddMethod(string name, string line, bool isManaged)
	{
		string[] signature = new string[0];
		string[] managedTypes = null;
		DeclarationReader.GetParameterTypes(line, isManaged, ref signature, ref managedTypes);
		string code = line.Replace(" ", "");
		bool isPure = code.EndsWith(")=0;") || code.EndsWith("=0;") && code.Contains(")") || line.Contains(" abstract");
		Add(isPure ? PureMembers : ImplementedMembers, name, signature);
	}

	/// <summary>
	/// Records a field: it has no signature.
	/// </summary>
	internal void AddField(string name, string line, bool isManaged)
	{
		Add(ImplementedMembers, name, new string[0]);
	}

	private static void Add(Dictionary<string, List<MemberOverload>> members, string name, string[] signature)
	{
		if (!members.ContainsKey(name))
			members.Add(name, new List<MemberOverload>());
		members[name].Add(new MemberOverload(name, signature));
	}
}

/// <summary>
/// One overload of a structure member: its name and parameter type signature.
/// </summary>
internal class MemberOverload
{
	internal MemberOverload(string name, string[] signature)
	{
		Name = name;
		Signature = signature;
	}
	internal string Name;
	internal string[] Signature;
}

/// <summary>
/// An indexer of a type: its name, parameter count and the definition text before its name.
/// </summary>
internal class IndexerInfo
{
	internal IndexerInfo(string name, int parameterCount, string definitionPrefix)
	{
		Name = name;
		ParameterCount = parameterCount;
		DefinitionPrefix = definitionPrefix;
	}
	internal string Name;
	internal int ParameterCount;
	internal string DefinitionPrefix;
}

/// <summary>
/// A type alias of a structure: the alias name, its definition, its base type and context.
/// </summary>
internal class AliasInfo
{
	internal AliasInfo(string name, string definition, string baseType, string context)
	{
		Name = name;
		Definition = definition;
		BaseType = baseType;
		Context = context;
	}
	internal string Name;
	internal string Definition;
	internal string BaseType;
	internal string Context;
}
