using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal class _g313
{
	internal _g313() { }
	internal _g313(string p0, ParameterType p1, List<string> p2, string p3)
	{
	}
	internal List<string> _g322 = new List<string>();
	internal _g1399 _g315 = default(_g1399);
	internal ParameterType _g316 = default(ParameterType);
	internal void _g333(string p0, string p1, bool p2)
	{
	}
	internal string _g321 = "";
	internal string _g320 = "";
	internal bool _g323 = false;
	internal void _g332(string p0, string p1, bool p2)
	{
	}
	internal string _g319 = "";
	internal bool _g325 = false;
	internal bool _g317 = false;
	internal bool _g318 = false;
	internal bool _g326 = false;
	internal bool _g327 = false;
	internal bool _g328 = false;
}
