using System.Collections.Generic;

/// <summary>
/// Where the conversion stands: the namespaces and types entered, with their template
/// parameters. Statements knows it as CurrentContext, the obfuscated passes as _g1031.
/// </summary>
internal static class Scope
{
	private static readonly List<string> namespaces = new List<string>();
	private static readonly List<string> types = new List<string>();
	private static readonly List<bool> templates = new List<bool>();
	internal static string CurrentBaseClass = "";

	internal static void Reset()
	{
		namespaces.Clear();
		types.Clear();
		templates.Clear();
		CurrentBaseClass = "";
	}

	internal static int NamespaceDepth { get { return namespaces.Count; } }
	internal static string CurrentNamespace { get { return string.Join(".", namespaces.ToArray()); } }
	internal static string CurrentTypeName { get { return types.Count > 0 ? types[types.Count - 1] : ""; } }
	internal static string QualifiedTypeName { get { return string.Join(".", types.ToArray()); } }
	internal static bool InTemplate { get { return templates.Contains(true); } }

	internal static void EnterNamespace(string name)
	{
		namespaces.Add(name);
	}

	internal static void ExitNamespace()
	{
		if (namespaces.Count > 0)
			namespaces.RemoveAt(namespaces.Count - 1);
	}

	internal static string GetCurrentNamespace()
	{
		return CurrentNamespace;
	}

	internal static void EnterType(string name, List<string> templateParameters)
	{
		types.Add(name);
		templates.Add(templateParameters != null && templateParameters.Count > 0);
	}

	internal static void ExitType()
	{
		if (types.Count > 0) {
			types.RemoveAt(types.Count - 1);
			templates.RemoveAt(templates.Count - 1);
		}
		CurrentBaseClass = "";
	}
}

/// <summary>
/// Scope as Statements reads it.
/// </summary>
internal static class CurrentContext
{
	internal static bool IsAcquiringCodeDetails;
	internal static string CurrentDeclarationKind = "";
	internal static string CurrentBaseClassName { get { return Scope.CurrentBaseClass; } set { Scope.CurrentBaseClass = value; } }
	internal static int NamespaceDepth { get { return Scope.NamespaceDepth; } }
	// The namespace-qualified name of the type (or namespace) being converted.
	internal static string QualifiedContextName { get { string ns = Scope.CurrentNamespace; return ns.Length > 0 && Scope.QualifiedTypeName.Length > 0 ? ns + "." + Scope.QualifiedTypeName : ns + Scope.QualifiedTypeName; } }
	internal static string QualifiedClassName { get { return QualifiedContextName; } }
	internal static bool IsTemplateContext { get { return Scope.InTemplate; } }

	internal static void Reset()
	{
		Scope.Reset();
	}

	internal static void EnteringContext(string name, List<string> friendFunctions)
	{
		Scope.EnterType(name, null);
	}

	internal static void EnteringNamespace(string name)
	{
		Scope.EnterNamespace(name);
	}

	internal static void ExitingContextualLevel()
	{
		Scope.ExitType();
	}

	internal static void ExitingNamespace()
	{
		Scope.ExitNamespace();
	}

	internal static string GetCurrentClassName()
	{
		return Scope.CurrentTypeName;
	}

	internal static string GetCurrentNamespace()
	{
		return Scope.CurrentNamespace;
	}
}

/// <summary>
/// Scope as the obfuscated passes read it.
/// </summary>
internal static class _g1031
{
	// The demo line limit was checked for this text.
	internal static bool _g1038;
	// Structures are added inside a template.
	internal static bool InTemplateStructure { get { return Scope.InTemplate; } }
	internal static bool InTemplate { get { return Scope.InTemplate; } }
	// The structure being declared.
	internal static string CurrentTypeName { get { return Scope.CurrentTypeName; } }

	// A constructor bears the name of its structure.
	internal static string GetConstructorName()
	{
		return Scope.CurrentTypeName;
	}

	internal static int GetTemplateParameterIndex(string typeName)
	{
		return InTemplate ? Analyzer.TemplateParameterIndex(typeName) : -1;
	}
}
