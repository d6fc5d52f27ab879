/*
 * Classifies one type name, entirely in the constructor, into flags (number kind, string,
 * nullable, pointer, collection, iterator, indexer, array shape) and nested TypeDetail objects for
 * element and indexer item types. _g1694 then uses those flags to rewrite a source line around one
 * use of a variable of that type. The constructor recurses through ResolveElementType and the
 * indexer branch, so a collection of collections yields a chain of details that _g1694 follows one
 * '[...]' at a time. _convertValue applies the pointer, address-of and copy-assignment rewrites
 * for whichever detail _g1694 has reached.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows.Forms;
partial class TypeDetail {
	/// <summary>
	/// Leaves every field at its declared default, so _g1640, TemplateArguments and ArrayBrackets
	/// are empty strings and TemplateArgumentIndex is -1.
	/// </summary>
	internal TypeDetail() {
	}
	/// <summary>
	/// Derives the flags in a fixed order: name, conversion list, array shape, basic type, pointer
	/// override, then collection, iterator and indexer flags for types with no basic equivalent,
	/// and last the element or item type. isArray takes priority over arrayBrackets; with it,
	/// ArrayRank is arrayRank and HasArrayBrackets stays false.
	/// </summary>
	internal TypeDetail(string typeName, bool iteratorFlag, bool isPointer, bool isReference, ParameterType typeKind, bool isNullable, string templateArguments, string arrayBrackets, bool isArray, int arrayRank, int templateArgumentIndex, bool resolveFromTemplate) {
		// The name returned by GetBaseTypeName is used only when it is longer than the given name.
		// Otherwise the given name is kept.
		string expandedName = CompilationUnitManager.GetBaseTypeName(typeName);
		if (expandedName.Length > typeName.Length) {
			_g1640 = expandedName;
		} else {
			_g1640 = typeName;
		}
		TemplateArguments = templateArguments;
		TemplateArgumentIndex = templateArgumentIndex;
		ResolveFromTemplate = resolveFromTemplate;
		// The out arguments set _g1651, _g1658, _g1656 and _g1663. The returned key then selects
		// the conversion list in Replacements.
		string conversionKey = DeclarationHelpers._g993(_g1640, TemplateArguments, out _g1651, out _g1658, out _g1656, out _g1663);
		// The second argument tells GetMemberReplacements whether any template arguments were
		// given.
		Replacements = MemberReplacements.GetMemberReplacements(conversionKey, TemplateArguments.Length > 0);
		if (isArray) {
			IsArray = true;
			ArrayRank = arrayRank;
		} else if (arrayBrackets.Length > 0) {
			IsArray = true;
			HasArrayBrackets = true;
			// For bracket text, the rank is one more than what CountOf returns for the "]["
			// separator.
			ArrayRank = 1 + StringHelpers.CountOf(arrayBrackets, "][", false);
			// A comma inside the brackets sets IsMultiDimensional. _g1694 acts on that flag only when a '['
			// follows the expression.
			IsMultiDimensional = arrayBrackets.Contains(",");
			ArrayBrackets = arrayBrackets;
		} else {
			IsArray = false;
		}
		TypeKind = typeKind;
		IsNullable = isNullable;
		// Nullable always implies CanBeNull, whatever the base type.
		if (IsNullable) {
			CanBeNull = true;
		}
		equivalenttype basicType = BasicTypeInfo.GetBasicType(typeName);
		IsInteger = BasicTypeInfo.IsIntegerType(basicType);
		// Integers skip the switch below, so IsValueStruct, the operator flags and, unless
		// isNullable, CanBeNull stay false for them. _g1667 is only evaluated for non-byte
		// integers; for Byte and SByte it keeps its default false.
		if (IsInteger) {
			IsByte = basicType == equivalenttype.Byte || basicType == equivalenttype.SByte;
			if (!IsByte) {
				_g1667 = basicType == equivalenttype.Long || basicType == equivalenttype.UnsignedLong || basicType == equivalenttype.UnsignedInt;
			}
		} else {
			switch (basicType) {
			case equivalenttype.Double:
				IsDouble = true;
				break;
			case equivalenttype.Float:
				IsFloat = true;
				break;
			// String sets both IsString and CanBeNull.
			case equivalenttype.String:
				IsString = true;
				CanBeNull = true;
				break;
			case equivalenttype.Boolean:
				IsBoolean = true;
				break;
			default:
				// Complex is matched only by this exact name. Nullable types skip the struct and
				// operator checks, so their operator flags stay false and CanBeNull stays true
				// from the step above.
				if (typeName == "System.Numerics.Complex") {
					IsComplex = true;
				} else if (!IsNullable) {
					IsValueStruct = CompilationUnitManager.IsValueStruct(typeName);
					if (!IsValueStruct) {
						CanBeNull = !OutputLanguage.IsValueType(typeName);
						CompilationUnitManager.GetOperatorFlags(typeName, out HasNotOperator, out HasDereferenceOperator, out HasArrowOperator);
					}
				}
				break;
			}

		}

		// IntPtr and UIntPtr count as pointers even without isPointer. The step after this clears
		// any HasDereferenceOperator or HasArrowOperator that GetOperatorFlags set.
		_g1677 = isPointer || basicType == equivalenttype.IntPtr || basicType == equivalenttype.UIntPtr;
		_g1678 = isReference;
		if (_g1677) {
			HasDereferenceOperator = false;
			HasArrowOperator = false;
		}
		// Only names with no basic equivalent reach the collection, iterator and indexer checks,
		// so a string, for example, never gets HasIndexer here, and _g1661 stays false outside
		// this branch.
		if (basicType == equivalenttype.Unknown) {
			string resolvedName;
			// Names starting with "System." are matched as they are. Other names go through ResolveTypeName,
			// and an empty result falls back to the original name.
			if (typeName.StartsWith("System.")) {
				resolvedName = typeName;
			} else {
				string mappedName = CompilationUnitManager.ResolveTypeName(typeName);
				if (mappedName.Length > 0) {
					resolvedName = mappedName;
				} else {
					resolvedName = typeName;
				}
			}
			// Each listed name sets one category flag and an unlisted name sets none;
			// ClassicMapIterator is the only one that also sets IsMapIterator.
			switch (resolvedName) {
			case "ClassicVector":
				IsVector = true;
				break;
			case "ClassicLinkedList":
				IsLinkedList = true;
				break;
			case "ClassicQueue":
				IsQueue = true;
				break;
			case "ClassicStack":
				IsStack = true;
				break;
			case "ClassicMap":
				IsMap = true;
				break;
			case "ClassicSet":
				IsSet = true;
				break;
			case "ClassicVectorIterator":
			case "ClassicQueueIterator":
			case "ClassicLinkedListIterator":
			case "ClassicStackIterator":
			case "ClassicSetIterator":
				IsIterator = true;
				break;
			case "ClassicMapIterator":
				IsIterator = true;
				IsMapIterator = true;
				break;
			case "CharEnumerator":
				IsCharEnumerator = true;
				break;
			case "System.Exception":
				IsException = true;
				break;
			}
			_g1661 = iteratorFlag;
			// StringBuilder gets one indexer named "Item" of type char, even when CompilationUnitManager lists
			// none.
			if (typeName == "System.Text.StringBuilder" || typeName == "StringBuilder") {
				HasIndexer = true;
				Indexers = new List<IndexerInfo>();
				Indexers.Add(new IndexerInfo("Item", 1, "char"));
			} else if (CompilationUnitManager.HasIndexer(typeName)) {
				HasIndexer = true;
				List<IndexerInfo> indexers = CompilationUnitManager.GetIndexers(typeName);
				if (indexers != null) {
					Indexers = new List<IndexerInfo>();
					foreach (IndexerInfo indexer in indexers) {
						Indexers.Add(new IndexerInfo(indexer.Name, indexer.ParameterCount, indexer.DefinitionPrefix));
					}
				}
			}
		}
		// A type with template arguments gets an element type, and then no item type is built even
		// if it has indexers. Only the first indexer's DefinitionPrefix decides ItemTypeDetail.
		if (templateArguments.Length > 0) {
			ResolveElementType();
		} else if (Indexers != null && !_resolvingItemType) {
			string itemTypeName;
			string itemTemplateArguments;
			string itemArrayBrackets;
			CodeHelpers.SplitTypeName(Indexers[0].DefinitionPrefix, out itemTypeName, out itemTemplateArguments, out itemArrayBrackets);
			string shortName = StringHelpers.GetShortTypeName(_g1640);
			// The flag is set when the indexer returns the type itself, so the nested constructor
			// skips this branch and the recursion stops after one level. Example: for a type Node
			// whose first indexer returns Node, shortName and itemTypeName are both "Node", the
			// flag becomes true, and the nested detail for Node gets no ItemTypeDetail.
			_resolvingItemType = itemTypeName == shortName || itemTypeName.EndsWith("." + shortName);
			ParameterType itemKind = CompilationUnitManager.GetTypeKind(itemTypeName);
			ItemTypeDetail = new TypeDetail(itemTypeName, false, false, false, itemKind, false, itemTemplateArguments, itemArrayBrackets, false, 0, -1, false);
			// The flag is static, so it must be cleared here or it would block item-type lookups
			// for every later construction.
			_resolvingItemType = false;
		}
		// IsIndexable is true when either an element type (HasElementType) or indexers (HasIndexer) are known.
		IsIndexable = HasElementType || HasIndexer;
	}
	/// <summary>
	/// Shared by all TypeDetail constructions; it is true only while the item type of a
	/// self-returning indexer is being built.
	/// </summary>
	private static bool _resolvingItemType;
	/// <summary>
	/// Type name after the GetBaseTypeName choice; later lookups such as IsIndexedCollection and
	/// GetShortTypeName read this value.
	/// </summary>
	internal string _g1640 = "";
	internal string TemplateArguments = "";
	/// <summary>
	/// Conversion list from MemberReplacements; _g1694 checks it for null before using it.
	/// </summary>
	internal List<MemberReplacement> Replacements;
	internal bool IsArray;
	internal int ArrayRank;
	internal string ArrayBrackets = "";
	internal bool HasArrayBrackets;
	internal bool IsMultiDimensional;
	/// <summary>
	/// Index of the template argument that gives the variable's type in _g1694; -1 means none.
	/// </summary>
	internal int TemplateArgumentIndex = -1;
	internal bool ResolveFromTemplate;
	internal bool IsVector;
	internal bool _g1651;
	internal bool IsLinkedList;
	internal bool IsQueue;
	internal bool IsStack;
	internal bool IsMap;
	internal bool _g1656;
	internal bool IsSet;
	internal bool _g1658;
	internal bool IsIterator;
	internal bool IsCharEnumerator;
	internal bool _g1661;
	internal bool IsMapIterator;
	internal bool _g1663;
	internal bool IsException;
	internal bool IsInteger;
	internal bool IsByte;
	internal bool _g1667;
	internal bool IsString;
	internal bool IsDouble;
	internal bool IsFloat;
	internal bool IsBoolean;
	internal bool IsComplex;
	internal bool IsNullable;
	internal ParameterType TypeKind;
	internal bool CanBeNull;
	internal bool IsValueStruct;
	/// <summary>
	/// Set for pointers and for IntPtr/UIntPtr; when true, the dereference and arrow flags are
	/// forced false and _convertValue runs its pointer rewrites.
	/// </summary>
	internal bool _g1677;
	internal bool _g1678;
	internal bool HasNotOperator;
	internal bool HasDereferenceOperator;
	internal bool HasArrowOperator;
	internal bool IsIndexable;
	internal List<IndexerInfo> Indexers;
	internal bool HasIndexer;
	/// <summary>
	/// Built from the first indexer's result type; null when there are no indexers, when template
	/// arguments were given, or while a self-returning indexer is being resolved.
	/// </summary>
	internal TypeDetail ItemTypeDetail;
	internal bool HasElementType;
	/// <summary>
	/// Null unless ResolveElementType found a non-empty element type.
	/// </summary>
	internal TypeDetail ElementTypeDetail;
	/// <summary>
	/// HasElementType stays true only when IsIndexedCollection accepts the name and GetElementType yields a non-empty element
	/// type. The element info it builds has no template index (-1).
	/// </summary>
	internal void ResolveElementType() {
		HasElementType = DeclarationHelpers.IsIndexedCollection(_g1640);
		if (HasElementType) {
			string elementType = CodeHelpers.GetElementType(TemplateArguments);
			// On an empty element type the method returns without building ElementTypeDetail.
			if (elementType.Length == 0) {
				HasElementType = false;
				return;
			}
			string elementTypeName;
			string elementTemplateArguments;
			string elementArrayBrackets;
			CodeHelpers.SplitTypeName(elementType, out elementTypeName, out elementTemplateArguments, out elementArrayBrackets);
			ParameterType elementKind = CompilationUnitManager.GetTypeKind(elementTypeName);
			ElementTypeDetail = new TypeDetail(elementTypeName, false, false, false, elementKind, false, elementTemplateArguments, elementArrayBrackets, false, 0, -1, false);
		}
	}
	/// <summary>
	/// Rewrites the span start..end of line, which holds one use of a variable of this type,
	/// according to the type flags. It first picks the detail to use: one built from a template
	/// argument, a re-resolved copy, or this instance. Each loop pass then applies the rewrites for
	/// the current detail, and later passes step into the element or item type of the next '[...]'.
	/// Many steps return early once a helper has made a complete rewrite, and start, end and
	/// handled are passed by ref so the caller sees the final span and state.
	/// </summary>
	internal void _g1694(ref string line, string templateArguments, ref int start, ref int end, ref bool handled, bool skipStatementChecks, bool pointerOperationsOnly) {
		TypeDetail info;
		// The variable's type comes from the template argument at TemplateArgumentIndex. An empty argument at
		// that index leaves the line unchanged. With no template arguments, this instance is used.
		if (TemplateArgumentIndex > -1) {
			if (templateArguments.Length > 0) {
				string argument = Statements.GetExpressionType(templateArguments, TemplateArgumentIndex);
				if (argument.Length > 0) {
					string argumentTypeName;
					string argumentTemplateArguments;
					string argumentArrayBrackets;
					CodeHelpers.SplitTypeName(argument, out argumentTypeName, out argumentTemplateArguments, out argumentArrayBrackets);
					ParameterType argumentKind = CompilationUnitManager.GetTypeKind(argumentTypeName);
					info = new TypeDetail(argumentTypeName, false, false, false, argumentKind, false, argumentTemplateArguments, argumentArrayBrackets, false, 0, -1, false);
				} else {
					return;
				}
			} else {
				// TemplateArgumentIndex is set but no template arguments were passed, so the
				// declared type itself is used.
				info = this;
			}
		} else if (ResolveFromTemplate) {
			string resolvedArguments = Statements.GetExpressionType(templateArguments);
			info = new TypeDetail(_g1640, _g1661, _g1677, _g1678, TypeKind, IsNullable, resolvedArguments, ArrayBrackets, false, 0, -1, false);
		} else {
			info = this;
		}
		int innerStart;
		int innerLast;
		// When _g465 finds an inner span, the call recurses on that span with no template
		// arguments and with both mode flags false, and this call ends there. innerLast is
		// inclusive, hence the + 1.
		if (!pointerOperationsOnly && LineScanner._g465(line, start, end, out innerStart, out innerLast)) {
			int innerEnd = innerLast + 1;
			_g1694(ref line, "", ref innerStart, ref innerEnd, ref handled, false, false);
			return;
		}
		// expression grows as index brackets are taken in. Example: for "v[2].size()" with start 0
		// and end 1, expression starts as "v"; if v has an element type, the next pass appends
		// "[2]" and end becomes 4.
		string expression = line.Substring(start, end - start);
		bool firstPass = true;
		// The first pass uses the chosen info. Later passes step into ElementTypeDetail or ItemTypeDetail and stop at
		// the first missing or unmatched '['.
		while (firstPass || (info.HasElementType || info.ItemTypeDetail != null)) {
			if (firstPass) {
				firstPass = false;
				if (!skipStatementChecks) {
					// The bracket text is passed to ReplaceAll with "][" and ", ". The result is
					// written back over the original span.
					if (info.IsMultiDimensional && StringHelpers.NextNonSpaceChar(line, end) == '[') {
						int openIndex = line.IndexOf('[', end);
						int closeIndex = StringHelpers.GetLastClosingIndex(line, openIndex, ArgumentGrouping.Square);
						if (closeIndex > -1) {
							string brackets = line.Substring(openIndex, 1 + closeIndex - openIndex);
							string replacement = brackets;
							StringHelpers.ReplaceAll(ref replacement, "][", ", ", true);
							StringHelpers.ReplaceRange(ref line, openIndex, brackets.Length, replacement);
						}
					}
					// An indexed assignment to a nullable non-pointer, such as "n[i] = ...", is
					// handed whole to _g114 and nothing else runs. The check on closeIndex
					// requires some text after the ']'.
					if (info.IsNullable && !info._g1677 && StringHelpers.NextNonSpaceChar(line, end) == '[') {
						int openIndex = line.IndexOf('[', end);
						int closeIndex = StringHelpers.GetClosingIndex(line, openIndex, ArgumentGrouping.Square);
						if (closeIndex > -1 && closeIndex < line.Length - 1 && StringHelpers.GetFirstToken(line.Substring(closeIndex + 1)) == "=") {
							ExpressionConverter._g114(ref line, expression, openIndex, closeIndex, ref handled);
							return;
						}
					}
				}
			} else if (info.HasElementType) {
				if (info.ElementTypeDetail == null) {
					return;
				}
				info = info.ElementTypeDetail;
				if (end >= line.Length || StringHelpers.NextNonSpaceChar(line, end) != '[') {
					break;
				}
				int openIndex = line.IndexOf('[', end);
				int closeIndex = StringHelpers.GetClosingIndex(line, openIndex, ArgumentGrouping.Square);
				if (closeIndex <= -1) {
					break;
				}
				expression += line.Substring(end, 1 + closeIndex - end);
				end = closeIndex + 1;
			} else if (info.ItemTypeDetail != null) {
				info = info.ItemTypeDetail;
				if (end >= line.Length || StringHelpers.NextNonSpaceChar(line, end) != '[') {
					break;
				}
				int openIndex = line.IndexOf('[', end);
				// Empty brackets "[]" end the walk because there is no index to take in.
				if (StringHelpers.NextNonSpaceChar(line, openIndex + 1) == ']') {
					break;
				}
				int closeIndex = StringHelpers.GetClosingIndex(line, openIndex, ArgumentGrouping.Square);
				if (closeIndex <= -1) {
					break;
				}
				expression += line.Substring(end, 1 + closeIndex - end);
				end = closeIndex + 1;
			}
			// In this mode only dereference and arrow rewrites run, and only for non-pointer
			// details; no value conversion, array step or method translation happens.
			if (pointerOperationsOnly) {
				if (!info._g1677) {
					if (info.HasDereferenceOperator) {
						DeclarationHelpers._g997(ref line, expression, info._g1640, "Indirection", false, ref start, ref end);
					}
					if (info.HasArrowOperator) {
						DeclarationHelpers._g998(ref line, expression, info._g1640, "Dereference", ref start, ref end);
					}
				}
			} else {
				if (info.TypeKind == ParameterType.RefCLIType) {
					ExpressionConverter._g115(ref line, expression, ref start, ref end);
				} else {
					_convertValue(ref line, info, expression, ref start, ref end);
				}
				// For arrays, ReplaceArrayPointerUse runs first and ends the call if it makes a
				// rewrite; otherwise the following '[...]' covering all ArrayRank dimensions is
				// appended to expression.
				if (info.IsArray) {
					if (end >= line.Length) {
						break;
					}
					if (ExpressionConverter.ReplaceArrayPointerUse(ref line, expression, _g1640, start)) {
						return;
					}
					if (StringHelpers.NextNonSpaceChar(line, end) != '[') {
						break;
					}
					int openIndex = line.IndexOf('[', end);
					if (StringHelpers.NextNonSpaceChar(line, openIndex + 1) == ']') {
						break;
					}
					// GetClosingIndex gets the rank, so the closing bracket found can span several
					// dimensions.
					int closeIndex = CodeHelpers.GetClosingIndex(line, openIndex, ArgumentGrouping.Square, info.ArrayRank);
					if (closeIndex <= -1) {
						break;
					}
					end = closeIndex + 1;
					expression += line.Substring(openIndex, 1 + closeIndex - openIndex);
				}
				// A matching conversion from Replacements completes the rewrite.
				if (info.Replacements != null && MemberReplacements.ReplaceMemberAccess(ref line, info.Replacements, expression, ref start, ref end)) {
					return;
				}
				// Only the first matching kind gets a truth comparison, in this order: integer,
				// double (against "0"), any type that can be null (against "null", honouring
				// HasNotOperator), value struct, then float (against "0F"). Strings land in the
				// null case because the constructor set CanBeNull for them.
				if (info.IsInteger) {
					ExpressionConverter.ConvertIntegerCondition(ref line, expression, ref start, ref end);
					if (info._g1667) {
						ExpressionConverter._g156(ref line, ref start, ref end);
					} else if (info.IsByte) {
						ExpressionConverter._g130(ref line, expression, info._g1640, end);
					}
				} else if (info.IsDouble) {
					ExpressionConverter.AddTruthComparison(ref line, expression, "0", "", false, ref start, ref end);
				} else if (info.CanBeNull) {
					ExpressionConverter.AddTruthComparison(ref line, expression, "null", "", info.HasNotOperator, ref start, ref end);
				} else if (info.IsValueStruct) {
					ExpressionConverter._g141(ref line, expression, ref start, ref end);
				} else if (info.IsFloat) {
					ExpressionConverter.AddTruthComparison(ref line, expression, "0F", "", false, ref start, ref end);
					CodeHelpers._g1439(ref line, expression);
					// end + 3 skips " = ". The "F;" suffix is added only when NeedsFloatSuffix accepts the
					// value, and it goes at the end of the trimmed line.
					if (line.Substring(end).StartsWith(" =") && line.Length >= end + 3) {
						// Example: for the line "f = 1.5;" with end 1, initializer is "1.5;" and
						// value is "1.5"; if NeedsFloatSuffix accepts it, the line becomes "f =
						// 1.5F;".
						string initializer = line.Substring(end + 3).Trim();
						string value = initializer.TrimEnd(';', ' ');
						if (LiteralChecks.NeedsFloatSuffix(value)) {
							line = line.TrimEnd(';', ' ') + "F;";
						}
					}
				}
				// Nullable types get a second null comparison without the not-operator form, after
				// _g124 runs unless statement checks are skipped.
				if (info.IsNullable) {
					if (!skipStatementChecks) {
						ExpressionConverter._g124(ref line, expression, new TypeIsAnIntegerType(BasicTypeInfo.IsIntegerType), start, end);
					}
					ExpressionConverter.AddTruthComparison(ref line, expression, "null", "", false, ref start, ref end);
				}
				if (!skipStatementChecks) {
					if (info.TypeKind == ParameterType.RefCLIType || info.TypeKind == ParameterType.ClassicType) {
						// A lone "delete x;" statement on a reference or classic type becomes a
						// null-guarded Dispose call. Example: "    delete p;" turns into "    if
						// (p != null)", a new line, then the same indent plus CodeHelpers.Indent
						// and "p.Dispose();"; start and end then mark the last "p" in the new
						// text.
						if (line.Trim() == "delete " + expression + ";") {
							string indent = StringHelpers.GetIndent(line);
							line = indent + "if (" + expression + " != null)" + StringHelpers.NewLine + indent + CodeHelpers.Indent + expression + ".Dispose();";
							start = line.LastIndexOf(expression);
							end = start + expression.Length;
							return;
						}
					}
				}
				// At most one method translator runs, chosen by the first set flag in this order.
				// Iterators and CharEnumerator share one translator, which also receives _g1661
				// and IsMapIterator.
				if (info.IsBoolean) {
					ExpressionConverter.ConvertIntegerToBool(ref line, expression, end);
				} else if (info.IsComplex) {
					FunctionTranslator.TranslateComplexFunctions(ref line, expression, ref start, ref end);
				} else if (info.IsString) {
					FunctionTranslator.TranslateStringMethods(ref line, expression, ref start, ref end);
				} else if (info.IsVector) {
					FunctionTranslator.TranslateVectorMethods(ref line, expression, info.TemplateArguments, ref start, ref end);
				} else if (info.IsLinkedList) {
					FunctionTranslator.TranslateListMethods(ref line, ref start, ref end);
				} else if (info.IsQueue) {
					FunctionTranslator.TranslateQueueMethods(ref line, ref start, ref end);
				} else if (info.IsStack) {
					FunctionTranslator.TranslateStackMethods(ref line, ref start, ref end);
				} else if (info.IsMap) {
					FunctionTranslator.TranslateMapMethods(ref line, expression, info.TemplateArguments, ref start, ref end);
				} else if (info.IsSet) {
					FunctionTranslator.TranslateSetMethods(ref line, expression, info.TemplateArguments, ref start, ref end);
				} else if (info.IsIterator || info.IsCharEnumerator) {
					FunctionTranslator.TranslateIteratorUsage(ref line, expression, info._g1661, info.IsMapIterator, ref start, ref end);
				} else if (info.IsException) {
					FunctionTranslator.TranslateExceptionMethods(ref line, end);
				}
			}
		}
	}
	/// <summary>
	/// Applies the general value rewrites for name at start..end using the flags of info, not of
	/// this instance. _g1439 runs on every call, and for bracketed arrays "]=" is spaced to "] =".
	/// Pointers, strings and bracketed arrays go through pointer-mark removal, whose result decides
	/// whether a copy assignment may be converted. Any type that can be null ends with address-of
	/// removal and a null comparison.
	/// </summary>
	private void _convertValue(ref string line, TypeDetail info, string name, ref int start, ref int end) {
		CodeHelpers._g1439(ref line, name);
		if (info.HasArrayBrackets) {
			StringHelpers.ReplaceAll(ref line, "]=", "] =", true);
		}
		bool assignmentConverted = false;
		if (info._g1677 || info.IsString || info.HasArrayBrackets) {
			if (info.HasArrayBrackets) {
				DeclarationHelpers._g927(ref line, name, start);
				DeclarationHelpers.PointerToElement(ref line, name, ref start, ref end);
			} else if (line.Substring(end).StartsWith(" = &")) {
				StringHelpers.ReplaceRange(ref line, end, " = &".Length, " = ");
			}
			assignmentConverted = DeclarationHelpers.RemovePointerMark(ref line, name, ref start, ref end);
			if (info.HasArrayBrackets) {
				DeclarationHelpers.RemoveAddressOf(ref line, name, ref start, ref end);
			}
		}
		if (!info.IsString && !info.HasArrayBrackets) {
			// Pointers are only re-declared after RemovePointerMark has converted their assignment, unless the
			// name is this or base.
			if (assignmentConverted || !info._g1677 || name == "this" || name == "base") {
				// All spaces are removed before matching, so "  a = b;" becomes "a=b;" and matches
				// name "a" followed by "=". The conversion also needs
				// MiscOptions.DetectCopyAssignment and a non-nullable type.
				if (MiscOptions.DetectCopyAssignment && !info.IsString && !info.IsNullable && StringHelpers.StartsWithKeyword(line.TrimStart().Replace(" ", ""), name + "=", false, true)) {
					DeclarationHelpers.ConvertCopyAssignment(ref line, info.TypeKind, info._g1640, info.TemplateArguments);
				}
			}
		}
		if (info.CanBeNull) {
			DeclarationHelpers.RemoveAddressOf(ref line, name, ref start, ref end);
			ExpressionConverter.AddTruthComparison(ref line, name, "null", "", info.HasNotOperator, ref start, ref end);
		}
	}
}
