/// <summary>
/// One recorded method (also read as _g1717 by CompilationUnitManager): its name, class, flags,
/// parameters and return type facts, as Statements.RecordMethodDetail hands them in.
/// </summary>
class MethodDetail {
	internal MethodDetail(string name, string className, string qualifiedClassName, bool isTemplateContext, bool isStatic, bool isConst, bool isGlobal, bool isVariadic, bool hasDefaultArguments, string returnType, int minimumArgumentCount, int maximumArgumentCount, ParameterDetail[] parameters, bool isAbstract, bool isOperator, bool isDestructor, string templateClause, string methodNamespace, string signature, ParameterType accessibility, bool isPointerReturn, bool isReferenceReturn, bool isFunctionPointerArray, int functionPointerArrayRank, bool isInline, int declarationLineIndex, bool isExtern) {
		Name = name;
		ClassName = className;
		QualifiedClassName = qualifiedClassName;
		IsStatic = isStatic;
		IsConst = isConst;
		IsGlobal = isGlobal;
		Parameters = parameters;
		TemplateArguments = templateClause;
		NamespaceName = methodNamespace;
		OverloadKey = signature;
		// A constructor bears its class's name (the last part of a qualified one).
		IsConstructor = name == className || className.EndsWith("." + name) || className.EndsWith("::" + name);
		IsKeywordName = KeywordCheck.IsCSharpKeyword(name);
		if (returnType.Length > 0)
			ReturnTypeInfo = new TypeDetail(returnType, false, isPointerReturn, isReferenceReturn, accessibility, false, templateClause, "", false, 0, -1, false);
	}
	internal string Name;
	internal string ClassName;
	internal string QualifiedClassName;
	internal string NamespaceName;
	internal string TemplateArguments;
	internal string OverloadKey;
	internal bool IsStatic;
	internal bool IsConst;
	internal bool IsGlobal;
	internal bool IsConstructor;
	internal bool IsKeywordName;
	internal ParameterDetail[] Parameters;
	internal TypeDetail ReturnTypeInfo;
	internal string _g82 { get { return Name; } }
}
