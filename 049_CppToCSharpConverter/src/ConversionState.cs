/*
 * Holds the mutable state that a conversion carries: three stacks for nested blocks, pending line
 * tokens and pending block endings, plus many flags and text fields. The read-only properties
 * derive values from the blocks stack. When that stack is empty they return an empty string, false
 * or null, so callers need not check the count first. Clone builds a separate instance. It
 * rebuilds each stack in the same order, takes each Block and BlockEnding from that entry's own
 * Clone property, and copies every scalar field, so changes to either stack afterwards do not
 * reach the other instance.
 */
using System;
using System.Collections.Generic;


internal class ConversionState
{
	/// <summary>
	/// The innermost block is always on top, so Peek gives the nearest enclosing block.
	/// </summary>
	internal Stack<Block> blocks = new Stack<Block>();
	internal Stack<string> temporaryLineTokens = new Stack<string>();
	internal Stack<BlockEnding> blockEndings = new Stack<BlockEnding>();
	internal string returnOrEquals = "";
	internal bool preRecursionIsStaticallyTyped;
	internal bool argsAreInParentheses;
	internal bool isInNamespaceDeclaration;
	internal bool convert2005Files;
	internal bool applicationIs2003;
	internal bool applicationCanConvertNamespaceAliases;
	internal string stateText1 = "";
	internal bool applicationCanOutputExtensionMethods;
	internal bool applicationCanOutputExternKeyword;
	internal string firstLineOfBlockLeadingComments = "";
	internal string methodBodyInitializers = "";
	internal string stateText2 = "";
	internal string stateText3 = "";
	internal bool applicationCanOutputUnixFileIncludes;
	internal bool applicationCanOutputRefOutGenericKeywords;
	internal bool stateFlag1;
	internal string applicationCommentPrefix = "";
	internal bool stateFlag2;
	internal bool stateFlag3;
	internal bool stateFlag4;

	internal string destinationLineCommentStarter = "";
	internal string stateText4 = "";
	internal string stateText5 = "";


	/// <summary>
	/// Gives the label of the innermost block, or an empty string when no block is open.
	/// </summary>
	internal string NearestBlockLineLabel
	{
		get
		{
			if (blocks.Count > 0)
				return blocks.Peek().blockLineLabel;
			else
				return "";
		}
	}

	internal bool NearestBlockCurrentlyClosing
	{
		get
		{
			return blocks.Count > 0 && blocks.Peek().currentlyClosing;
		}
	}

	/// <summary>
	/// Returns the innermost block's own list and not a copy, so anything added through it changes
	/// that block. It returns null, not an empty list, when no block is open, so callers must check
	/// for null.
	/// </summary>
	internal List<string> NearestBlockLinesOfComments
	{
		get
		{
			if (blocks.Count > 0)
				return blocks.Peek().linesOfComments;
			else
				return null;
		}
	}

	/// <summary>
	/// Falls back to an empty string in three cases: no open block, a null comment list, or an
	/// empty comment list.
	/// </summary>
	internal string NearestBlockFirstLineOfComments
	{
		get
		{
			if (blocks.Count > 0)
			{
				List<string> tempVar = blocks.Peek().linesOfComments;
				if (tempVar != null && tempVar.Count > 0)
					return tempVar[0];
				else
					return "";
			}
			else
				return "";
		}
	}

	/// <summary>
	/// Joins every non-empty block label from outermost to innermost with dots. For example,
	/// pushing "Outer", then "", then "Inner" yields "Outer.Inner".
	/// </summary>
	internal string BlockLabel
	{
		get
		{
			if (blocks != null && blocks.Count > 0)
			{
				Block[] tempArray = new Block[blocks.Count];
				// CopyTo writes the stack in pop order, with the innermost block at index 0, so
				// the outermost block is at the end of the array.
				blocks.CopyTo(tempArray, 0);

				string tempVar = "";
				// Walking the array backwards gives outermost-first order. Empty labels are
				// skipped, so no doubled dots appear.
				for (int i = tempArray.Length - 1; i > -1; i -= 1)
				{
					if (tempArray[i].blockLineLabel.Length > 0)
					{
						if (tempVar.Length > 0)
							tempVar += ".";
						tempVar += tempArray[i].blockLineLabel;
					}
				}

				return tempVar;
			}
			else
				return "";
		}
	}

	internal ConversionState()
	{
	}

	internal ConversionState Clone
	{
		get
		{
			ConversionState state = new ConversionState();

			if (blocks.Count > 0)
			{
				// ToArray also returns the top entry first. Pushing from the last element to the
				// first rebuilds the original order; pushing in array order would reverse the
				// clone's stack.
				Block[] tempArray = blocks.ToArray();
				for (int i = tempArray.Length - 1; i >= 0; i -= 1)
					state.blocks.Push(tempArray[i].Clone);
			}
			if (temporaryLineTokens.Count > 0)
			{
				// Strings are immutable, so pushing the same references is enough here.
				string[] tempArray2 = temporaryLineTokens.ToArray();
				for (int i = tempArray2.Length - 1; i >= 0; i -= 1)
					state.temporaryLineTokens.Push(tempArray2[i]);
			}
			if (blockEndings.Count > 0)
			{
				BlockEnding[] tempArray3 = blockEndings.ToArray();
				for (int i = tempArray3.Length - 1; i >= 0; i -= 1)
					state.blockEndings.Push(tempArray3[i].Clone);
			}

			// Every scalar field must be listed here by hand. A field added to the class but not
			// copied here keeps its default in the clone.
			state.returnOrEquals = returnOrEquals;
			state.argsAreInParentheses = argsAreInParentheses;
			state.preRecursionIsStaticallyTyped = preRecursionIsStaticallyTyped;
			state.isInNamespaceDeclaration = isInNamespaceDeclaration;
			state.convert2005Files = convert2005Files;
			state.applicationIs2003 = applicationIs2003;
			state.applicationCanConvertNamespaceAliases = applicationCanConvertNamespaceAliases;
			state.stateText1 = stateText1;
			state.applicationCanOutputExtensionMethods = applicationCanOutputExtensionMethods;
			state.applicationCanOutputExternKeyword = applicationCanOutputExternKeyword;

			state.firstLineOfBlockLeadingComments = firstLineOfBlockLeadingComments;

			state.methodBodyInitializers = methodBodyInitializers;
			state.stateText2 = stateText2;
			state.stateText3 = stateText3;
			state.applicationCanOutputUnixFileIncludes = applicationCanOutputUnixFileIncludes;
			state.applicationCanOutputRefOutGenericKeywords = applicationCanOutputRefOutGenericKeywords;
			state.stateFlag1 = stateFlag1;
			state.applicationCommentPrefix = applicationCommentPrefix;
			state.stateFlag2 = stateFlag2;
			state.stateFlag3 = stateFlag3;
			state.stateFlag4 = stateFlag4;

			state.destinationLineCommentStarter = destinationLineCommentStarter;
			state.stateText4 = stateText4;
			state.stateText5 = stateText5;

			return state;
		}
	}
}
