using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal class ClassInfo
{
	internal ClassInfo() { }
	internal ClassInfo(string p0, List<string> p1, string p2, bool p3)
	{
	}
}
