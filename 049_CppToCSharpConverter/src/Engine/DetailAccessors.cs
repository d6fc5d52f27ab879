/// <summary>
/// Readable names under which Statements reads VariableDetail: each maps to the field that the
/// constructor argument in the same position fills.
/// </summary>
partial class VariableDetail {
	internal string Name { get { return _g82; } }
	internal string QualifiedClassName { get { return _g1402; } }
	internal bool IsStatic { get { return _g1700; } }
	internal bool IsConst { get { return _g1701; } }
	internal bool IsGlobal { get { return _g1703; } }
	internal bool IsKeywordName { get { return _g1705; } }
	internal string NamespaceName { get { return _g1709.TemplateArguments; } }
	internal string TemplateArguments { get { return _g1702; } }
	internal TypeDetail TypeInfo { get { return _g1709; } }
}

/// <summary>
/// Readable names of ParameterDetail.
/// </summary>
partial class ParameterDetail {
	internal bool IsByRef { get { return _g1713; } set { _g1713 = value; } }
	internal bool IsPointerOrReference { get { return _g1714; } set { _g1714 = value; } }
	internal bool IsInitializerList { get { return _g1715; } set { _g1715 = value; } }
	internal string ElementType { get { return _g1716; } set { _g1716 = value; } }
}

/// <summary>
/// Readable names of TypeDetail, the type facts that VariableDetail.TypeInfo and MethodDetail.ReturnTypeInfo hold.
/// </summary>
partial class TypeDetail {
	internal string TypeName { get { return _g1640; } }
	internal bool RequiresPointerConversion { get { return _g1677; } }
	internal bool RequiresReferenceConversion { get { return _g1678; } }
	internal void ApplyConversion(ref string statement, string matchedText, ref int matchStart, ref int matchEnd, ref bool isChanged, bool a, bool b) {
		_g1694(ref statement, matchedText, ref matchStart, ref matchEnd, ref isChanged, a, b);
	}
}
