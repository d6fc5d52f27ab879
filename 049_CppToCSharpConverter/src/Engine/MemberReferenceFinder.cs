using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class MemberReferenceFinder
{
	internal static int FindMethodCall(string p0, string p1, ResultIdentifierType p2, int p3, bool p4, string p5, string p6, string p7, bool p8, out string p9, string p10, out int p11, out int p12, string p13, bool p14, bool p15, CodeOrigin p16)
	{
		p9 = p0;
		p11 = 0;
		p12 = 0;
		return 0;
	}
	internal static int FindMemberReference(string p0, object p1, ResultIdentifierType p2, int p3, object p4, object p5, object p6, string p7, out string p8, string p9, out int p10, out int p11, bool p12, bool p13, CodeOrigin p14)
	{
		p8 = p0;
		p10 = 0;
		p11 = 0;
		return 0;
	}
}
