using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal class _g1792
{
	internal object _g1793 = default(object);
	internal object _g1813 = default(object);
	internal object _g72 = default(object);
}
