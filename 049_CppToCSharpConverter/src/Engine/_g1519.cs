using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g1519
{
	// Default parameter values stay on the parameters (options: optional parameters).
	internal static bool _g1520 { get { return DorbevoCompilerSetting.UseOptionalParameters; } }
}
