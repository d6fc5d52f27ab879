/*
 * Neither constructor stores anything, and the six-argument one ignores its inputs.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal class _g752
{
	internal _g752() { }
	internal _g752(bool p0, bool p1, bool p2, bool p3, int p4, int p5)
	{
	}
}
