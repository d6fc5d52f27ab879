using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g1554
{
	internal static string _g1555(string p0, bool p1, bool p2, _g1792 p3, bool p4, bool p5, List<MethodReturningAddressSpecifierWhenParameterized> p6, Dictionary<string, string> p7, string p8, object p9, ref bool p10, ref bool p11)
	{
		return p0;
	}
}
