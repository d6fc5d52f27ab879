using System;
using System.Collections.Generic;

/// <summary>
/// Rewrites ASP.NET page markup and its inline C# so the page can be converted to VB.NET.
/// </summary>
internal class AspNetPageConverter
{
	internal AspNetPageConverter()
	{
	}

	/// <summary>
	/// Called once per line; the ref flags and emission positions carry state from one line to the
	/// next. The out flags start false on every call, and only the branch for the current state can
	/// set them.
	/// </summary>
	internal static void DetermineAspScriptStatus(ref string line, bool omitSemicolon, ref bool insideCodeBlock, ref bool insideServerScript, ref int emissionStart, ref int emissionEnd, ref string originalLine, ref bool treatAsCode, ref bool treatAsMarkup, out bool serverScriptStarted, out bool serverScriptEnded, out bool codeBlockStartsWithCode, out bool codeBlockEndsWithCode, out bool codeBlockStartsInLine, out bool codeBlockEndsInLine)
	{
		serverScriptStarted = false;
		serverScriptEnded = false;
		codeBlockStartsWithCode = false;
		codeBlockEndsWithCode = false;
		codeBlockStartsInLine = false;
		codeBlockEndsInLine = false;

		if (insideCodeBlock == false && insideServerScript == false)
		{
			treatAsMarkup = true;
			if (z_a474.z_a487(line.Trim(), "<script ") && z_a474.z_a526(line.Replace(" ", ""), "runat=", 0, true, false) > -1)
			{
				insideServerScript = true;
				treatAsCode = false;
				serverScriptStarted = true;
			}

			if (insideServerScript == false)
			{
				int searchFrom = emissionStart;
				// If the previous start is at or past the end of this line, the search starts
				// again from index 0.
				if (searchFrom >= line.Length)
				{
					searchFrom = -1;
				}
				// "<%=" is tried first; "<%#" is looked for only when no "<%=" follows searchFrom.
				emissionStart = line.IndexOf("<%=", searchFrom + 1);
				if (emissionStart == -1)
				{
					emissionStart = line.IndexOf("<%#", searchFrom + 1);
				}
				if (emissionStart > -1)
				{
					// emissionEnd is the index of the '>' in "%>", so it is 0 when "%>" is absent.
					// For "a<%= x %>b": start 1, "%>" at 7, end 8, and the expression is
					// Substring(4, 3).Trim() = "x".
					emissionEnd = 1 + line.IndexOf("%>", emissionStart);
					if (emissionEnd > 0)
					{
						originalLine = line;
						// The prefix makes the expression a statement so the line is treated as
						// code. InsertContentEmissionSegment later strips the prefix and the
						// trailing ';'.
						line = "InstantVBTempContentEmissionFlag_ = " + line.Substring(emissionStart + 3, emissionEnd - 1 - (emissionStart + 3)).Trim();
						if (omitSemicolon == false)
						{
							line = line + ";";
						}
						treatAsCode = true;
						treatAsMarkup = false;
					}
				}
				else
				{
					if (line.Trim().StartsWith("<%"))
					{
						// "<%" alone on a line opens a block spanning several lines. If code
						// follows "<%" on the same line, only the flag is raised.
						if (line.Trim() == "<%")
						{
							insideCodeBlock = true;
							treatAsCode = true;
						}
						else
						{
							codeBlockStartsWithCode = true;
						}
					}
					else if (line.IndexOf("<%") > -1)
					{
						codeBlockStartsInLine = true;
					}
				}
			}
		}
		else if (insideCodeBlock)
		{
			// An empty char array trims whitespace, so trailing blanks before "%>" are ignored.
			if (line.TrimEnd(new char[0]).EndsWith("%>"))
			{
				if (line.Trim() == "%>")
				{
					treatAsMarkup = true;
					insideCodeBlock = false;
				}
				else
				{
					codeBlockEndsWithCode = true;
				}
			}
			else if (line.IndexOf("%>") > -1)
			{
				codeBlockEndsInLine = true;
			}
		}
		else if (insideServerScript)
		{
			// Spaces are removed so that "</ script" also closes the block.
			if (z_a474.z_a487(line.Trim().Replace(" ", ""), "</script"))
			{
				treatAsMarkup = true;
				insideServerScript = false;
				serverScriptEnded = true;
			}
		}
		else
		{
			treatAsMarkup = true;
		}
	}

	/// <summary>
	/// The first Language value that reads C# or VB decides. If there is none, any ';' in the
	/// content counts as C#.
	/// </summary>
	internal static bool IsCSharpPage(string content)
	{
		int position = -1;
		while ((position = z_a474.z_a526(content, "Language", position + 1)) > -1)
		{
			string languageValue;
			// Reads at most 10 characters after "Language", so a value near the end of the content
			// is taken as is. For Language = "c#": ToUpper and space removal give ="C#".
			if (content.Length > position + "Language".Length + 10)
			{
				languageValue = content.Substring(position + "Language".Length, 10).ToUpper();
			}
			else
			{
				languageValue = content.Substring(position + "Language".Length).ToUpper();
			}
			if (languageValue.Replace(" ", "").StartsWith("=\"C#\"") || languageValue.Replace(" ", "").StartsWith("=C#"))
			{
				return true;
			}
			if (languageValue.Replace(" ", "").StartsWith("=\"VB\"") || languageValue.Replace(" ", "").StartsWith("=VB"))
			{
				return false;
			}
		}

		if (z_a474.z_a526(content, ";", 0) > -1)
		{
			return true;
		}

		return false;
	}

