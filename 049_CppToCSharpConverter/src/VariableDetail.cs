/*
 * Records one declared variable: its names, declaration text, scope flags and depth, plus a
 * TypeDetail built from the type arguments, and can make a shallow copy of itself.
 */
using System.Windows.Forms;
partial class VariableDetail {
	private VariableDetail() {
	}
	/// <summary>
	/// Stores the scope arguments in fields and hands every type-related argument to a new
	/// TypeDetail kept in _g1709. _g1702 is not set here and keeps its empty default.
	/// </summary>
	internal VariableDetail(string name, string qualifiedName, string declaration, bool isStatic, bool isMember, bool isConst, string typeName, bool isParameter, bool isPointer, bool isReference, ParameterType typeKind, bool isLocal, int depth, string templateArguments, string arrayBrackets, bool isNullable, bool isArray, int arrayRank, bool iteratorFlag, bool isGlobal, string extra, int templateArgumentIndex, bool resolveFromTemplate) {
		_g82 = name;
		_g314 = qualifiedName;
		_g1402 = declaration;
		_g1699 = isStatic;
		_g1700 = isMember;
		_g1701 = isConst;
		_g1703 = isParameter;
		_g1704 = isLocal;
		// && binds tighter than ||. So for members, names that pass IsCSharpKeyword are excluded only when
		// they are "this" or "base".
		_g1705 = KeywordCheck.IsCSharpKeyword(name) && (!isMember || name != "this" && name != "base");
		_g1706 = depth;
		_g1707 = isGlobal;
		_g1709 = new TypeDetail(typeName, iteratorFlag, isPointer, isReference, typeKind, isNullable, templateArguments, arrayBrackets, isArray, arrayRank, templateArgumentIndex, resolveFromTemplate);
	}
	internal string _g82;
	internal string _g314;
	internal string _g1402;
	internal bool _g1699;
	internal bool _g1700;
	internal bool _g1701;
	internal string _g1702 = "";
	internal bool _g1703;
	internal bool _g1704;
	internal bool _g1705;
	internal int _g1706;
	internal bool _g1707;
	internal TypeDetail _g1709;
	/// <summary>
	/// Builds the copy through the private constructor and copies each field. _g1709 still refers
	/// to the same TypeDetail, so changes to its flags show through both copies.
	/// </summary>
	internal VariableDetail Clone {
		get {
			VariableDetail copy = new VariableDetail();
			copy._g82 = _g82;
			copy._g314 = _g314;
			copy._g1402 = _g1402;
			copy._g1699 = _g1699;
			copy._g1700 = _g1700;
			copy._g1701 = _g1701;
			copy._g1702 = _g1702;
			copy._g1703 = _g1703;
			copy._g1704 = _g1704;
			copy._g1705 = _g1705;
			copy._g1706 = _g1706;
			copy._g1707 = _g1707;
			copy._g1709 = _g1709;
			return copy;
		}
	}
}
