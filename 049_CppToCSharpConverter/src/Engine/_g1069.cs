using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal class _g1069
{
	internal _g1069()
	{
	}
	internal Dictionary<string, List<DefineVariant>> _g91 = new Dictionary<string, List<DefineVariant>>();
	internal void _g1072(ref string p0)
	{
	}
	internal void _g1070(string p0, DefineVariant p1)
	{
	}
}
