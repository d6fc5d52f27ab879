/*
 * Converts ASP.NET page-type files from C# to VB. ConvertPage rewrites the Language and content
 * attributes, then runs SourceCleanup.Cleanup with DetermineAspScriptStatus and
 * InsertContentEmissionSegment as per-line callbacks, so markup lines and embedded server code can
 * be told apart and converted expressions put back into their markup. After cleanup it runs member
 * passes and the stylizer. IsCSharpPage, ReplaceCsFileReferences and GetAspNetFileKind are the
 * entry checks used by the directory walker.
 */
using System;
using System.Collections.Generic;

internal class AspNetPageConverter
{
	internal AspNetPageConverter()
	{
	}

	/// <summary>
	/// Runs once per line and keeps its state across calls through the ref flags insideCodeBlock
	/// and insideServerScript. The six out flags are cleared on each call and report only this
	/// line. treatAsCode and treatAsMarkup are never reset here, so each keeps its last value
	/// unless a branch sets it.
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
			// Spaces are removed before "runat=" is searched for, so runat = "server" also counts.
			// The opening script tag line itself is not treated as code.
			if (strings_CS.StartsWith(line.Trim(), "<script ") && strings_CS.InStr(line.Replace(" ", ""), "runat=", 0, true, false) > -1)
			{
				insideServerScript = true;
				treatAsCode = false;
				serverScriptStarted = true;
			}

