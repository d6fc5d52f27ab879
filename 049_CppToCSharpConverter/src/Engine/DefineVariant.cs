using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal class DefineVariant
{
	internal DefineVariant() { }
	internal DefineVariant(string p0, string p1, bool p2)
	{
	}
	internal bool IsConditional = false;
	internal string Text = "";
}
