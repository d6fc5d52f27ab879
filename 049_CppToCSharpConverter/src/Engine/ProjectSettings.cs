using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class ProjectSettings
{
	internal static bool UseWindowsForms = false;
}
