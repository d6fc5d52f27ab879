using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal class _g303
{
	internal _g303() { }
	internal _g303(string p0, object p1, string p2)
	{
	}
	internal string _g82 = "";
	internal object _g305 = default(object);
	internal string _g306 = "";
}
