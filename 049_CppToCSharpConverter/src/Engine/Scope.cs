using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class Scope
{
	internal static void Reset()
	{
	}
	internal static void EnterNamespace(string p0)
	{
	}
	internal static int NamespaceDepth = 0;
	internal static string CurrentNamespace = "";
	internal static string CurrentBaseClass = "";
	internal static void EnterType(string p0, List<string> p1)
	{
	}
	internal static string CurrentTypeName = "";
	internal static void ExitNamespace()
	{
	}
	internal static string GetCurrentNamespace()
	{
		return "";
	}
	internal static void ExitType()
	{
	}
}