	internal static void InsertContentEmissionSegment(ref string line, string originalLine, int emissionStart, int emissionEnd)
	{
		line = line.Replace("InstantVBTempContentEmissionFlag_ = ", "").TrimEnd(new char[] { ';' });
		// Rebuilds the original line around the converted expression. For "a<%= x %>b" it keeps
		// "a<%=" and "%>b" and puts the converted text between them.
		int prefixLength = emissionStart + 3;
		line = originalLine.Substring(0, prefixLength) + line + originalLine.Substring(emissionEnd - 1);
	}

	internal static void ReplaceCsFileReferences(ref string content)
	{
		int position = -1;
		while ((position = content.IndexOf(".cs", position + 1)) > -1)
		{
			// A match followed by a letter, such as .css or .csproj, is left unchanged.
			if (content.Length <= position + 3 || !char.IsLetter(content[position + 3]))
			{
				z_a474.z_a518(ref content, position, 3, ".vb");
			}
		}
	}

	internal static string GetAspNetFileKind(string fileName)
	{
		if (z_a474.z_a489(fileName, ".ASPX", true, false))
		{
			return "aspx";
		}
		if (z_a474.z_a489(fileName, ".ASAX", true, false))
		{
			return "asax";
		}
		if (z_a474.z_a489(fileName, ".ASHX", true, false))
		{
			return "ashx";
		}
		if (z_a474.z_a489(fileName, ".ASMX", true, false))
		{
			return "asmx";
		}
		if (z_a474.z_a489(fileName, ".ASCX", true, false))
		{
			return "ascx";
		}
		if (z_a474.z_a489(fileName, ".MASTER", true, false))
		{
			return "master";
		}
		// Callers test Length > 0, so the empty string means the file is not a page.
		return "";
	}

	internal static void ReplaceLanguageAttributes(ref string content)
	{
		int position = -1;
		while ((position = z_a474.z_a526(content, "Language", position + 1)) > -1)
		{
			string languageValue;
			if (content.Length > position + "Language".Length + 10)
			{
				languageValue = content.Substring(position + "Language".Length, 10).ToUpper();
			}
			else
			{
				languageValue = content.Substring(position + "Language".Length).ToUpper();
			}
			// Only C# values are rewritten; VB values stay as they are.
			if (languageValue.Replace(" ", "").StartsWith("=\"C#\"") || languageValue.Replace(" ", "").StartsWith("=C#"))
			{
				int languagePosition = z_a474.z_a491(content, "C#", position);
				if (languagePosition > -1)
				{
					z_a474.z_a518(ref content, languagePosition, 2, "vb");
				}
			}
		}
	}

	internal static bool ConvertPage(ref string content)
	{
		ReplaceLanguageAttributes(ref content);

		// The spaced forms are written back without spaces.
		z_a474.z_a520(ref content, "content=\"C#", "content=\"VB", true);
		z_a474.z_a520(ref content, "content = \"C#", "content=\"VB", true);
		z_a474.z_a520(ref content, "content=C#", "content=VB", true);
		z_a474.z_a520(ref content, "content = C#", "content=VB", true);

		// "//" is in place only around the C# pass and must be set back to "'" once it finishes.
		z_a282.z_a285 = "//";

		int lineCount;
		string converted = z_a861.z_a870(content, out lineCount, true, true, false, new z_a861.RemoveConstructorCallsFromConstructorHeaderMethod(z_a112.z_a170), new z_a861.DetermineASPScriptStatusMethod(DetermineAspScriptStatus), new z_a861.InsertASPContentEmissionSegmentMethod(InsertContentEmissionSegment), new z_a861.MiscCharacterCleanupMethod(z_a112.z_a136), new z_a861.ConvertPostfixAndPrefixIncrementsMethod(z_a181.z_a208));

		z_a282.z_a285 = "'";

		// An empty result returns false, and the caller then writes no file.
		if (converted.Length > 0)
		{
			string[] lines = z_a474.z_a481(converted);
			List<string> typeLines = new List<string>();
			typeLines.AddRange(lines);
			z_a734.z_a837(typeLines, true, z_a734.z_a737.Types, false);
			// The text is split a second time, so the member list does not start from the type
			// list.
			lines = z_a474.z_a481(converted);
			List<string> memberLines = new List<string>();
			memberLines.AddRange(lines);
			z_a734.z_a837(memberLines, true, z_a734.z_a737.Members, false);
			converted = z_a378.z_a411(converted, true, false, false, true);
			content = z_a378.z_a412(converted, out lineCount, true, true).TrimStart(new char[] { '\n', '\r' });
			return true;
		}
		return false;
	}
}
