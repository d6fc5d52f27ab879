using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class DeclarationConverter
{
	internal static void CallingConversionProcedure(ref string p0, List<string> p1, ref int p2, ref int p3, object p4, string p5, bool p6, out bool p7, List<string> p8, string p9, object p10, bool p11, bool p12, string p13, string p14, out bool p15, out bool p16, bool p17, object p18, string p19, bool p20, LineCodeType p21, object p22)
	{
		// The scan's pre-scan of a member header: the method and its parameters are recorded as
		// MainPass converts them.
		DeclarationPass.ConvertMethodHeader(ref p0, p1, ref p2, ref p3, p4 as StringBuilder, p5, p6, out p7, p8, p9, p10 as List<string>, p11, p12, p13, p14, out p15, out p16, p17,
			p18 as Dictionary<string, FunctionPointerSignature>, p19, p20, p21, p22 as BlockStructure);
	}
	internal static void ConvertDefinition(ref string p0, List<string> p1, int p2, ref int p3, string p4, string p5, out string p6, string p7, bool p8, bool p9, out string p10)
	{
		// The scan's pre-scan of a field or file-level declaration: p6 is the declared name.
		DeclarationPass.ConvertFieldDeclaration(ref p0, p1, p2, ref p3, p4, p5, out p6, p7, p8, p9, out p10);
	}
}
