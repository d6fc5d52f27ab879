using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class CommentTag
{
	internal static string GetCommentTagName(string p0)
	{
		return "";
	}
}
