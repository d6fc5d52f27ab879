using System.Collections.Generic;

/// <summary>
/// One open block on a block stack (also called Statement by FunctionTranslator): its kind,
/// where it stands in its header/body, and its label.
/// </summary>
internal class Block
{
	internal Block(BlockType kind) : this(kind, StabilizeState.HeaderState)
	{
	}
	internal Block(BlockType kind, StabilizeState state)
	{
		Kind = kind;
		State = state;
	}
	internal Block(BlockType kind, string label) : this(kind)
	{
		blockLineLabel = label;
	}
	internal BlockType Kind;
	internal StabilizeState State;
	internal string blockLineLabel = "";
	internal bool currentlyClosing;
	internal List<string> linesOfComments = new List<string>();
	internal string Name { get { return blockLineLabel; } }
	internal Block Clone {
		get {
			Block copy = (Block)MemberwiseClone();
			copy.linesOfComments = new List<string>(linesOfComments);
			return copy;
		}
	}
}
