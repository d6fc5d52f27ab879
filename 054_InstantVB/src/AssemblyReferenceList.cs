using System;
using System.Collections.Generic;
using System.IO;

/// <summary>
/// The assemblies referenced so far in a conversion session, by name or file path, COM interop
/// assemblies apart.
/// </summary>
internal class AssemblyReferenceList
{
	internal class AssemblyReference
	{
		internal string Name = "";
		internal string ProjectName = "";
		internal bool IsCom;
	}

	private List<AssemblyReference> references = new List<AssemblyReference>();

	internal void Add(AssemblyReference reference)
	{
		references.Add(reference);
	}

	/// <summary>
	/// True when an assembly of this name (or the file name of this path) is in the list with the
	/// same COM kind.
	/// </summary>
	internal bool contains(string nameOrPath, bool isCom)
	{
		string name = Path.GetFileNameWithoutExtension(nameOrPath);
		foreach (AssemblyReference reference in references)
			if (reference.IsCom == isCom && (string.Equals(reference.Name, nameOrPath, StringComparison.OrdinalIgnoreCase) || string.Equals(reference.Name, name, StringComparison.OrdinalIgnoreCase)))
				return true;
		return false;
	}
}
