using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

/// <summary>
/// One member replacement of the options' "Type & Member Replacements": the C++ member of a type
/// and the C# text that takes its place.
/// </summary>
internal class MemberReplacement
{
	internal string Member = "";
	internal string Replacement = "";
}
