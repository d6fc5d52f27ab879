/*
 * Both string fields start empty, and the two-string constructor ignores its arguments.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal class _g71
{
	internal _g71() { }
	internal _g71(string p0, string p1)
	{
	}
	internal string _g72 = "";
	internal string _g73 = "";
}
