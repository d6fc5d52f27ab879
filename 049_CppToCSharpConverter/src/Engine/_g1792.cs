using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal class _g1792
{
	internal string _g1793 = "";
	internal string _g1813 = "";
	internal string _g72 = "";
}
