using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class ParameterOptions
{
	// Default parameter values stay on the parameters (options: optional parameters).
	internal static bool UseOptionalParameters { get { return DorbevoCompilerSetting.UseOptionalParameters; } }
}
