/*
 * _g335 and _g467 have empty bodies, so calling them changes nothing.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g466
{
	internal static void _g335()
	{
	}
	internal static void _g467()
	{
	}
}
