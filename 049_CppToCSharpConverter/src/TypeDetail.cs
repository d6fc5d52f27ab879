using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows.Forms;
/// <summary>
/// Holds the type facts for one declared variable. _g1694 uses them to rewrite each use of that
/// variable in a line.
/// </summary>
partial class TypeDetail {
	internal TypeDetail() {
	}
	internal TypeDetail(string typeName, bool iteratorFlag, bool isPointer, bool isReference, ParameterType typeKind, bool isNullable, string templateArguments, string arrayBrackets, bool isArray, int arrayRank, int templateArgumentIndex, bool resolveFromTemplate) {
		// The name returned by _g376 is used only when it is longer than the given name. Otherwise
		// the given name is kept.
		string expandedName = CompilationUnitManager.GetBaseTypeName(typeName);
		if (expandedName.Length > typeName.Length) {
			_g1640 = expandedName;
		} else {
			_g1640 = typeName;
		}
		_g1641 = templateArguments;
		_g1648 = templateArgumentIndex;
		_g1649 = resolveFromTemplate;
		// The out arguments set _g1651, _g1658, _g1656 and _g1663. The returned key then selects
		// the conversion list in _g1642.
		string conversionKey = DeclarationHelpers._g993(_g1640, _g1641, out _g1651, out _g1658, out _g1656, out _g1663);
		_g1642 = MemberReplacements.GetMemberReplacements(conversionKey, _g1641.Length > 0);
		if (isArray) {
			_g1643 = true;
			_g1644 = arrayRank;
		} else if (arrayBrackets.Length > 0) {
			_g1643 = true;
			_g1646 = true;
			// For bracket text, the rank is one more than what CountOf returns for the "]["
			// separator.
			_g1644 = 1 + StringHelpers.CountOf(arrayBrackets, "][", false);
			// A comma inside the brackets sets _g1647. _g1694 acts on that flag only when a '['
			// follows the expression.
			_g1647 = arrayBrackets.Contains(",");
			_g1645 = arrayBrackets;
		} else {
			_g1643 = false;
		}
		_g1674 = typeKind;
		_g1673 = isNullable;
		// Nullable always implies _g1675, whatever the base type.
		if (_g1673) {
			_g1675 = true;
		}
		equivalenttype basicType = BasicTypeInfo.GetBasicType(typeName);
		_g1665 = BasicTypeInfo.IsIntegerType(basicType);
		if (_g1665) {
			_g1666 = basicType == equivalenttype.Byte || basicType == equivalenttype.SByte;
			// _g1667 is only evaluated for non-byte integers, so it stays false for Byte and
			// SByte.
			if (!_g1666) {
				_g1667 = basicType == equivalenttype.Long || basicType == equivalenttype.UnsignedLong || basicType == equivalenttype.UnsignedInt;
			}
		} else {
			switch (basicType) {
			case equivalenttype.Double:
				_g1669 = true;
				break;
			case equivalenttype.Float:
				_g1670 = true;
				break;
			// String sets both _g1668 and _g1675.
			case equivalenttype.String:
				_g1668 = true;
				_g1675 = true;
				break;
			case equivalenttype.Boolean:
				_g1671 = true;
				break;
			default:
				if (typeName == "System.Numerics.Complex") {
					_g1672 = true;
				} else if (!_g1673) {
					_g1676 = CompilationUnitManager.IsValueStruct(typeName);
					if (!_g1676) {
						_g1675 = !OutputLanguage.IsValueType(typeName);
						CompilationUnitManager.GetOperatorFlags(typeName, out HasNotOperator, out HasDereferenceOperator, out HasArrowOperator);
					}
				}
				break;
			}

		}

		// IntPtr and UIntPtr count as pointers even without isPointer. The step after this clears
		// any HasDereferenceOperator or HasArrowOperator that _g379 set.
		_g1677 = isPointer || basicType == equivalenttype.IntPtr || basicType == equivalenttype.UIntPtr;
		_g1678 = isReference;
		if (_g1677) {
			HasDereferenceOperator = false;
			HasArrowOperator = false;
		}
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
			switch (resolvedName) {
			case "ClassicVector":
				_g1650 = true;
				break;
			case "ClassicLinkedList":
				_g1652 = true;
				break;
			case "ClassicQueue":
				_g1653 = true;
				break;
			case "ClassicStack":
				_g1654 = true;
				break;
			case "ClassicMap":
				_g1655 = true;
				break;
			case "ClassicSet":
				_g1657 = true;
				break;
			case "ClassicVectorIterator":
			case "ClassicQueueIterator":
			case "ClassicLinkedListIterator":
			case "ClassicStackIterator":
			case "ClassicSetIterator":
				_g1659 = true;
				break;
			case "ClassicMapIterator":
				_g1659 = true;
				_g1662 = true;
				break;
			case "CharEnumerator":
				_g1660 = true;
				break;
			case "System.Exception":
				_g1664 = true;
				break;
			}
			// _g1661 is only assigned when the basic type is Unknown. Otherwise it keeps its
			// default of false.
			_g1661 = iteratorFlag;
			// StringBuilder gets one indexer named "Item" of type char, even when CompilationUnitManager lists
			// none.
			if (typeName == "System.Text.StringBuilder" || typeName == "StringBuilder") {
				_g1687 = true;
				_g1686 = new List<IndexerInfo>();
				_g1686.Add(new IndexerInfo("Item", 1, "char"));
			} else if (CompilationUnitManager.HasIndexer(typeName)) {
				_g1687 = true;
				List<IndexerInfo> indexers = CompilationUnitManager.GetIndexers(typeName);
				if (indexers != null) {
					_g1686 = new List<IndexerInfo>();
					foreach (IndexerInfo indexer in indexers) {
						_g1686.Add(new IndexerInfo(indexer.Name, indexer.ParameterCount, indexer.DefinitionPrefix));
					}
				}
			}
		}
		// When template arguments are present, the item type is not built from an indexer.
		if (templateArguments.Length > 0) {
			_g1693();
		} else if (_g1686 != null && !_resolvingItemType) {
			string itemTypeName;
			string itemTemplateArguments;
			string itemArrayBrackets;
			CodeHelpers.SplitTypeName(_g1686[0].DefinitionPrefix, out itemTypeName, out itemTemplateArguments, out itemArrayBrackets);
			string shortName = StringHelpers.GetShortTypeName(_g1640);
			// _resolvingItemType is static and is set before the nested construction. If the
			// indexer's item type names this same type, the nested instance skips this branch, so
			// the recursion stops after one level.
			_resolvingItemType = itemTypeName == shortName || itemTypeName.EndsWith("." + shortName);
			ParameterType itemKind = CompilationUnitManager.GetTypeKind(itemTypeName);
			_g1688 = new TypeDetail(itemTypeName, false, false, false, itemKind, false, itemTemplateArguments, itemArrayBrackets, false, 0, -1, false);
			_resolvingItemType = false;
		}
		// _g1685 is true when either an element type (_g1689) or indexers (_g1687) are known.
		_g1685 = _g1689 || _g1687;
	}
	private static bool _resolvingItemType;
	internal string _g1640 = "";
	internal string _g1641 = "";
	internal List<MemberReplacement> _g1642;
	internal bool _g1643;
	internal int _g1644;
	internal string _g1645 = "";
	internal bool _g1646;
	internal bool _g1647;
	internal int _g1648 = -1;
	internal bool _g1649;
	internal bool _g1650;
	internal bool _g1651;
	internal bool _g1652;
	internal bool _g1653;
	internal bool _g1654;
	internal bool _g1655;
	internal bool _g1656;
	internal bool _g1657;
	internal bool _g1658;
	internal bool _g1659;
	internal bool _g1660;
	internal bool _g1661;
	internal bool _g1662;
	internal bool _g1663;
	internal bool _g1664;
	internal bool _g1665;
	internal bool _g1666;
	internal bool _g1667;
	internal bool _g1668;
	internal bool _g1669;
	internal bool _g1670;
	internal bool _g1671;
	internal bool _g1672;
	internal bool _g1673;
	internal ParameterType _g1674;
	internal bool _g1675;
	internal bool _g1676;
	internal bool _g1677;
	internal bool _g1678;
	internal bool HasNotOperator;
	internal bool HasDereferenceOperator;
	internal bool HasArrowOperator;
	internal bool _g1685;
	internal List<IndexerInfo> _g1686;
	internal bool _g1687;
	internal TypeDetail _g1688;
	internal bool _g1689;
	internal TypeDetail _g1690;
	/// <summary>
	/// _g1689 stays true only when IsIndexedCollection accepts the name and GetElementType yields a non-empty element
	/// type. The element info it builds has no template index (-1).
	/// </summary>
	internal void _g1693() {
		_g1689 = DeclarationHelpers.IsIndexedCollection(_g1640);
		if (_g1689) {
			string elementType = CodeHelpers.GetElementType(_g1641);
			if (elementType.Length == 0) {
				_g1689 = false;
				return;
			}
			string elementTypeName;
			string elementTemplateArguments;
			string elementArrayBrackets;
			CodeHelpers.SplitTypeName(elementType, out elementTypeName, out elementTemplateArguments, out elementArrayBrackets);
			ParameterType elementKind = CompilationUnitManager.GetTypeKind(elementTypeName);
			_g1690 = new TypeDetail(elementTypeName, false, false, false, elementKind, false, elementTemplateArguments, elementArrayBrackets, false, 0, -1, false);
		}
	}
	/// <summary>
	/// Rewrites the expression at [start, end) in line. It then follows element or item types
	/// through each trailing [..], widening expression and end as it goes.
	/// </summary>
	internal void _g1694(ref string line, string templateArguments, ref int start, ref int end, ref bool handled, bool skipStatementChecks, bool pointerOperationsOnly) {
		TypeDetail info;
		// The variable's type comes from the template argument at _g1648. An empty argument at
		// that index leaves the line unchanged. With no template arguments, this instance is used.
		if (_g1648 > -1) {
			if (templateArguments.Length > 0) {
				string argument = Statements.GetExpressionType(templateArguments, _g1648);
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
				info = this;
			}
		} else if (_g1649) {
			string resolvedArguments = Statements.GetExpressionType(templateArguments);
			info = new TypeDetail(_g1640, _g1661, _g1677, _g1678, _g1674, _g1673, resolvedArguments, _g1645, false, 0, -1, false);
		} else {
			info = this;
		}
		int innerStart;
		int innerLast;
		// If _g465 finds an inner range, only that range is converted and the outer range is left
		// as it is.
		if (!pointerOperationsOnly && LineScanner._g465(line, start, end, out innerStart, out innerLast)) {
			int innerEnd = innerLast + 1;
			_g1694(ref line, "", ref innerStart, ref innerEnd, ref handled, false, false);
			return;
		}
		string expression = line.Substring(start, end - start);
		bool firstPass = true;
		// The first pass uses the chosen info. Later passes step into _g1690 or _g1688 and stop at
		// the first missing or unmatched '['.
		while (firstPass || (info._g1689 || info._g1688 != null)) {
			if (firstPass) {
				firstPass = false;
				if (!skipStatementChecks) {
					// The bracket text is passed to ReplaceAll with "][" and ", ". The result is
					// written back over the original span.
					if (info._g1647 && StringHelpers.NextNonSpaceChar(line, end) == '[') {
						int openIndex = line.IndexOf('[', end);
						int closeIndex = StringHelpers.GetLastClosingIndex(line, openIndex, ArgumentGrouping.Square);
						if (closeIndex > -1) {
							string brackets = line.Substring(openIndex, 1 + closeIndex - openIndex);
							string replacement = brackets;
							StringHelpers.ReplaceAll(ref replacement, "][", ", ", true);
							StringHelpers.ReplaceRange(ref line, openIndex, brackets.Length, replacement);
						}
					}
					if (info._g1673 && !info._g1677 && StringHelpers.NextNonSpaceChar(line, end) == '[') {
						int openIndex = line.IndexOf('[', end);
						int closeIndex = StringHelpers.GetClosingIndex(line, openIndex, ArgumentGrouping.Square);
						// The closing bracket must be followed by "=". Then _g114 takes over the
						// whole statement.
						if (closeIndex > -1 && closeIndex < line.Length - 1 && StringHelpers.GetFirstToken(line.Substring(closeIndex + 1)) == "=") {
							ExpressionConverter._g114(ref line, expression, openIndex, closeIndex, ref handled);
							return;
						}
					}
				}
			} else if (info._g1689) {
				if (info._g1690 == null) {
					return;
				}
				info = info._g1690;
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
			} else if (info._g1688 != null) {
				info = info._g1688;
				if (end >= line.Length || StringHelpers.NextNonSpaceChar(line, end) != '[') {
					break;
				}
				int openIndex = line.IndexOf('[', end);
				// Empty brackets "[]" end the walk.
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
			// In this mode, only non-pointer types get the indirection and dereference rewrites.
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
				if (info._g1674 == ParameterType.RefCLIType) {
					ExpressionConverter._g115(ref line, expression, ref start, ref end);
				} else {
					_convertValue(ref line, info, expression, ref start, ref end);
				}
				if (info._g1643) {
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
					int closeIndex = CodeHelpers.GetClosingIndex(line, openIndex, ArgumentGrouping.Square, info._g1644);
					if (closeIndex <= -1) {
						break;
					}
					end = closeIndex + 1;
					expression += line.Substring(openIndex, 1 + closeIndex - openIndex);
				}
				// A matching conversion from _g1642 completes the rewrite.
				if (info._g1642 != null && MemberReplacements.ReplaceMemberAccess(ref line, info._g1642, expression, ref start, ref end)) {
					return;
				}
				if (info._g1665) {
					ExpressionConverter.ConvertIntegerCondition(ref line, expression, ref start, ref end);
					if (info._g1667) {
						ExpressionConverter._g156(ref line, ref start, ref end);
					} else if (info._g1666) {
						ExpressionConverter._g130(ref line, expression, info._g1640, end);
					}
				} else if (info._g1669) {
					ExpressionConverter.AddTruthComparison(ref line, expression, "0", "", false, ref start, ref end);
				} else if (info._g1675) {
					ExpressionConverter.AddTruthComparison(ref line, expression, "null", "", info.HasNotOperator, ref start, ref end);
				} else if (info._g1676) {
					ExpressionConverter._g141(ref line, expression, ref start, ref end);
				} else if (info._g1670) {
					ExpressionConverter.AddTruthComparison(ref line, expression, "0F", "", false, ref start, ref end);
					CodeHelpers._g1439(ref line, expression);
					// end + 3 skips " = ". The "F;" suffix is added only when NeedsFloatSuffix accepts the
					// value, and it goes at the end of the trimmed line.
					if (line.Substring(end).StartsWith(" =") && line.Length >= end + 3) {
						string initializer = line.Substring(end + 3).Trim();
						string value = initializer.TrimEnd(';', ' ');
						if (LiteralChecks.NeedsFloatSuffix(value)) {
							line = line.TrimEnd(';', ' ') + "F;";
						}
					}
				}
				if (info._g1673) {
					if (!skipStatementChecks) {
						ExpressionConverter._g124(ref line, expression, new TypeIsAnIntegerType(BasicTypeInfo.IsIntegerType), start, end);
					}
					ExpressionConverter.AddTruthComparison(ref line, expression, "null", "", false, ref start, ref end);
				}
				if (!skipStatementChecks) {
					if (info._g1674 == ParameterType.RefCLIType || info._g1674 == ParameterType.ClassicType) {
						// A bare "delete x;" becomes a null check plus Dispose. start and end are
						// moved to the last occurrence of the expression.
						if (line.Trim() == "delete " + expression + ";") {
							string indent = StringHelpers.GetIndent(line);
							line = indent + "if (" + expression + " != null)" + StringHelpers.NewLine + indent + CodeHelpers.Indent + expression + ".Dispose();";
							start = line.LastIndexOf(expression);
							end = start + expression.Length;
							return;
						}
					}
				}
				if (info._g1671) {
					ExpressionConverter.ConvertIntegerToBool(ref line, expression, end);
				} else if (info._g1672) {
					FunctionTranslator.TranslateComplexFunctions(ref line, expression, ref start, ref end);
				} else if (info._g1668) {
					FunctionTranslator.TranslateStringMethods(ref line, expression, ref start, ref end);
				} else if (info._g1650) {
					FunctionTranslator.TranslateVectorMethods(ref line, expression, info._g1641, ref start, ref end);
				} else if (info._g1652) {
					FunctionTranslator.TranslateListMethods(ref line, ref start, ref end);
				} else if (info._g1653) {
					FunctionTranslator.TranslateQueueMethods(ref line, ref start, ref end);
				} else if (info._g1654) {
					FunctionTranslator.TranslateStackMethods(ref line, ref start, ref end);
				} else if (info._g1655) {
					FunctionTranslator.TranslateMapMethods(ref line, expression, info._g1641, ref start, ref end);
				} else if (info._g1657) {
					FunctionTranslator.TranslateSetMethods(ref line, expression, info._g1641, ref start, ref end);
				} else if (info._g1659 || info._g1660) {
					FunctionTranslator.TranslateIteratorUsage(ref line, expression, info._g1661, info._g1662, ref start, ref end);
				} else if (info._g1664) {
					FunctionTranslator.TranslateExceptionMethods(ref line, end);
				}
			}
		}
	}
	/// <summary>
	/// The order matters. _g1439 runs first, then for bracketed arrays "]=" gets a space, then the
	/// assignment is rewritten.
	/// </summary>
	private void _convertValue(ref string line, TypeDetail info, string name, ref int start, ref int end) {
		CodeHelpers._g1439(ref line, name);
		if (info._g1646) {
			StringHelpers.ReplaceAll(ref line, "]=", "] =", true);
		}
		bool assignmentConverted = false;
		if (info._g1677 || info._g1668 || info._g1646) {
			if (info._g1646) {
				DeclarationHelpers._g927(ref line, name, start);
				DeclarationHelpers.PointerToElement(ref line, name, ref start, ref end);
			} else if (line.Substring(end).StartsWith(" = &")) {
				StringHelpers.ReplaceRange(ref line, end, " = &".Length, " = ");
			}
			assignmentConverted = DeclarationHelpers.RemovePointerMark(ref line, name, ref start, ref end);
			if (info._g1646) {
				DeclarationHelpers.RemoveAddressOf(ref line, name, ref start, ref end);
			}
		}
		if (!info._g1668 && !info._g1646) {
			// Pointers are only re-declared after RemovePointerMark has converted their assignment, unless the
			// name is this or base.
			if (assignmentConverted || !info._g1677 || name == "this" || name == "base") {
				// Spaces are removed before the name+"=" test, so "x = 1" and "x=1" both match.
				if (MiscOptions.DetectCopyAssignment && !info._g1668 && !info._g1673 && StringHelpers.StartsWithKeyword(line.TrimStart().Replace(" ", ""), name + "=", false, true)) {
					DeclarationHelpers.ConvertCopyAssignment(ref line, info._g1674, info._g1640, info._g1641);
				}
			}
		}
		if (info._g1675) {
			DeclarationHelpers.RemoveAddressOf(ref line, name, ref start, ref end);
			ExpressionConverter.AddTruthComparison(ref line, name, "null", "", info.HasNotOperator, ref start, ref end);
		}
	}
}
