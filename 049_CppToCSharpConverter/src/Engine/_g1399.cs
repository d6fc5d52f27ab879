using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal class _g1399
{
	internal _g1399() { }
	internal _g1399(string p0, string p1, string p2, string p3)
	{
	}
}
