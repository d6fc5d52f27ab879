/*
 * _g899 has an empty body and does nothing when called.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g894
{
	internal static void _g899()
	{
	}
}
