using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal class MethodReturningAddressSpecifierWhenParameterized
{
	internal MethodReturningAddressSpecifierWhenParameterized() { }
	internal MethodReturningAddressSpecifierWhenParameterized(string p0, string p1)
	{
	}
}