			if (insideServerScript == false)
			{
				// emissionStart holds the previous match on this line, so the search resumes one
				// past it. A value at or beyond the line length restarts the search at index 0. An
				// "<%#" is looked for only when no "<%=" follows that point.
				int searchFrom = emissionStart;
				if (searchFrom >= line.Length)
				{
					searchFrom = -1;
				}
				emissionStart = line.IndexOf("<%=", searchFrom + 1);
				if (emissionStart == -1)
				{
					emissionStart = line.IndexOf("<%#", searchFrom + 1);
				}
				if (emissionStart > -1)
				{
					// emissionEnd is the index of the '>' in "%>", so a missing "%>" gives 0 and
					// the line is left alone. Example: for <p><%= Name %></p>, emissionStart is 3
					// and emissionEnd is 13, and Substring(6, 6) trims to Name, giving
					// InstantVBTempContentEmissionFlag_ = Name;.
					emissionEnd = 1 + line.IndexOf("%>", emissionStart);
					if (emissionEnd > 0)
					{
						originalLine = line;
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
					// A line holding only "<%" opens a multi-line block. When code follows the
					// "<%", or the "<%" appears later in the line, the block state is left
					// unchanged and the matching out flag is raised instead.
					if (line.Trim().StartsWith("<%"))
					{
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
			// Mirrors the opening rules: only a bare "%>" line closes the block, and any other
			// "%>" is just reported.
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
			if (strings_CS.StartsWith(line.Trim().Replace(" ", ""), "</script"))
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

	internal static bool IsCSharpPage(string content)
	{
		// Each "Language" is tested on up to 10 following characters, uppercased and with spaces
		// removed. The first one reading C# returns true and the first reading VB returns false;
		// Language = "c#" becomes ="C#" and returns true. With no decisive attribute, any
		// semicolon in the content means C#.
		int position = -1;
		while ((position = strings_CS.InStr(content, "Language", position + 1)) > -1)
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
			if (languageValue.Replace(" ", "").StartsWith("=\"C#\"") || languageValue.Replace(" ", "").StartsWith("=C#"))
			{
				return true;
			}
			if (languageValue.Replace(" ", "").StartsWith("=\"VB\"") || languageValue.Replace(" ", "").StartsWith("=VB"))
			{
				return false;
			}
		}

		if (strings_CS.InStr(content, ";", 0) > -1)
		{
			return true;
		}

		return false;
	}

	internal static void InsertContentEmissionSegment(ref string line, string originalLine, int emissionStart, int emissionEnd)
	{
		// Undoes the marker: drops the assignment prefix and any trailing semicolons, then wraps
		// the result in the original text. In the example above, <p><%= (up to emissionStart + 3)
		// and %></p> (from emissionEnd - 1) surround the converted Name.
		line = line.Replace("InstantVBTempContentEmissionFlag_ = ", "").TrimEnd(new char[] { ';' });
		int prefixLength = emissionStart + 3;
		line = originalLine.Substring(0, prefixLength) + line + originalLine.Substring(emissionEnd - 1);
	}

	internal static void ReplaceCsFileReferences(ref string content)
	{
		int position = -1;
		// Only a ".cs" at the end of the content or followed by a non-letter is passed to InsertCS
		// with ".vb", so .css and .csproj stay as they are.
		while ((position = content.IndexOf(".cs", position + 1)) > -1)
		{
			if (content.Length <= position + 3 || !char.IsLetter(content[position + 3]))
			{
				strings_CS.InsertCS(ref content, position, 3, ".vb");
			}
		}
	}

	internal static string GetAspNetFileKind(string fileName)
	{
		// The empty string means none of the six kinds; callers test Length > 0.
		if (strings_CS.EndsWith(fileName, ".ASPX", true, false))
		{
			return "aspx";
		}
		if (strings_CS.EndsWith(fileName, ".ASAX", true, false))
		{
			return "asax";
		}
		if (strings_CS.EndsWith(fileName, ".ASHX", true, false))
		{
			return "ashx";
		}
		if (strings_CS.EndsWith(fileName, ".ASMX", true, false))
		{
			return "asmx";
		}
		if (strings_CS.EndsWith(fileName, ".ASCX", true, false))
		{
			return "ascx";
		}
		if (strings_CS.EndsWith(fileName, ".MASTER", true, false))
		{
			return "master";
		}
		return "";
	}

	internal static void ReplaceLanguageAttributes(ref string content)
	{
		int position = -1;
		while ((position = strings_CS.InStr(content, "Language", position + 1)) > -1)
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
			if (languageValue.Replace(" ", "").StartsWith("=\"C#\"") || languageValue.Replace(" ", "").StartsWith("=C#"))
			{
				// Every C# value found by the same scan as IsCSharpPage is rewritten: the first
				// "C#" at or after the attribute, found ignoring case, becomes "vb".
				int languagePosition = strings_CS.IndexOfIgnoreCase(content, "C#", position);
				if (languagePosition > -1)
				{
					strings_CS.InsertCS(ref content, languagePosition, 2, "vb");
				}
			}
		}
	}

	internal static bool ConvertPage(ref string content)
	{
		ReplaceLanguageAttributes(ref content);

		strings_CS.InsertCS(ref content, "content=\"C#", "content=\"VB", true);
		strings_CS.InsertCS(ref content, "content = \"C#", "content=\"VB", true);
		strings_CS.InsertCS(ref content, "content=C#", "content=VB", true);
		strings_CS.InsertCS(ref content, "content = C#", "content=VB", true);

		// CurrentFile is "//" only during the Cleanup call and set to "'" right after it.
		Conversion.CurrentFile = "//";

		int lineCount;
		string converted = SourceCleanup.Cleanup(content, out lineCount, true, true, false, new SourceCleanup.RemoveConstructorCallsFromConstructorHeaderMethod(TextHelper.MoveConstructorCall), new SourceCleanup.DetermineASPScriptStatusMethod(DetermineAspScriptStatus), new SourceCleanup.InsertASPContentEmissionSegmentMethod(InsertContentEmissionSegment), new SourceCleanup.MiscCharacterCleanupMethod(TextHelper.ConvertStringLiterals), new SourceCleanup.ConvertPostfixAndPrefixIncrementsMethod(IncrementConversion.ConvertIncrements));

		Conversion.CurrentFile = "'";

		// An empty cleanup result returns false, leaving content with only the attribute rewrites;
		// ConvertPageFile then writes nothing.
		if (converted.Length > 0)
		{
			string[] lines = strings_CS.Split(converted);
			List<string> typeLines = new List<string>();
			typeLines.AddRange(lines);
			Members.AcquireMemberNameStatusAndQualifyMemberReferencesPass1(typeLines, true, Members.AcquireMembersType.Types, false);
			lines = strings_CS.Split(converted);
			List<string> memberLines = new List<string>();
			memberLines.AddRange(lines);
			Members.AcquireMemberNameStatusAndQualifyMemberReferencesPass1(memberLines, true, Members.AcquireMembersType.Members, false);
			converted = StylizeCode.BeautifyAndStylizeSourceCode(converted, true, false, false, true);
			content = StylizeCode.EliminateExtraBlankLines(converted, out lineCount, true, true).TrimStart(new char[] { '\n', '\r' });
			return true;
		}
		return false;
	}
}
