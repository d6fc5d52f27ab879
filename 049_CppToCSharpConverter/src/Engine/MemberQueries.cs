/*
 * Answers questions about names in the converted code over tables the caller hands in: which
 * variable or method an expression refers to, what its type is, and whether a name is a local, a
 * field, a static field, a constant or a method of a class. Each query first cuts the expression
 * down to its leading identifier. Variable searches then try locals, then the by-name table, then
 * every class's variables. Method searches take the by-name table's first entry, or else scan each
 * class's methods. AssociateBaseClassWithVTable is the only member that changes a table it is
 * given.
 */
using System.Collections.Generic;
using System.Text.RegularExpressions;

/// <summary>
/// The queries behind Statements' public members, over the tables Statements hands in: locals,
/// class variables by class, variables by name, methods by class and by name.
/// </summary>
internal static class MemberQueries
{
	// The variable an expression names: its first identifier ("p->x" names p).
	private static string LeadingName(string expression)
	{
		// Leading '*', '&', '(' and spaces go first, so "&(*q).y" becomes "q).y" before its first
		// word is taken.
		return Strings.GetFirstWord(expression.Trim().TrimStart('*', '&', '(', ' '));
	}

	/// <summary>
	/// A derived class sees its base class's members: they are listed under it too.
	/// </summary>
	internal static void AssociateBaseClassWithVTable(string className, string baseClassName, string baseClassNameOnly, string templateClauses, Dictionary<string, List<string>> classesAndStatements, Dictionary<string, List<VariableDetail>> classVariables, KeyedLists<VariableDetail> variablesByName, Dictionary<string, List<MethodDetail>> classMethods, KeyedLists<MethodDetail> methodsByName)
	{
		// Only classesAndStatements changes: the class gets an empty list the first time it is
		// seen.
		if (!classesAndStatements.ContainsKey(className))
			classesAndStatements.Add(className, new List<string>());
		// The base class name is added once, so a repeated call adds no duplicate.
		if (!classesAndStatements[className].Contains(baseClassNameOnly))
			classesAndStatements[className].Add(baseClassNameOnly);
	}

	/// <summary>
	/// The innermost variable of that name: a local first, then by name.
	/// </summary>
	internal static bool TryGetVariable(string expression, out VariableDetail variable, List<VariableDetail> locals, Dictionary<string, List<VariableDetail>> classVariables, KeyedLists<VariableDetail> variablesByName)
	{
		// The whole search runs on this one name, so "p->x" is looked up as p.
		string name = LeadingName(expression);
		variable = null;
		// Locals are scanned from the end, so the most recently added of two same-named locals
		// wins; a null list is skipped.
		if (locals != null)
			for (int i = locals.Count - 1; i >= 0; i--)
				if (locals[i].Name == name) {
					variable = locals[i];
					return true;
				}
		// A name with no entry, or an empty list, falls through. Otherwise the last entry for the
		// name is used.
		List<VariableDetail> named = variablesByName != null ? variablesByName.Get(name) : null;
		if (named != null && named.Count > 0) {
			variable = named[named.Count - 1];
			return true;
		}
		// The last resort takes the first class variable of that name, in the dictionary's
		// enumeration order across classes.
		if (classVariables != null)
			foreach (List<VariableDetail> variables in classVariables.Values)
				foreach (VariableDetail candidate in variables)
					if (candidate.Name == name) {
						variable = candidate;
						return true;
					}
		// On false, variable is left null.
		return false;
	}

	internal static bool IsVariable(string expression, List<VariableDetail> locals, Dictionary<string, List<VariableDetail>> classVariables, KeyedLists<VariableDetail> variablesByName)
	{
		VariableDetail variable;
		return TryGetVariable(expression, out variable, locals, classVariables, variablesByName);
	}

	internal static string GetVariableTypeName(string expression, List<VariableDetail> locals, Dictionary<string, List<VariableDetail>> classVariables, KeyedLists<VariableDetail> variablesByName)
	{
		VariableDetail variable;
		// An unknown name gives "" rather than null.
		return TryGetVariable(expression, out variable, locals, classVariables, variablesByName) ? variable.TypeInfo.TypeName : "";
	}

