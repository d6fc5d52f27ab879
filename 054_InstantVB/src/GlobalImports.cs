/*
 * Keeps two process-wide namespace lists, one parsed from configuration text and one built from
 * project imports, which callers clear, fill and then query. The config list takes precedence: a
 * project import already in it is not added again, though the project list itself can hold
 * repeats.
 */
using System;
using System.Collections.Generic;

internal class GlobalImports
{
	private static List<string> configNamespaces = new List<string>();

	private static List<string> projectImports = new List<string>();

	internal static void ClearProjectImports()
	{
		GlobalImports.projectImports.Clear();
	}

	internal static void ClearConfigNamespaces()
	{
		GlobalImports.configNamespaces.Clear();
	}

	internal static void AddConfigNamespaces(string configText)
	{
		int position = -1;
		// Each search starts one character past the previous hit, so every add namespace="
		// occurrence is visited exactly once.
		while ((position = strings_CS.InStr(configText, "add namespace=\"", position + 1, false, false)) > -1)
		{
			// The offset lands on the opening quote: in <add namespace="System.Linq"/> the match
			// is at 1 and valueStart is 15. The next steps extract the literal and drop its first
			// and last characters.
			int valueStart = position + "add namespace=".Length;
			string namespaceName = strings_CS.LeadingStringLiteral(configText.Substring(valueStart));
			namespaceName = namespaceName.Substring(1, namespaceName.Length - 2);
			if (!GlobalImports.configNamespaces.Contains(namespaceName))
			{
				GlobalImports.configNamespaces.Add(namespaceName);
			}
		}
	}

	internal static void AddProjectImport(string namespaceName)
	{
		if (!GlobalImports.configNamespaces.Contains(namespaceName))
		{
			GlobalImports.projectImports.Add(namespaceName);
		}
	}

	internal static bool HasImports
	{
		get
		{
			if (GlobalImports.projectImports.Count <= 0)
			{
				return GlobalImports.configNamespaces.Count > 0;
			}
			return true;
		}
	}

	internal static List<string> AllImports
	{
		get
		{
			List<string> imports = new List<string>();
			// Project imports come first, then config namespaces, in a fresh list each time.
			imports.AddRange(GlobalImports.projectImports);
			imports.AddRange(GlobalImports.configNamespaces);
			return imports;
		}
	}

	internal static bool IsContainingNamespaceImported(string qualifiedName)
	{
		string containingNamespace;
		// System.IO.File yields System.IO, while a name without a dot is looked up as it stands.
		int lastDot = qualifiedName.LastIndexOf(".");
		if (lastDot > -1)
		{
			containingNamespace = qualifiedName.Substring(0, lastDot);
		}
		else
		{
			containingNamespace = qualifiedName;
		}
		if (GlobalImports.projectImports.Contains(containingNamespace))
		{
			return true;
		}
		if (GlobalImports.configNamespaces.Contains(containingNamespace))
		{
			return true;
		}
		return false;
	}
}
