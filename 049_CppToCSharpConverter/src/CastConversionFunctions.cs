/*
 * Rewrites static_cast, safe_cast and dynamic_cast expressions inside one source line in two
 * passes. The first pass finds each cast that is followed by a member access and not already
 * preceded by '(' and wraps the whole cast expression in parentheses. The second pass finds each
 * parenthesized cast and turns an immediately following "->" into ".". It then parses the type
 * between the angle brackets into a TypeDetail and passes the line and the cast's bounds to that
 * object's _g1694. The first pass must run first, because the second only matches casts that begin
 * with "(".
 */
using System;

using Math = System.Math;

internal static class CastConversionFunctions
{
	/// <summary>
	/// ConvertCasts never sets changed itself. It passes changed on by reference to _g1694, which
	/// also receives the line and indices by reference and can alter them.
	/// </summary>
	internal static void ConvertCasts(ref string line, ref bool changed)
	{
		// Every cast form needs both '(' and '<', so a line lacking either is returned untouched.
		if (line.IndexOf('(') == -1)
		{
			return;
		}
		if (line.IndexOf('<') == -1)
		{
			return;
		}
		int intSearchStartingIdx = - 1;
		int intStartingStaticCastIdx = - 1;
		int intStartingSafeCastIdx = - 1;
		int intStartingDynamicCastIdx = - 1;
		
		// The non-short-circuit | runs all three searches on every iteration, so each index
		// reflects the current line; with || the later indices would keep stale values. Each
		// search starts one past the last handled cast.
		while ((intStartingStaticCastIdx = StringHelpers.IndexOf(line, "static_cast<", intSearchStartingIdx + 1, false, true)) > - 1 | ((intStartingSafeCastIdx = StringHelpers.IndexOf(line, "safe_cast<", intSearchStartingIdx + 1, false, true)) > - 1 | ((intStartingDynamicCastIdx = StringHelpers.IndexOf(line, "dynamic_cast<", intSearchStartingIdx + 1, false, true)) > - 1)))
		{
			// The smallest non-negative index wins, so casts are handled left to right. In
			// "static_cast<A>(x) + dynamic_cast<B*>(y)" the static_cast at 0 is taken before the
			// dynamic_cast.
			if (intStartingStaticCastIdx > - 1 && (intStartingSafeCastIdx == - 1 || intStartingStaticCastIdx < intStartingSafeCastIdx) && (intStartingDynamicCastIdx == - 1 || intStartingStaticCastIdx < intStartingDynamicCastIdx))
			{
				intSearchStartingIdx = intStartingStaticCastIdx;
			}
			else if (intStartingSafeCastIdx > - 1 && (intStartingDynamicCastIdx == - 1 || intStartingSafeCastIdx < intStartingDynamicCastIdx))
			{
				intSearchStartingIdx = intStartingSafeCastIdx;
			}
			else if (intStartingDynamicCastIdx > - 1)
			{
				intSearchStartingIdx = intStartingDynamicCastIdx;
			}
			else
			{
				break;
			} //end if
			//don't handle double casts
			if (intSearchStartingIdx == 0 || (StringHelpers.PreviousNonSpaceChar(line, intSearchStartingIdx - 1) != '('))
			{
				int intStartingTemplateBracketIdx = line.IndexOf('<', intSearchStartingIdx);
				int intEndingTemplateBracketIdx = StringHelpers.GetTemplateClosingIndex(line, intStartingTemplateBracketIdx);
				// Only a complete template argument list followed, after optional spaces, by '('
				// is treated as a cast call.
				if (intEndingTemplateBracketIdx > - 1 && (StringHelpers.NextNonSpaceChar(line, intEndingTemplateBracketIdx + 1) == '('))
				{ //find the end of the parentheses
					int intStartingBracketIdx = line.IndexOf('(', intEndingTemplateBracketIdx + 1);
					int intEndingBracketIdx = StringHelpers.GetClosingIndex(line, intStartingBracketIdx, ArgumentGrouping.Round);
					if (intEndingBracketIdx > - 1)
					{
						int intCurrPos = intEndingBracketIdx + 1;
						if (intCurrPos < line.Length)
						{
							// A '.' may follow spaces, but "->" must come right after the closing
							// parenthesis, because it is tested with StartsWith on the remaining
							// text.
							if ((StringHelpers.NextNonSpaceChar(line, intCurrPos) == '.') || line.Substring(intCurrPos).StartsWith("->"))
							{ //wrap the cast expression in parentheses before a member access
								// The ')' is inserted first, at the later position, so
								// intSearchStartingIdx still points at the cast. The '(' then
								// shifts the cast one place right, and the increment follows it.
								// "static_cast<Foo*>(p)->Bar()" becomes
								// "(static_cast<Foo*>(p))->Bar()".
								line = line.Insert(intCurrPos, ")");
								line = line.Insert(intSearchStartingIdx, "(");
								intSearchStartingIdx++;
							} //end if
						} //end if
					} //end if
				} //end if
			} //end if
		}
		intSearchStartingIdx = - 1;
		while ((intStartingStaticCastIdx = StringHelpers.IndexOf(line, "(static_cast<", intSearchStartingIdx + 1, false, true)) > - 1 | ((intStartingSafeCastIdx = StringHelpers.IndexOf(line, "(safe_cast<", intSearchStartingIdx + 1, false, true)) > - 1 | ((intStartingDynamicCastIdx = StringHelpers.IndexOf(line, "(dynamic_cast<", intSearchStartingIdx + 1, false, true)) > - 1)))
		{
			if (intStartingStaticCastIdx > - 1 && (intStartingSafeCastIdx == - 1 || intStartingStaticCastIdx < intStartingSafeCastIdx) && (intStartingDynamicCastIdx == - 1 || intStartingStaticCastIdx < intStartingDynamicCastIdx))
			{
				intSearchStartingIdx = intStartingStaticCastIdx;
			}
			else if (intStartingSafeCastIdx > - 1 && (intStartingDynamicCastIdx == - 1 || intStartingSafeCastIdx < intStartingDynamicCastIdx))
			{
				intSearchStartingIdx = intStartingSafeCastIdx;
			}
			else if (intStartingDynamicCastIdx > - 1)
			{
				intSearchStartingIdx = intStartingDynamicCastIdx;
			}
			else
			{
				break;
			} //end if
			// intSearchStartingIdx points at the '(' that opens the wrapped cast, so its match
			// closes the whole cast expression. An unbalanced line ends the method, and any later
			// casts are left as they are.
			int intEndingExpressionCastingBracketIdx = StringHelpers.GetClosingIndex(line, intSearchStartingIdx, ArgumentGrouping.Round);
			if (intEndingExpressionCastingBracketIdx == - 1)
			{
				return;
			} //end if
			int intEndingExpressionBracketIdx = intEndingExpressionCastingBracketIdx + 1;
			bool blnMemberAccessFound = (StringHelpers.NextNonSpaceChar(line, intEndingExpressionBracketIdx) == '.');
			// Only an arrow directly after the closing parenthesis is rewritten; two characters
			// become one, so the line shrinks by one.
			if (!blnMemberAccessFound && line.Substring(intEndingExpressionBracketIdx).StartsWith("->"))
			{
				StringHelpers.ReplaceRange(ref line, intEndingExpressionBracketIdx, "->".Length, ".");
				blnMemberAccessFound = true;
			} //end if
			
			int intStartingTemplateBracketIdx = line.IndexOf('<', intSearchStartingIdx);
			string strInBetweenText = StringHelpers.GetInnerText(line, intStartingTemplateBracketIdx, ArgumentGrouping.Angle).Trim();
			// For "static_cast<Foo^>(h)" the text "Foo^" sets blnIsZCHandle, and the TrimEnd below
			// leaves "Foo". Text made only of these symbols, such as "*", trims to empty and ends
			// the method.
			bool blnIsPointer = strInBetweenText.EndsWith("*");
			bool blnIsZCHandle = strInBetweenText.EndsWith("^");
			
			strInBetweenText = strInBetweenText.TrimEnd('^', '*', '&', ' ');
			if (strInBetweenText.Length == 0)
			{
				return;
			} //end if
			string strPointedType, strPointedNamespace, strPointedVariable;
			CodeHelpers.SplitTypeName(strInBetweenText, out strPointedType, out strPointedNamespace, out strPointedVariable);
			TypeDetail objInfo = new TypeDetail(strPointedType, false, blnIsPointer, blnIsZCHandle, ParameterType.ClassicType, false, strPointedNamespace, strPointedVariable, false, 0, - 1, false);
			// When the target type has a dereference or arrow operator, _g1694 runs first with its
			// last argument true and then again with false. Either call can move
			// intSearchStartingIdx, which sets where the next search begins.
			if (objInfo.HasDereferenceOperator || objInfo.HasArrowOperator)
			{
				objInfo._g1694(ref line, "", ref intSearchStartingIdx, ref intEndingExpressionBracketIdx, ref changed, false, true);
			} //end if
			objInfo._g1694(ref line, "", ref intSearchStartingIdx, ref intEndingExpressionBracketIdx, ref changed, false, false);
		}
	}
}