	internal static bool TryGetMethodDetails(string expression, out string typeName, out string className, out string namespaceName, Dictionary<string, List<MethodDetail>> classMethods, KeyedLists<MethodDetail> methodsByName)
	{
		// All three outputs are set to "" first, so a caller sees empty strings when this returns
		// false.
		typeName = className = namespaceName = "";
		MethodDetail method = FindMethod(LeadingName(expression), classMethods, methodsByName);
		if (method == null)
			return false;
		// A method found with no return type info still returns true, with an empty type name.
		typeName = method.ReturnTypeInfo != null ? method.ReturnTypeInfo.TypeName : "";
		className = method.ClassName;
		namespaceName = method.NamespaceName;
		return true;
	}

	private static MethodDetail FindMethod(string name, Dictionary<string, List<MethodDetail>> classMethods, KeyedLists<MethodDetail> methodsByName)
	{
		// Unlike variable lookup, the first by-name entry is taken, and overloads are not told
		// apart.
		List<MethodDetail> named = methodsByName != null ? methodsByName.Get(name) : null;
		if (named != null && named.Count > 0)
			return named[0];
		// With no by-name hit, the first method of that name in any class is returned, in
		// dictionary order.
		if (classMethods != null)
			foreach (List<MethodDetail> methods in classMethods.Values)
				foreach (MethodDetail method in methods)
					if (method.Name == name)
						return method;
		return null;
	}

	internal static bool TryGetVariableDetails(string expression, out string typeName, out string className, out string namespaceName, List<VariableDetail> locals, Dictionary<string, List<VariableDetail>> classVariables, KeyedLists<VariableDetail> variablesByName)
	{
		typeName = className = namespaceName = "";
		VariableDetail variable;
		if (!TryGetVariable(expression, out variable, locals, classVariables, variablesByName))
			return false;
		typeName = variable.TypeInfo.TypeName;
		className = variable.QualifiedClassName;
		namespaceName = variable.NamespaceName;
		return true;
	}

	/// <summary>
	/// The type of an expression: of its variable, or the return type of its method; a member
	/// access chain ("a.b") takes the last part's.
	/// </summary>
	internal static string GetExpressionType(string expression, List<VariableDetail> locals, Dictionary<string, List<VariableDetail>> classVariables, KeyedLists<VariableDetail> variablesByName, Dictionary<string, List<MethodDetail>> classMethods, KeyedLists<MethodDetail> methodsByName, int startIndex)
	{
		// A startIndex outside 1 to Length-1 uses the whole expression. For example, "a.b" with
		// startIndex 2 looks up "b".
		return GetExpressionType(startIndex > 0 && startIndex < expression.Length ? expression.Substring(startIndex) : expression, locals, classVariables, variablesByName, classMethods, methodsByName);
	}

	internal static string GetExpressionType(string expression, List<VariableDetail> locals, Dictionary<string, List<VariableDetail>> classVariables, KeyedLists<VariableDetail> variablesByName, Dictionary<string, List<MethodDetail>> classMethods, KeyedLists<MethodDetail> methodsByName)
	{
		string text = expression.Trim();
		// Whatever BasicTypeInfo reports for the text (for a literal, say) wins before any name
		// lookup.
		string type = BasicTypeInfo.GetExpressionType(text);
		if (type.Length > 0)
			return type;
		VariableDetail variable;
		if (TryGetVariable(text, out variable, locals, classVariables, variablesByName))
			return variable.TypeInfo.TypeName;
		MethodDetail method = FindMethod(LeadingName(text), classMethods, methodsByName);
		// Falls back to the return type of a method named like the expression, or "" if there is
		// none.
		return method != null && method.ReturnTypeInfo != null ? method.ReturnTypeInfo.TypeName : "";
	}

	internal static bool IsPointerVariable(string expression, List<VariableDetail> locals, Dictionary<string, List<VariableDetail>> classVariables, KeyedLists<VariableDetail> variablesByName)
	{
		VariableDetail variable;
		// The variable counts as a pointer only when its type info asks for pointer conversion.
		return TryGetVariable(expression, out variable, locals, classVariables, variablesByName) && variable.TypeInfo.RequiresPointerConversion;
	}

