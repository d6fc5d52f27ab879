using System.Collections.Generic;
using System.Text.RegularExpressions;

/// <summary>
/// File streams: Engine hands each converted line to TrackStreams, which notes the names of
/// declared C++ file streams, and later to FinalizeStreams, which turns calls on them into
/// the StreamReader/StreamWriter members.
/// </summary>
internal static partial class FunctionTranslator
{
	private static readonly List<string> streamNames = new List<string>();

	internal static void TrackStreams(string line)
	{
		Match match = Regex.Match(line, @"\b(?:std::)?(?:i|o)?fstream\s+(\w+)");
		if (match.Success && !streamNames.Contains(match.Groups[1].Value))
			streamNames.Add(match.Groups[1].Value);
	}

	internal static void FinalizeStreams(ref string line)
	{
		foreach (string name in streamNames) {
			if (line.IndexOf(name) == -1)
				continue;
			line = Regex.Replace(line, @"\b" + name + @"\.close\(\)", name + ".Close()");
			line = Regex.Replace(line, @"\b" + name + @"\.is_open\(\)", "(" + name + " != null)");
			line = Regex.Replace(line, @"\b" + name + @"\.eof\(\)", name + ".EndOfStream");
			line = Regex.Replace(line, @"\bgetline\(\s*" + name + @"\s*,\s*(\w+)\s*\)", "($1 = " + name + ".ReadLine()) != null");
		}
	}
}
