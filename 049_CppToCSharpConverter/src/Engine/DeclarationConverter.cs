using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class DeclarationConverter
{
	internal static void CallingConversionProcedure(ref string p0, List<string> p1, ref int p2, ref int p3, object p4, string p5, bool p6, out bool p7, List<string> p8, string p9, object p10, bool p11, bool p12, string p13, string p14, out bool p15, out bool p16, bool p17, object p18, string p19, bool p20, LineCodeType p21, object p22)
	{
		p7 = false;
		p15 = false;
		p16 = false;
	}
	internal static void ConvertDefinition(ref string p0, List<string> p1, int p2, ref int p3, string p4, string p5, out string p6, string p7, bool p8, bool p9, out string p10)
	{
		p6 = p4;
		p10 = p4;
	}
}