	internal static bool IsArrayVariable(string expression, List<VariableDetail> locals, Dictionary<string, List<VariableDetail>> classVariables, KeyedLists<VariableDetail> variablesByName)
	{
		VariableDetail variable;
		return TryGetVariable(expression, out variable, locals, classVariables, variablesByName) && variable.TypeInfo.IsArray;
	}

	internal static bool IsMethodOfClass(string name, string className, Dictionary<string, List<MethodDetail>> classMethods)
	{
		// An argument count of -1 makes any parameter count match.
		return IsMethodOfClass(name, -1, className, classMethods);
	}

	// A method of the class (with that many parameters, unless argumentCount is negative).
	internal static bool IsMethodOfClass(string name, int argumentCount, string className, Dictionary<string, List<MethodDetail>> classMethods)
	{
		List<MethodDetail> methods;
		// An unknown class name gives false rather than throwing.
		if (!classMethods.TryGetValue(className, out methods))
			return false;
		foreach (MethodDetail method in methods)
			if (method.Name == name && (argumentCount < 0 || method.Parameters == null || method.Parameters.Length == argumentCount))
				return true;
		return false;
	}

	internal static bool IsFieldOfClass(string name, string className, Dictionary<string, List<VariableDetail>> classVariables)
	{
		List<VariableDetail> variables;
		// The name is matched exactly, and only within the given class.
		return classVariables.TryGetValue(className, out variables) && variables.Exists(v => v.Name == name);
	}

	internal static bool IsStaticFieldOfClass(string name, string className, Dictionary<string, List<VariableDetail>> classVariables)
	{
		List<VariableDetail> variables;
		// Both the name and the static flag must match.
		return classVariables.TryGetValue(className, out variables) && variables.Exists(v => v.Name == name && v.IsStatic);
	}

	internal static bool IsClassVariable(string name, out bool isGlobal, Dictionary<string, List<VariableDetail>> classVariables)
	{
		// isGlobal stays false when no class has the name; otherwise it comes from the first
		// match.
		isGlobal = false;
		foreach (List<VariableDetail> variables in classVariables.Values)
			foreach (VariableDetail variable in variables)
				if (variable.Name == name) {
					isGlobal = variable.IsGlobal;
					return true;
				}
		return false;
	}

	internal static string GetMethodReturnType(string expression, Dictionary<string, List<MethodDetail>> classMethods, KeyedLists<MethodDetail> methodsByName)
	{
		string typeName, className, namespaceName;
		return TryGetMethodDetails(expression, out typeName, out className, out namespaceName, classMethods, methodsByName) ? typeName : "";
	}

	internal static bool IsLocalVariable(string name, List<VariableDetail> locals)
	{
		// Unlike TryGetVariable, this needs a non-null locals list.
		return locals.Exists(v => v.Name == name);
	}

	// A #define constant or a const variable.
	internal static bool IsDefinedConstantOrEnumValue(string expression, List<VariableDetail> locals, Dictionary<string, List<VariableDetail>> classVariables, KeyedLists<VariableDetail> variablesByName, Dictionary<string, string> definedConstants)
	{
		string name = LeadingName(expression);
		// A name in either defines table counts at once, whatever its value.
		if (definedConstants.ContainsKey(name) || CleanupPasses.Defines.ContainsKey(name))
			return true;
		VariableDetail variable;
		// Otherwise the name must resolve to a variable marked const.
		return TryGetVariable(name, out variable, locals, classVariables, variablesByName) && variable.IsConst;
	}

	internal static bool IsKnownIdentifier(string expression, List<VariableDetail> locals, Dictionary<string, List<VariableDetail>> classVariables, KeyedLists<VariableDetail> variablesByName, Dictionary<string, List<MethodDetail>> classMethods, KeyedLists<MethodDetail> methodsByName)
	{
		// True for a resolvable variable or for any method of that name.
		return IsVariable(expression, locals, classVariables, variablesByName) || FindMethod(LeadingName(expression), classMethods, methodsByName) != null;
	}
}
