/**
 * @file StringUtil.cs
 * @brief Implementation of string utilities and string pool
 */

using System;

/**
 * @class StringPoolStats
 * @brief Static class to manage pool sizes of string lists
 */
static class StringPoolStats
{
	// Sizes of various string lists pools
	internal static int PoolSize1 = 0;
	internal static int PoolSize2 = 0;
	internal static int PoolSize3 = 0;
	internal static int PoolSize4 = 0;

	/**
	 * @brief Resets the sizes of the string lists pools to zero
	 */
	internal static void ResetPoolSizes()
	{
		// Counters are static and shared, so one reset clears them for every user.
		PoolSize1 = 0;
		PoolSize2 = 0;
		PoolSize3 = 0;
		PoolSize4 = 0;
	}
}

/**
 * @class StringEntry
 * @brief Represents a string entry with a value, entry type, and class or method info
 */
class StringEntry
{
	internal string Value;     ///< The value of the string entry
	/// <summary>
	/// The constructor never assigns this, so every entry starts with the default type until a
	/// caller changes it.
	/// </summary>
	internal string EntryType = Globals.DefaultEntryType; ///< Type of entry
	internal string ClassInfo; ///< Class or class-method identifier

	/**
	 * @brief Constructor to initialize StringEntry with a value and class info
	 * @param value Value of the string entry
	 * @param classInfo Class and method info
	 */
	internal StringEntry(string value, string classInfo)
	{
		Value = value;
		ClassInfo = classInfo;
	}
}

/**
 * @class VariableAssignment
 * @brief Represents a mapping from a variable to its assigned value
 */
class VariableAssignment
{
	/// <summary>
	/// Both fields stay null until assigned; no constructor sets them.
	/// </summary>
	internal string VariableName; ///< Variable name
	internal string AssignedValue; ///< Assigned value
}
