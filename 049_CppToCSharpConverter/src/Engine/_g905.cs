using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal class _g905
{
	internal _g905()
	{
	}
	internal string _g906 = "";
	internal string _g907 = "";
}
