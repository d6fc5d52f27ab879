using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal class Block
{
	internal Block() { }
	internal Block(BlockType p0)
	{
	}
	internal Block(BlockType p0, object p1)
	{
	}
	internal StabilizeState State = default(StabilizeState);
	internal BlockType Kind = default(BlockType);
	internal string blockLineLabel = "";
	internal bool currentlyClosing = false;
	internal List<string> linesOfComments = new List<string>();
	internal Block Clone = default(Block);
	internal string Name = "";
}
