using System.Collections.Generic;
using System.Linq;

/// <summary>
/// The conversion context of one pass of Engine.MainPass: the open blocks, the enclosing classes
/// and the state of the type, method and event being converted.
/// </summary>
internal class BlockStructure
{
	internal Stack<Block> Blocks = new Stack<Block>();
	internal Stack<ClassInfo> ClassStack = new Stack<ClassInfo>();
	internal Stack<string> AccessStack = new Stack<string>();
	internal string CurrentAccess = "";
	internal string CurrentNamespace = "";
	internal string CurrentEnumName = "";
	internal string CurrentEventName = "";
	internal string CurrentMethodName = "";
	internal bool CurrentMethodIsStatic;
	internal string ClosedTypeName = "";
	internal string PendingTypeParameters = "";
	internal string PendingConstraints = "";
	internal string GetAccessorText = "";
	internal string SetAccessorText = "";
	internal bool InMethodBody;
	internal bool InEnum;
	internal bool InInterface;
	internal bool InEventDeclaration;
	internal bool IsManagedRefType;
	internal bool IsManagedValueType;
	internal bool IsExplicitLayout;
	internal bool DeclarationsStarted;
	internal bool ReplaceThis;
	internal bool ConvertRefParameters;
	internal bool HasPendingInitializers;
	internal bool InitializersWritten;
	internal bool RequiresDispose;

	// A copy with stacks of its own, for a branch of a conditional block to start from.
	internal BlockStructure Copy()
	{
		BlockStructure copy = (BlockStructure)MemberwiseClone();
		copy.Blocks = new Stack<Block>(Blocks.Reverse().Select(block => block.Clone));
		copy.ClassStack = new Stack<ClassInfo>(ClassStack.Reverse());
		copy.AccessStack = new Stack<string>(AccessStack.Reverse());
		return copy;
	}

	internal string CurrentClassName { get { return ClassStack.Count > 0 ? ClassStack.Peek().Name : ""; } }
	// The class of a method defined outside it (Box in Box::Get), while its body is converted.
	internal string OrphanClassName = "";
	internal string MethodClassName { get { return OrphanClassName.Length > 0 ? OrphanClassName : CurrentClassName; } }
	// The name Statements files that class's members under, with its namespace.
	internal string OrphanClassKey { get { return Scope.NamespaceDepth > 0 ? Scope.CurrentNamespace + "." + OrphanClassName : OrphanClassName; } }
	// The names DeclarationPass reads the context under: namespace, class and method (by their use in a
	// call's lookup).
	internal string _g1793 { get { return CurrentNamespace; } }
	internal string _g1813 { get { return CurrentClassName; } }
	internal string _g72 { get { return CurrentMethodName; } }
	internal string OriginalClassName { get { return CurrentClassName; } }
	// The class being converted is generic.
	internal bool ClassTypeParameters { get { return ClassStack.Count > 0 && ClassStack.Peek().TypeParameters.Length > 0; } }
	internal string BaseClassName { get { return ClassStack.Count > 0 && ClassStack.Peek().BaseTypes.Count > 0 ? ClassStack.Peek().BaseTypes[0] : ""; } }

	/// <summary>
	/// The enclosing classes' names, from the outermost.
	/// </summary>
	internal List<string> QualifiedClassName {
		get {
			List<string> names = new List<string>();
			foreach (ClassInfo info in ClassStack)
				names.Insert(0, info.Name);
			return names;
		}
	}
}

/// <summary>
/// One class or struct on BlockStructure.ClassStack.
/// </summary>
internal class ClassInfo
{
	internal ClassInfo(string name, List<string> baseTypes, string typeParameters, bool isStruct)
	{
		Name = name;
		BaseTypes = baseTypes ?? new List<string>();
		TypeParameters = typeParameters;
		IsStruct = isStruct;
	}
	internal string Name;
	internal List<string> BaseTypes;
	internal string TypeParameters;
	internal bool IsStruct;
}
