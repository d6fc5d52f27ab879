using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal class _g309
{
	internal _g309() { }
	internal _g309(string p0, string p1)
	{
	}
	internal object _g311 = default(object);
}
