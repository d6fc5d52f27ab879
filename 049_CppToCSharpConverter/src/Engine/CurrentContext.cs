using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class CurrentContext
{
	internal static void Reset()
	{
	}
	internal static bool IsAcquiringCodeDetails = false;
	internal static string GetCurrentClassName()
	{
		return "";
	}
	internal static void ExitingContextualLevel()
	{
	}
	internal static int NamespaceDepth = 0;
	internal static void ExitingNamespace()
	{
	}
	internal static string GetCurrentNamespace()
	{
		return "";
	}
	internal static void EnteringContext(string p0, List<string> p1)
	{
	}
	internal static string CurrentBaseClassName = "";
	internal static string QualifiedClassName = "";
	internal static string CurrentDeclarationKind = "";
	internal static bool IsTemplateContext = false;
	internal static void EnteringNamespace(string p0)
	{
	}
	internal static string QualifiedContextName = "";
}
