using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class CommentConverter
{
	internal static void Convert(ref string p0, ref string p1)
	{
	}
}
