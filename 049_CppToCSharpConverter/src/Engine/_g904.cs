/*
 * Holds one shared field, _g1375, which starts at equivalenttype.Unknown.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g904
{
	internal static equivalenttype _g1375 = equivalenttype.Unknown;
}
