using System;
using System.Collections.Generic;

/// <summary>
/// What the members scan knows of the code's own types, read as the framework and reference
/// catalogs are read (member kinds, delegates, events).
/// </summary>
internal class TypeIndex
{
	internal class EventEntry
	{
		internal string TypeName;

		internal EventEntry(string typeName)
		{
			TypeName = typeName;
		}
	}

	/// <summary>
	/// Events declared with accessors, and field-like events, by name.
	/// </summary>
	internal static Dictionary<string, EventEntry> LocalEvents = new Dictionary<string, EventEntry>();
	internal static Dictionary<string, EventEntry> FieldEvents = new Dictionary<string, EventEntry>();

	/// <summary>
	/// A method of the code of this name, with any parameter count (up to 16).
	/// </summary>
	private static bool HasMethod(string name)
	{
		for (int count = 0; count <= 16; count++)
			if (Members.HasFunction(name, count))
				return true;
		return false;
	}

	internal static bool HasMember(string memberName)
	{
		return HasMethod(memberName) || Members.GetVariable(memberName) != null;
	}

	/// <summary>
	/// 1 for a field or property, 2 for a method, 0 when unknown.
	/// </summary>
	internal static int GetMemberKind(string memberName, string typeName, bool isShared)
	{
		if (HasMethod(memberName))
			return 2;
		return Members.GetVariable(memberName) != null ? 1 : 0;
	}

	internal static int GetMethodKind(string memberName, string typeName, bool isShared, out bool found)
	{
		found = HasMethod(memberName);
		return found ? 2 : 0;
	}

	internal static bool IsMethodDefined(string methodName)
	{
		return methodName.Length > 0 && HasMethod(methodName);
	}

	internal static bool IsDelegate(string typeName)
	{
		return Members.HasUserDelegate(typeName);
	}
}
