using System;
using System.Collections.Generic;

/// <summary>
/// Facts about types shared by the two type catalogs (Conversion.FrameworkData and
/// Conversion.ReferenceData) and the members scan: interface descriptions and name checks.
/// </summary>
internal class TypeRegistry
{
	/// <summary>
	/// Set once the framework assemblies have been read, after which assemblies load by name.
	/// </summary>
	internal static bool FrameworkLoaded = false;

	/// <summary>
	/// The .NET 3.5 assemblies (WPF, LINQ) are read only for the VB 2008 target.
	/// </summary>
	internal static bool TargetsNet35
	{
		get { return Conversion.SupportsVB2008Features; }
	}

	/// <summary>
	/// An interface: its base interfaces, its events and its members keyed by name, parameter
	/// count, parameter types and return type joined without separators.
	/// </summary>
	internal class InterfaceInfo
	{
		internal class InterfaceMember
		{
			internal string Name;
			internal int ParameterCount;
			internal string ParameterTypes;
			internal string ReturnType;
			internal string ParameterList;
			internal string ParameterNames;
			internal bool IsProperty;
			internal bool IsReadOnly;
			internal bool IsWriteOnly;
		}

		internal string Name;
		internal List<string> BaseInterfaces;
		internal Dictionary<string, InterfaceMember> Members = new Dictionary<string, InterfaceMember>();
		internal Dictionary<string, string> Events = new Dictionary<string, string>();

		internal InterfaceInfo(string name, List<string> baseInterfaces)
		{
			Name = name;
			BaseInterfaces = baseInterfaces ?? new List<string>();
		}

		internal void AddEvent(string eventName)
		{
			if (!Events.ContainsKey(eventName))
				Events.Add(eventName, eventName);
		}

		internal void AddMember(string name, int parameterCount, string parameterTypes, string returnType, string parameterList, string parameterNames, bool isProperty, bool isReadOnly, bool isWriteOnly)
		{
			string key = name + parameterCount.ToString() + parameterTypes + returnType;
			if (!Members.ContainsKey(key))
				Members.Add(key, new InterfaceMember { Name = name, ParameterCount = parameterCount, ParameterTypes = parameterTypes, ReturnType = returnType, ParameterList = parameterList, ParameterNames = parameterNames, IsProperty = isProperty, IsReadOnly = isReadOnly, IsWriteOnly = isWriteOnly });
		}
	}

	/// <summary>
	/// A full assembly name ("System.Xml, Version=2.0.0.0, Culture=neutral, PublicKeyToken=...").
	/// </summary>
	internal static bool IsFullyQualifiedAssemblyName(string assemblyName)
	{
		return assemblyName.IndexOf(", Version=", StringComparison.OrdinalIgnoreCase) > -1 || assemblyName.IndexOf("PublicKeyToken", StringComparison.OrdinalIgnoreCase) > -1;
	}

	/// <summary>
	/// Types whose values are read by index: arrays, strings and the collection types.
	/// </summary>
	internal static bool IsIndexableTypeName(string fullName)
	{
		return fullName.EndsWith("]") || fullName == "System.String" || fullName.StartsWith("System.Collections.") || fullName.StartsWith("System.Data.DataRowCollection") || fullName.StartsWith("System.Data.DataColumnCollection");
	}

	/// <summary>
	/// True when the converted code declares no type of this name, so a framework type that ends
	/// with it may be the one meant.
	/// </summary>
	internal static bool IsMissingType(string typeName)
	{
		return !Members.IsClass(typeName) && !Members.IsInterface(typeName) && !Members.IsStructureType(typeName) && !Members.IsEnumType(typeName);
	}
}
