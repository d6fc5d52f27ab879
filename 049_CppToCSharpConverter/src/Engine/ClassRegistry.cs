using System.Collections.Generic;
using System.Text.RegularExpressions;

/// <summary>
/// The classes of the file as MainPass meets them: their bases and their virtual, pure and
/// sealed methods; used to choose override or new.
/// </summary>
internal static class ClassRegistry
{
	private static readonly Dictionary<string, List<string>> bases = new Dictionary<string, List<string>>();
	private static readonly Dictionary<string, Dictionary<string, string>> methods = new Dictionary<string, Dictionary<string, string>>();
	private static string lastType = "";

	// Every file starts afresh; what the scans record (of included headers too) stays for MainPass.
	internal static void Reset()
	{
		bases.Clear();
		methods.Clear();
		lastType = "";
	}

	internal static void RecordType(string name)
	{
		lastType = name;
		if (name.Length > 0 && !bases.ContainsKey(name))
			bases.Add(name, new List<string>());
	}

	// The bases of the type recorded last.
	internal static void RecordBases(List<string> baseTypes)
	{
		if (lastType.Length > 0)
			bases[lastType] = new List<string>(baseTypes);
	}

	// kind: "virtual", "pure", "sealed" or "" (a plain method).
	internal static void RecordMethod(string className, string methodName, string kind)
	{
		if (className.Length == 0 || methodName.Length == 0)
			return;
		if (!methods.ContainsKey(className))
			methods.Add(className, new Dictionary<string, string>());
		// A definition outside the class does not repeat what its declaration says.
		if (kind.Length > 0 || !methods[className].ContainsKey(methodName))
			methods[className][methodName] = kind;
	}

	internal static string GetMethodKind(string className, string methodName)
	{
		Dictionary<string, string> members;
		string kind;
		return methods.TryGetValue(className, out members) && members.TryGetValue(methodName, out kind) ? kind : "";
	}

	internal static IEnumerable<string> TypeNames { get { return bases.Keys; } }

	internal static List<string> GetBaseClasses(string className)
	{
		List<string> result;
		return bases.TryGetValue(className, out result) ? result : null;
	}

	/// <summary>
	/// A base class (at any depth) has a method of this name: whether it is virtual there and
	/// whether it was sealed.
	/// </summary>
	internal static bool FindBaseMethod(string methodName, string className, out bool baseIsVirtual, out bool baseIsSealed)
	{
		baseIsVirtual = false;
		baseIsSealed = false;
		bool found = false;
		List<string> visited = new List<string>();
		Queue<string> pending = new Queue<string>(GetBaseClasses(className) ?? new List<string>());
		while (pending.Count > 0) {
			string baseClass = Regex.Replace(pending.Dequeue(), @"<.*$", "");
			if (visited.Contains(baseClass))
				continue;
			visited.Add(baseClass);
			Dictionary<string, string> members;
			string kind;
			if (methods.TryGetValue(baseClass, out members) && members.TryGetValue(methodName, out kind)) {
				found = true;
				baseIsVirtual = kind == "virtual" || kind == "pure";
				baseIsSealed = kind == "sealed";
				// A plain method there may override a virtual one further up, and stays virtual.
				if (kind.Length > 0)
					return true;
			}
			foreach (string next in GetBaseClasses(baseClass) ?? new List<string>())
				pending.Enqueue(next);
		}
		return found;
	}

	// Every method recorded for the class is pure.
	internal static bool IsPureAbstract(string className)
	{
		Dictionary<string, string> members;
		if (!methods.TryGetValue(className, out members) || members.Count == 0)
			return false;
		foreach (string kind in members.Values)
			if (kind != "pure")
				return false;
		return true;
	}

	internal static bool IsInterface(string name)
	{
		return IsPureAbstract(name);
	}

	// A class derived (at any depth) from an exception class.
	internal static bool IsExceptionType(string className)
	{
		List<string> baseClasses = GetBaseClasses(className);
		if (baseClasses == null)
			return false;
		foreach (string baseClass in baseClasses)
			if (baseClass.EndsWith("exception") || baseClass.EndsWith("Exception") || IsExceptionType(baseClass))
				return true;
		return false;
	}
}

/// <summary>
/// Statement analysis as Statements calls it: Analyzer's.
/// </summary>
internal static class StatementDetection
{
	internal static bool IsFriendFunctionStatement(string line)
	{
		return Analyzer.IsFriendDeclaration(line) && line.Contains("(");
	}

	internal static List<string> GetFriendFunctionStatement(string line)
	{
		List<string> result = new List<string>();
		if (IsFriendFunctionStatement(line))
			result.Add(Analyzer.GetDeclaredName(line));
		return result;
	}

	internal static bool IsDelegateStatement(string line)
	{
		return Regex.IsMatch(Analyzer.WithoutAccessLabel(line), @"^(public\s+|private\s+)?delegate\s");
	}

	// An executable statement (not a declaration).
	internal static bool IsStatement(string line)
	{
		bool isDataMemberPointer;
		string text = line.Trim();
		return text.EndsWith(";") && !Analyzer.IsVariableDeclaration(text, out isDataMemberPointer) && !text.Contains("(") == false;
	}

	internal static LineCodeType GetStatementType(string line, bool isMethodDefinition, string className, List<string> lines, int index, bool inInterface, bool afterClosedType, string attributes)
	{
		return Analyzer.GetStatementType(line, isMethodDefinition, className, lines, index, inInterface, afterClosedType, attributes);
	}

	// An event member line holds only the event value (depth: nested type level).
	internal static bool IsOnlyEventValue(string line, int depth)
	{
		return Regex.IsMatch(line.Trim(), @"^event\s+[\w:<>\^\*]+\s+\w+\s*;$");
	}

	internal static string RetrieveFunctionPointerName(string line)
	{
		return Analyzer.GetDeclaredName(line);
	}

	internal static void ConvertStructAndClassHeader(ref string line, List<string> lines, int index, LineCodeType statementType, Dictionary<string, string> renamedTypes, ref bool isValueType, ref bool isRefType, out string typeKeyword, out string typeName, out bool isAbstract, out bool isSealed)
	{
		Analyzer.ParseTypeHeader(ref line, lines, index, statementType, renamedTypes, ref isValueType, ref isRefType, out typeKeyword, out typeName, out isAbstract, out isSealed);
	}

	// The default member access of a type: static classes and unions' members public.
	internal static ParameterType ConvertCPPAccessorType(bool isStaticConstructor, bool isStaticTypeConstructor, bool isUnion)
	{
		return isUnion ? ParameterType.Value2003Type : ParameterType.ClassicType;
	}

	internal static string RetrieveEnumClassOrStructBlockName(string line)
	{
		string name = Analyzer.GetEnumName(line);
		if (name.Length > 0)
			return name;
		Match match = Regex.Match(line, @"\b(class|struct|union)\s+(\w+)");
		return match.Success ? match.Groups[2].Value : "";
	}

	internal static string RetrieveInterfaceName(string line)
	{
		return Analyzer.GetInterfaceName(line);
	}

	internal static string RetrieveNamespaceName(string line)
	{
		return Analyzer.GetNamespaceName(line);
	}
}
