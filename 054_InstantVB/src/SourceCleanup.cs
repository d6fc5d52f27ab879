/*
 * Normalizes C# source text line by line before conversion, so that most output lines hold one
 * statement or brace and spacing is regular. Cleanup splits the text into a list and walks it with
 * an index. It rewrites each entry (tab indents, comment markers, modifier order, operator
 * spacing, nullable shorthand) and appends it to a StringBuilder. SplitLine,
 * InsertIntoPreprocessorBranches and the ASP handling insert new entries into that same list ahead
 * of the index, so later passes pick them up. ContinuesOnNextLine decides when an entry is held
 * back and joined to the next. The remaining static predicates classify one line at a time by
 * searching for words held in z_a555, and share the keyword tables that the static constructor
 * fills.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Windows.Forms;

/// <summary>
/// All members are static, so the tables filled by the static constructor are shared by every call
/// in the process.
/// </summary>
internal class SourceCleanup
{
	/// <summary>
	/// Line limit of the demo edition.
	/// </summary>
	private const int DemoLineLimit = 100;
	/// <summary>
	/// Prefix of single-line comments in the source code.
	/// </summary>
	private const string CommentPrefix = "//";

	/// <summary>
	/// Marker text written after "//" when the target is Java: Start replaces "///" on the first
	/// line of a documentation comment, Body replaces it on each following line, and End is emitted
	/// on its own line once a non-comment line follows.
	/// </summary>
	internal const string DocCommentStart = "Dorbevo_doc_comment_start";
	internal const string DocCommentBody = "Dorbevo_doc_comment_body";
	internal const string DocCommentEnd = "Dorbevo_doc_comment_end";

	/// <summary>
	/// Used only as a set: every value is null and only ContainsKey-style lookups matter, with the
	/// default case-sensitive comparer.
	/// </summary>
	internal static Dictionary<string, string> Keywords = new Dictionary<string, string>();
	internal static List<string> PreprocessorDirectives = new List<string>();

	/// <summary>
	/// Contextual keywords of query expressions.
	/// </summary>
	private static Dictionary<string, string> QueryKeywords = new Dictionary<string, string>();

	/// <summary>
	/// Runs once before the first member is used; Dictionary.Add throws on a duplicate key, so a
	/// word listed twice in one table would make the type initializer fail and leave the whole
	/// class unusable; "where" is in both tables, which is allowed because they are separate
	/// dictionaries.
	/// </summary>
	static SourceCleanup()
	{
		PreprocessorDirectives.Add("#if");
		PreprocessorDirectives.Add("#else");
		PreprocessorDirectives.Add("#elif");
		PreprocessorDirectives.Add("#endif");
		PreprocessorDirectives.Add("#define");
		PreprocessorDirectives.Add("#line");
		PreprocessorDirectives.Add("#undef");
		PreprocessorDirectives.Add("#error");
		PreprocessorDirectives.Add("#warning");
		PreprocessorDirectives.Add("#region");
		PreprocessorDirectives.Add("#endregion");

		QueryKeywords.Add("ascending", null);
		QueryKeywords.Add("by", null);
		QueryKeywords.Add("descending", null);
		QueryKeywords.Add("equals", null);
		QueryKeywords.Add("from", null);
		QueryKeywords.Add("group", null);
		QueryKeywords.Add("into", null);
		QueryKeywords.Add("join", null);
		QueryKeywords.Add("let", null);
		QueryKeywords.Add("on", null);
		QueryKeywords.Add("orderby", null);
		QueryKeywords.Add("select", null);
		QueryKeywords.Add("where", null);

		Keywords.Add("abstract", null);
		Keywords.Add("as", null);
		Keywords.Add("base", null);
		Keywords.Add("bool", null);
		Keywords.Add("break", null);
		Keywords.Add("byte", null);
		Keywords.Add("case", null);
		Keywords.Add("catch", null);
		Keywords.Add("char", null);
		Keywords.Add("checked", null);
		Keywords.Add("class", null);
		Keywords.Add("const", null);
		Keywords.Add("continue", null);
		Keywords.Add("decimal", null);
		Keywords.Add("default", null);
		Keywords.Add("delegate", null);
		Keywords.Add("do", null);
		Keywords.Add("double", null);
		Keywords.Add("else", null);
		Keywords.Add("enum", null);
		Keywords.Add("event", null);
		Keywords.Add("explicit", null);
		Keywords.Add("extern", null);
		Keywords.Add("false", null);
		Keywords.Add("finally", null);
		Keywords.Add("fixed", null);
		Keywords.Add("float", null);
		Keywords.Add("for", null);
		Keywords.Add("foreach", null);
		Keywords.Add("get", null);
		Keywords.Add("goto", null);
		Keywords.Add("if", null);
		Keywords.Add("implicit", null);
		Keywords.Add("in", null);
		Keywords.Add("int", null);
		Keywords.Add("interface", null);
		Keywords.Add("internal", null);
		Keywords.Add("is", null);
		Keywords.Add("lock", null);
		Keywords.Add("long", null);
		Keywords.Add("namespace", null);
		Keywords.Add("new", null);
		Keywords.Add("null", null);
		Keywords.Add("object", null);
		Keywords.Add("operator", null);
		Keywords.Add("out", null);
		Keywords.Add("override", null);
		Keywords.Add("params", null);
		Keywords.Add("partial", null);
		Keywords.Add("private", null);
		Keywords.Add("protected", null);
		Keywords.Add("public", null);
		Keywords.Add("readonly", null);
		Keywords.Add("ref", null);
		Keywords.Add("return", null);
		Keywords.Add("sbyte", null);
		Keywords.Add("sealed", null);
		Keywords.Add("set", null);
		Keywords.Add("short", null);
		Keywords.Add("sizeof", null);
		Keywords.Add("stackalloc", null);
		Keywords.Add("static", null);
		Keywords.Add("string", null);
		Keywords.Add("struct", null);
		Keywords.Add("switch", null);
		Keywords.Add("this", null);
		Keywords.Add("throw", null);
		Keywords.Add("true", null);
		Keywords.Add("try", null);
		Keywords.Add("typeof", null);
		Keywords.Add("uint", null);
		Keywords.Add("ulong", null);
		Keywords.Add("unchecked", null);
		Keywords.Add("unsafe", null);
		Keywords.Add("ushort", null);
		Keywords.Add("using", null);
		Keywords.Add("value", null);
		Keywords.Add("virtual", null);
		Keywords.Add("void", null);
		Keywords.Add("volatile", null);
		Keywords.Add("where", null);
		Keywords.Add("while", null);
	}

	/// <summary>
	/// Exact, case-sensitive match against the thirteen words added in the static constructor, so
	/// "From" or "select " returns false.
	/// </summary>
	internal static bool IsQueryKeyword(string word)
	{
		return QueryKeywords.ContainsKey(word);
	}

	/// <summary>
	/// True if no type declaration is present in the code.
	/// </summary>
	internal static bool HasNoTypeDeclaration(string code, string excludedDirective)
	{
		// Returns at the first line that decides the answer: true at a line that starts with a
		// statement keyword, false at an attribute, an access modifier, a directive beginning with
		// excludedDirective or a declaration GetLineType recognizes; text where no line decides
		// returns true.
		List<string> lines = new List<string>();
		lines.AddRange(strings_CS.Split(code));

		for (int index = 0; index < lines.Count; index++)
		{
			string rawLine = lines[index];
			// Lines of one character or fewer, such as a lone "{" or "}", never decide the result.
			string line = rawLine.TrimEnd('\r').Trim();
			if (line.Length > 1)
			{
				if (line[0] == '#')
				{
					// Other directives are passed over; an excludedDirective of "" matches every
					// directive line, because StartsWith with an empty string is true.
					if (line.StartsWith(excludedDirective))
					{
						return false;
					}
				}
				else if (line[0] == '[')
				{
					return false;
				}
				else if (!line.StartsWith("'"))
				{
					// The access modifier test comes first, so a line holding both a modifier and
					// a statement keyword returns false.
					if (HasAccessModifier(line))
					{
						return false;
					}
					else if (StartsWithStatementKeyword(line))
					{
						return true;
					}
					else
					{
						string trailingComment;
						// The trailing comment is cut off first so that words inside it cannot
						// affect the classification.
						TextHelper.SplitOffComment(ref line, out trailingComment);

						// className is passed as "", so IsMethodHeader takes its branch without a
						// class name.
						LineType lineType = GetLineType(line, CodeBlockHelper.IsMultiLineStatement(line, lines, index), "");

						// A line with no '(' or with '=' before its '(' counts as a type
						// declaration only when it contains the word z_a695 or z_a683; otherwise
						// the scan goes on.
						if (lineType == LineType.FileLevelDeclaration)
						{
							if (strings_CS.StringIndex(line, z_a555.z_a695, 0, false, true) > -1)
							{
								return false;
							}
							if (strings_CS.StringIndex(line, z_a555.z_a683, 0, false, true) > -1)
							{
								return false;
							}
						}
						else if (lineType != LineType.Other)
						{
							return false;
						}
					}
				}
			}
		}

		return true;
	}

	/// <summary>
	/// Hooks supplied by the caller for language-specific steps; each receives the current line by
	/// reference and may rewrite it in place, and some also receive the line list and may insert
	/// entries.
	/// </summary>
	internal delegate void RemoveGenericListMethod(ref string line);

	internal delegate void RemoveConstructorCallsFromConstructorHeaderMethod(ref string line, List<string> lines, int lineIndex, ref int insertIndex, string keyword);

	internal delegate void DetermineASPScriptStatusMethod(ref string line, bool omitSemicolon, ref bool insideCodeBlock, ref bool insideServerScript, ref int emissionStart, ref int emissionEnd, ref string originalLine, ref bool treatAsCode, ref bool treatAsMarkup, out bool serverScriptStarted, out bool serverScriptEnded, out bool codeBlockStartsWithCode, out bool codeBlockEndsWithCode, out bool codeBlockStartsInLine, out bool codeBlockEndsInLine);

	internal delegate void InsertASPContentEmissionSegmentMethod(ref string line, string originalLine, int emissionStart, int emissionEnd);

	internal delegate void MiscCharacterCleanupMethod(ref string line);

	internal delegate void ConvertPostfixAndPrefixIncrementsMethod(ref string line, bool isStatement, List<string> lines, int index);

	/// <summary>
	/// Converts the source one entry at a time into the returned text, with each line prefixed by
	/// strings_CS.NewLine. lineCount is set to 0 first, so it is defined when an edition limit returns
	/// "". determineAspScriptStatus and insertAspContentEmission are called only for ASP.NET input.
	/// The other hooks may be null.
	/// </summary>
	internal static string Cleanup(string source, out int lineCount, bool checkEditionLimits, bool isAspNet, bool skipEditionLimits, RemoveConstructorCallsFromConstructorHeaderMethod removeConstructorCalls, DetermineASPScriptStatusMethod determineAspScriptStatus, InsertASPContentEmissionSegmentMethod insertAspContentEmission, MiscCharacterCleanupMethod miscCharacterCleanup, ConvertPostfixAndPrefixIncrementsMethod convertIncrements)
	{
		// When log files are on, every raw line is appended to this file in the current directory,
		// and the file is deleted again after the loop finishes.
		string debugFilePath = "";
		if (frmConversionWizard.CreateLogFiles)
		{
			debugFilePath = Directory.GetCurrentDirectory() + "\\" + Application.ProductName + " CleanupPass.txt";
		}

		lineCount = 0;

		List<string> lines = new List<string>();
		lines.AddRange(strings_CS.Split(source));

		// Edition limits apply only when checkEditionLimits is true and skipEditionLimits is
		// false; lines.Count here is the raw entry count, so blank lines and comments count toward
		// the limit.
		if (checkEditionLimits && !skipEditionLimits)
		{
			if (Conversion.Mode == Conversion.eMode.Demo)
			{
				// The demo limit held in TextHelper.FirstDecodedNumber must equal DemoLineLimit. Any other value
				// ends the conversion with an empty result.
				if (TextHelper.FirstDecodedNumber != DemoLineLimit)
				{
					z_a555.z_a732(z_a555.z_a731);
					return "";
				}
				// More than the limit returns "" after showing DemoNagForm, with a wording that
				// differs only for ASP.NET input.
				if (lines.Count > TextHelper.FirstDecodedNumber)
				{
					if (isAspNet)
					{
						new DemoNagForm("The Demo Edition of " + Application.ProductName.Replace("&", "&&") + " doesn't allow conversion of ASP.NET snippets or files with more than " + TextHelper.FirstDecodedNumber + " lines at a time.");
					}
					else
					{
						new DemoNagForm("The Demo Edition of " + Application.ProductName.Replace("&", "&&") + " doesn't allow conversion of snippets or files with more than " + TextHelper.FirstDecodedNumber + " lines at a time.");
					}

					return "";
				}
			}
			else if (Conversion.ModeSet && lines.Count > TextHelper.SmallLimit)
			{
				new DemoNagForm("This Evaluation Edition of " + Application.ProductName.Replace("&", "&&") + " doesn't allow conversion of snippets with more than " + TextHelper.SmallLimit + " lines at a time.");
				return "";
			}
		}

		// State carried across iterations: joinPending/pendingLine hold a line waiting for its
		// continuation, splitLinesRemaining counts pieces SplitLine pushed ahead, inEnum keeps
		// enum members from being joined, blockIndent is the indent SplitLine gives to braces, and
		// the asp* variables carry what the ASP hooks report between lines.
		StringBuilder output = new StringBuilder();
		string line = "";
		string trailingComment = "";
		int index = -1;
		int blankLineCount = 0;
		bool inMultiLineComment = false;
		string blockIndent = "";
		bool joinPending = false; //A line is waiting to be joined with the next one.
		string pendingLine = "";
		bool inEnum = false;
		int splitLinesRemaining = 0;
		bool inDocComment = false;
		string docCommentIndent = "";
		bool isWebHandler = false;
		bool inServerScript = false;
		bool aspScriptFlag = false;
		string aspEmissionText = "";
		int aspSegmentStart = -1;
		int aspSegmentEnd = -1;
		bool convertComments = true;

		// index starts at -1 and is incremented first, so every continue moves on to the next
		// entry; Count is reread on each pass because entries are inserted while the loop runs,
		// and the ASP branch near the end steps index back to reprocess the same entry.
		while (index < lines.Count - 1)
		{
			// Tagged comments are reset for each entry and flushed into output just before the
			// entry itself is appended.
			comment_tag.ResetComments();
			try
			{
				index++;
				// New entries for this line go after insertIndex, and each insert bumps it, so
				// several pieces keep their order: "%>" lands at index+1 and the text after it at
				// index+2.
				int insertIndex = index;
				// "ignore" marks entries already consumed, for example by JoinShortBlock or the
				// increment hook; they produce no output.
				if (lines[index] == "ignore")
				{
					continue;
				}
				line = lines[index].TrimEnd('\r');

				// split lines that still contain a carriage return
				int crIndex = line.IndexOf('\r');
				// For example, an entry "a;\rb;" is emitted as "a;", and "b;" is inserted as the
				// next entry to be processed on its own.
				if (crIndex > -1)
				{
					insertIndex++;
					lines.Insert(insertIndex, line.Substring(crIndex + 1));
					line = line.Substring(0, crIndex);
				}

				if (frmConversionWizard.CreateLogFiles)
				{
					FileStream debugStream = new FileStream(debugFilePath, FileMode.Append, FileAccess.Write);
					StreamWriter debugWriter = new StreamWriter(debugStream, Encoding.Default);
					debugWriter.WriteLine(line);
					debugWriter.Close();
				}

				bool isSplitContinuation;
				// Pieces split off earlier in this run were already normalized as part of their
				// source line, so the flag lets them skip that step.
				if (splitLinesRemaining > 0)
				{
					splitLinesRemaining--;
					isSplitContinuation = true;
				}
				else
				{
					isSplitContinuation = false;
				}

				if (line.Trim().StartsWith(CommentPrefix) || line.TrimStart().StartsWith("/*"))
				{
					// Only the leading tabs of a comment line become TextHelper.IndentString, which keeps
					// the tabs inside the comment text. Inside a multi-line comment, tabs are left
					// alone.
					if (line.IndexOf("\t") > -1)
					{
						int indentLength = line.Length - line.TrimStart().Length;
						line = line.Substring(0, indentLength).Replace("\t", TextHelper.IndentString) + line.Substring(indentLength);
					}
				}
				else if (!inMultiLineComment)
				{
					// Outside comments, every tab is handed to strings_CS.InsertCS for replacement
					// by TextHelper.IndentString.
					strings_CS.InsertCS(ref line, "\t", TextHelper.IndentString, true);
				}

				// Once a WebHandler directive is seen, isWebHandler stays set for the rest of the
				// input so ASP processing is skipped; the directive line itself is emitted
				// unchanged.
				if (line.Replace(" ", "").StartsWith("<%@WebHandler"))
				{
					isWebHandler = true;
				}
				else
				{
					bool emitNow = false;

					if (isAspNet && !isWebHandler && line.Trim().Length > 0)
					{
						bool skipAspLine = false;
						bool aspUnused = false;
						bool aspStatus1;
						bool aspStatus2;
						bool opensScriptBlock;
						bool closesScriptBlock;
						bool opensInlineCode;
						bool closesAndContinues;

						// Reached only for ASP.NET input, so determineAspScriptStatus must not be
						// null then; it updates the script and segment state and reports how this
						// line opens or closes server code.
						determineAspScriptStatus(ref line, false, ref inServerScript, ref aspScriptFlag, ref aspSegmentStart, ref aspSegmentEnd, ref aspEmissionText, ref aspUnused, ref skipAspLine, out aspStatus1, out aspStatus2, out opensScriptBlock, out closesScriptBlock, out opensInlineCode, out closesAndContinues);

						// The line is cut at the first "%>": the code before it stays here, "%>"
						// becomes its own entry, and the text after it follows with the same
						// leading whitespace.
						if (closesAndContinues)
						{
							int closeIndex = line.IndexOf("%>");
							insertIndex++;
							lines.Insert(insertIndex, "%>");
							insertIndex++;
							lines.Insert(insertIndex, strings_CS.LeadingWhitespace(line) + line.Substring(closeIndex + 2));

							line = line.Substring(0, closeIndex);
						}
						else if (opensInlineCode)
						{
							// Tags whose "<%" is followed by -, #, @, = or $ are not split off;
							// any other inline "<%" and everything after it moves to the next
							// entry.
							int openIndex = line.IndexOf("<%");
							char marker = strings_CS.MonmediateChar(line, openIndex + 2);
							if (marker != '-' && marker != '#' && marker != '@' && marker != '=' && marker != '$')
							{
								insertIndex++;
								lines.Insert(insertIndex, strings_CS.LeadingWhitespace(line) + line.Substring(openIndex));
								line = line.Substring(0, openIndex);
							}
						}
						else if (opensScriptBlock)
						{
							// The opening tag stays alone as "<%", and the code after it moves to
							// the next entry indented two extra spaces, inside the server script.
							int openIndex = line.IndexOf("<%");
							char marker = strings_CS.MonmediateChar(line, openIndex + 2);
							if (marker != '-' && marker != '#' && marker != '@' && marker != '=' && marker != '$')
							{
								inServerScript = true;
								insertIndex++;
								lines.Insert(insertIndex, strings_CS.LeadingWhitespace(line) + "  " + line.Substring(openIndex + 2));
								line = "<%";
							}
						}
						else if (closesScriptBlock)
						{
							// The code before "%>" stays on this line and "%>" is inserted as its
							// own entry.
							int closeIndex = strings_CS.InStr(line, "%>", 0, true, true);
							insertIndex++;
							lines.Insert(insertIndex, "%>");
							line = line.Substring(0, closeIndex);
						}

						// The hook asked for the line to be passed through, so all C# processing
						// below is skipped.
						if (skipAspLine)
						{
							emitNow = true;
						}
					}

					if (!emitNow)
					{
						trailingComment = "";

						if (line.Trim().StartsWith(CommentPrefix) && !inMultiLineComment)
						{
							// "///" starts a documentation comment, but four or more slashes are
							// left as an ordinary comment.
							if (line.TrimStart().StartsWith("///") && !line.TrimStart().StartsWith("////"))
							{
								IncrementConversion.ConvertDocComment(ref line);
								if (Conversion.Target == Conversion.eTarget.TargetJava)
								{
									if (inDocComment)
									{
										strings_CS.InsertCS(ref line, "///", "//" + DocCommentBody, false, false, true);
									}
									else
									{
										inDocComment = true;
										docCommentIndent = strings_CS.LeadingWhitespace(line);
										strings_CS.InsertCS(ref line, "///", "//" + DocCommentStart, false, false, true);
									}
								}
							}

							// The leading "//" of the comment is replaced by "'".
							if (convertComments)
							{
								strings_CS.InsertCS(ref line, CommentPrefix, "'", false, false, true);
							}
						}
						else
						{
							// The first non-comment line after a run of "///" lines closes the
							// Java documentation marker before this line is emitted.
							if (inDocComment && Conversion.Target == Conversion.eTarget.TargetJava)
							{
								//close the documentation comment
								output.Append(strings_CS.NewLine + docCommentIndent + "//" + DocCommentEnd);

								inDocComment = false;
								docCommentIndent = "";
							}
							if (!line.Trim().StartsWith("#"))
							{
								// Saved so that, if anything below throws, the catch block can
								// print this line as it stood; it is updated again after
								// normalization.
								comment_tag.OriginalLine = line;
								if (!inMultiLineComment && !isSplitContinuation)
								{
									if (!line.TrimStart().StartsWith("/*"))
									{
										TextHelper.ConvertVerbatimStrings(ref line, lines, index);
									}

									if (miscCharacterCleanup != null)
									{
										miscCharacterCleanup(ref line);
									}

									// A held line is joined to this one with one space, and blank
									// entries between them are dropped: "x =" followed by "5;"
									// becomes "x = 5;", which then goes through the rest of this
									// pass.
									if (joinPending)
									{
										if (line.Trim().Length == 0)
										{
											continue;
										}
										else
										{
											line = pendingLine + " " + line.Trim();
											joinPending = false;
											pendingLine = "";
										}
									}

									if (!line.TrimStart().StartsWith("/*"))
									{
										// A lone "{;" becomes "{", keeping the indent.
										if (line.Trim() == "{;")
										{
											line = strings_CS.LeadingWhitespace(line) + "{";
										}
										strings_CS.InsertCS(ref line, "} ;", "};", true, true, true);

										// Puts the two-word modifier in the z_a680 z_a647 order,
										// which is the form ReorderModifiers and GetAccessModifier
										// look for.
										strings_CS.InsertLegal(ref line, z_a555.z_a647 + " " + z_a555.z_a680, z_a555.z_a680 + " " + z_a555.z_a647, false, false, true);
										// Modifiers are reordered before CondenseSpace runs, and
										// the spacing fixes after it rely on single spaces between
										// words.
										ReorderModifiers(ref line);
										strings_CS.CondenseSpace(ref line);
										// Joins z_a703 and "[" so that ContainsIndexerDeclaration
										// and the z_a703+"[" searches in SplitLine and
										// ContinuesOnNextLine match.
										strings_CS.InsertLegal(ref line, z_a555.z_a703 + " [", z_a555.z_a703 + "[", false, false, true);
										strings_CS.InsertCS(ref line, " .", ".", true, false, true);
									}

									comment_tag.OriginalLine = line;
								}

								//Track multi-line comment status.
								bool skipLine;
								// Updates the multi-line comment state for the next entry, and may
								// ask for this line to be emitted without further processing.
								CodeBlockHelper.ConvertComments(ref line, ref inMultiLineComment, out skipLine);
								if (skipLine)
								{
									emitNow = true;
								}
								else if (line.Trim().Length == 0)
								{
									// Counted so the returned lineCount leaves blank entries out.
									blankLineCount++;
									emitNow = true;
								}
								else
								{
									TextHelper.SplitOffComment(ref line, out trailingComment);

									// An IsEventDeclaration line that ends, spaces ignored, in
									// "=delegate{};" loses everything from its last '=', so "A B =
									// delegate { };" becomes "A B;".
									if (IsEventDeclaration(line) && line.Replace(" ", "").EndsWith("=delegate{};"))
									{
										int assignIndex = line.LastIndexOf("=");
										line = line.Substring(0, assignIndex).TrimEnd() + ";";
									}

									bool splitAgain = true;
									bool wasSplit = false;
									// Each SplitLine call keeps the head on line and inserts the
									// rest at index+1, then runs again on the shorter head; later
									// inserts land before earlier ones, which keeps source order
									// because each comes from the head. For example, "a; b; c;"
									// leaves "a;" here and inserts "b; c;", which is split again
									// when its turn comes.
									while (splitAgain)
									{
										splitAgain = SplitLine(ref line, lines, index, ref blockIndent);
										if (splitAgain)
										{
											splitLinesRemaining++;
											wasSplit = true;
										}
									}

									// Only a line that was not split is tested for joining with
									// the next code line.
									if (!wasSplit && lines.Count > index + 1)
									{
										int nextIndex = CodeBlockHelper.GetNextCodeLine(lines, index + 1, inMultiLineComment);
										if (nextIndex > -1)
										{
											string nextLine = lines[nextIndex].Trim();
											string nextComment;
											TextHelper.SplitOffComment(ref nextLine, out nextComment);

											if (nextLine.Length > 0)
											{
												if (ContinuesOnNextLine(line, nextLine, inEnum))
												{
													// A gap between this line and the next code line can
													// hold a directive: at "#if" the line is copied into
													// each branch and dropped here, while at "#elif",
													// "#else" or "#endif" it is emitted unjoined.
													if (nextIndex > index + 1)
													{
														int directiveIndex = CodeBlockHelper.GetNextLine(lines, index + 1, inMultiLineComment);
														if (lines[directiveIndex].TrimStart().StartsWith("#"))
														{
															if (lines[directiveIndex].TrimStart().StartsWith("#if"))
															{
																//Move the line into each branch of the conditional directive.
																InsertIntoPreprocessorBranches(lines, line, directiveIndex);
																continue;
															}
															if (lines[directiveIndex].TrimStart().StartsWith("#elif") || lines[directiveIndex].TrimStart().StartsWith("#else") || lines[directiveIndex].TrimStart().StartsWith("#endif"))
															{
																emitNow = true;
															}
														}
													}

													if (!emitNow)
													{
														//save the line; it is joined with the next one
														joinPending = true;
														pendingLine = line;
														if (inMultiLineComment && trailingComment.Length > 0)
														{
															pendingLine = pendingLine + " /*" + trailingComment;
															trailingComment = "";
															inMultiLineComment = false;
														}
														continue;
													}
												}
												else
												{
													joinPending = false;
													pendingLine = "";
												}
											}
										}
									}

									if (!emitNow)
									{
										// An enum body ends at a line that is exactly "}" and
										// starts at an enum header that IsMultiLineStatement
										// reports; while it lasts, ContinuesOnNextLine does not
										// join members.
										if (inEnum)
										{
											if (line.Trim() == "}")
											{
												inEnum = false;
											}
										}
										else if (IsEnumHeader(line) && CodeBlockHelper.IsMultiLineStatement(line, lines, index))
										{
											inEnum = true;
										}

										if (removeConstructorCalls != null)
										{
											// Called once with z_a575 and once with z_a703;
											// insertIndex is passed by reference so anything the
											// hook inserts follows pieces inserted earlier for
											// this entry.
											removeConstructorCalls(ref line, lines, index, ref insertIndex, z_a555.z_a575);
											removeConstructorCalls(ref line, lines, index, ref insertIndex, z_a555.z_a703);
										}
										comment_tag.OriginalLine = line;
									}
								}
							}

							// Lines that are a lone "{" or "}" skip all of the fixes below.
							if (!emitNow && line.Trim() != "{" && line.Trim() != "}")
							{
								// insert braces around a loop body without braces
								if (line.Trim() == z_a555.z_a595)
								{
									// Applies when the line is exactly the word z_a595. If the
									// next statement does not start with "{", a "{" is inserted
									// before it; the scan then looks for the first line at nesting
									// depth 0 with a z_a722 whose "(...)" is directly followed by
									// ';', and puts "}" in front of that word unless "}" already
									// precedes it.
									int bodyIndex = CodeBlockHelper.GetNextStatementLine(lines, index + 1, false, inMultiLineComment);

									if (bodyIndex > -1 && !lines[bodyIndex].Trim().StartsWith("{"))
									{
										// insert opening brace
										lines.Insert(bodyIndex, strings_CS.LeadingWhitespace(line) + "{");

										// find the matching loop condition and insert the closing brace
										int nestingLevel = 0;
										for (int searchIndex = index + 1; searchIndex < lines.Count; searchIndex++)
										{
											string searchLine = lines[searchIndex].TrimEnd();
											if (searchLine.Length == 0 || searchLine.TrimStart().StartsWith(CommentPrefix))
											{
												continue;
											}

											// Each further z_a595 line raises the depth, so a
											// nested loop's closing z_a722 is passed over instead
											// of receiving the brace.
											if (strings_CS.StringIndex(searchLine, z_a555.z_a595, 0, false, true) > -1)
											{
												nestingLevel++;
											}

											int conditionIndex = strings_CS.StringIndex(searchLine, z_a555.z_a722, 0, false, true);
											if (conditionIndex == -1)
											{
												continue;
											}

											bool isLoopEnd = false;
											string conditionLine = "";
											int openParen = strings_CS.InStr(searchLine, "(", conditionIndex);
											if (openParen > -1)
											{
												conditionLine = searchLine;
											}
											else
											{
												int conditionLineIndex = CodeBlockHelper.GetNextStatementLine(lines, searchIndex + 1, false, inMultiLineComment);
												if (conditionLineIndex > -1)
												{
													conditionLine = lines[conditionLineIndex].TrimEnd();
													openParen = strings_CS.InStr(conditionLine, "(", 0);
												}
											}

											if (openParen > -1)
											{
												int closeParen = strings_CS.parenthesisClosing(conditionLine, openParen, strings_CS.inputType.Round);
												if (closeParen > -1 && strings_CS.MonmediateChar(conditionLine, closeParen + 1) == ';')
												{
													isLoopEnd = true;
												}
											}

											if (isLoopEnd)
											{
												if (nestingLevel > 0)
												{
													nestingLevel--;
												}
												else
												{
													if (searchLine.Replace(" ", "").IndexOf("}" + z_a555.z_a722) != -1)
													{
														break;
													}

													lines[searchIndex] = lines[searchIndex].Insert(conditionIndex, "}");
													break;
												}
											}
										}
									}
								}

								// Directive lines skip the spacing fixes below. Only their
								// trailing comment is split off before IncrementConversion.ConvertDirectiveCondition runs.
								if (line.Trim().StartsWith("#"))
								{
									// Directive lines get only their trailing comment split off
									// and their condition converted; the spacing fixes below are
									// skipped.
									TextHelper.SplitOffComment(ref line, out trailingComment);
									IncrementConversion.ConvertDirectiveCondition(ref line);
								}
								else
								{
									string savedComment;
									IncrementConversion.SplitOffTrailingComment(ref line, out savedComment);

									if (savedComment.Length > 0)
									{
										trailingComment += savedComment;
									}

									// The increment hook can turn the entry into "ignore", in
									// which case nothing is emitted for it.
									if (convertIncrements != null)
									{
										convertIncrements(ref line, true, lines, index);

										if (line == "ignore")
										{
											continue;
										}
									}

									IncrementConversion.ConvertIncrementStatement(ref line);
									// Removes stray spaces around operators and brackets, for
									// example "( a )" to "(a)" and "x [ 1 ]" to "x[1]"; ",}" drops
									// a trailing comma before a brace, and the last two separate
									// ++ and -- from a following '='.
									strings_CS.InsertCS(ref line, "< =", "<=", true, false, true);
									strings_CS.InsertCS(ref line, "> =", ">=", true, false, true);
									strings_CS.InsertCS(ref line, ") (", ")(", true, false, true);
									strings_CS.InsertCS(ref line, "( ", "(", true, false, true);
									strings_CS.InsertCS(ref line, " )", ")", true, false, true);
									strings_CS.InsertCS(ref line, "] [", "][", true, false, true);
									strings_CS.InsertCS(ref line, "[ ", "[", true, false, true);
									strings_CS.InsertCS(ref line, " ]", "]", true, false, true);
									strings_CS.InsertCS(ref line, ", ]", ",]", true, false, true);
									strings_CS.InsertCS(ref line, "[ ]", "[]", true, false, true);
									strings_CS.InsertCS(ref line, ") [", ")[", true, false, true);
									strings_CS.InsertCS(ref line, " ,", ",", true, false, true);
									strings_CS.InsertCS(ref line, ",}", "}", true);
									strings_CS.InsertCS(ref line, ", }", " }", true);
									strings_CS.InsertCS(ref line, "+ =", "+=", true, false, true);
									strings_CS.InsertCS(ref line, "- =", "-=", true, false, true);
									strings_CS.InsertCS(ref line, "++=", "++ =", true, false, true);
									strings_CS.InsertCS(ref line, "--=", "-- =", true, false, true);
									// On lines containing z_a667, a space is put between that word
									// and a directly following operator symbol, so z_a667+"+"
									// becomes z_a667+" +".
									if (line.IndexOf(z_a555.z_a667) > -1)
									{
										strings_CS.InsertLegal(ref line, z_a555.z_a667 + "&", z_a555.z_a667 + " &", false);
										strings_CS.InsertLegal(ref line, z_a555.z_a667 + "|", z_a555.z_a667 + " |", false);
										strings_CS.InsertLegal(ref line, z_a555.z_a667 + "!", z_a555.z_a667 + " !", false);
										strings_CS.InsertLegal(ref line, z_a555.z_a667 + "~", z_a555.z_a667 + " ~", false);
										strings_CS.InsertLegal(ref line, z_a555.z_a667 + "%", z_a555.z_a667 + " %", false);
										strings_CS.InsertLegal(ref line, z_a555.z_a667 + "^", z_a555.z_a667 + " ^", false);
										strings_CS.InsertLegal(ref line, z_a555.z_a667 + "+", z_a555.z_a667 + " +", false);
										strings_CS.InsertLegal(ref line, z_a555.z_a667 + "-", z_a555.z_a667 + " -", false);
										strings_CS.InsertLegal(ref line, z_a555.z_a667 + "*", z_a555.z_a667 + " *", false);
										strings_CS.InsertLegal(ref line, z_a555.z_a667 + "/", z_a555.z_a667 + " /", false);
										strings_CS.InsertLegal(ref line, z_a555.z_a667 + "=", z_a555.z_a667 + " =", false);
										strings_CS.InsertLegal(ref line, z_a555.z_a667 + "<", z_a555.z_a667 + " <", false);
										strings_CS.InsertLegal(ref line, z_a555.z_a667 + ">", z_a555.z_a667 + " >", false);
									}

									//Space out array brackets from the following name.
									int spacePosition = -1;
									int bracketIndex = strings_CS.InStr(line, "[]", 0);
									if (bracketIndex > -1)
									{
										// Only the first "[]" is handled, or if there is none the
										// first "[,]": "int[]x" becomes "int[] x", but a space is
										// not added before space, {, [, >, ; or ).
										spacePosition = bracketIndex + 2;
									}
									else
									{
										bracketIndex = strings_CS.InStr(line, "[,]", 0);
										if (bracketIndex > -1)
										{
											spacePosition = bracketIndex + 3;
										}
									}

									if (spacePosition > -1 && spacePosition < line.Length && line[spacePosition] != ' ' && line[spacePosition] != '{' && line[spacePosition] != '[' && line[spacePosition] != '>' && line[spacePosition] != ';' && line[spacePosition] != ')')
									{
										line = line.Insert(spacePosition, " ");
									}

									ConvertNullableShorthand(ref line);
								}
							}
						}
					}
				}

				// After the hook writes the emission segment, a further "<%=" or "<%#" beyond the
				// segment start puts the rewritten line back into the list and steps index back,
				// so the same entry is processed again; the segment variables are reset only when
				// no such tag remains.
				if (isAspNet && aspSegmentStart > -1 && aspSegmentEnd > -1)
				{
					insertAspContentEmission(ref line, aspEmissionText, aspSegmentStart, aspSegmentEnd);
					if (line.IndexOf("<%=", aspSegmentStart + 1) > -1 || line.IndexOf("<%#", aspSegmentStart + 1) > -1)
					{
						lines[index] = line;
						index--;
						continue;
					}

					aspSegmentStart = -1;
					aspSegmentEnd = -1;
					aspEmissionText = "";
				}

				// Each emitted line is preceded by strings_CS.NewLine, so the output starts with a
				// newline; the trailing comment is added after it with a "'" marker and then
				// cleared.
				comment_tag.GetAllCommentsSoFar(output);
				output.Append(strings_CS.NewLine + line);
				if (trailingComment.Length > 0)
				{
					output.Append(" '" + trailingComment);
					trailingComment = "";
				}
			}
			catch
			{
				comment_tag.IgnoreErrors = false;
				output.Append(strings_CS.NewLine + "'TODO: INSTANT VB TODO TASK: The following line could not be converted:");
				comment_tag.IncrementCommentCount(comment_tag.Type.ToDo);
				output.Append(strings_CS.NewLine + comment_tag.OriginalLine);
			}
		}

		// Counts entries in the final list, including inserted pieces and "ignore" markers, minus
		// the blank lines counted above: 10 input lines, 2 inserted pieces and 3 blanks give 9.
		lineCount = lines.Count - blankLineCount;
		if (frmConversionWizard.CreateLogFiles)
		{
			File.Delete(debugFilePath);
		}

		return output.ToString();
	}

	private static void ConvertNullableShorthand(ref string line)
	{
		// replace shorthand nullable type notation (T?) by Nullable<T>,
		// leaving ternary conditionals and null-coalescing operators alone

		int position = -1;

		// Each unquoted '?' is tested: in "??" the second '?' is stepped over, a '?' preceded by
		// whitespace (as in "a ? b : c") is left alone, and a '?' that directly follows its
		// operand is a candidate.
		while ((position = strings_CS.InStrUnquoted(line, "?", position + 1, true, true)) > -1)
		{
			if (position + 1 < line.Length && line[position + 1] == '?')
			{
				position++;
			}
			else if (position - 1 <= -1 || !char.IsWhiteSpace(line[position - 1]))
			{
				int colonIndex = strings_CS.InStr(line, ":", position, true, true);
				if (colonIndex > -1)
				{
					// a ternary operator is only taken as a nullable type
					// when the operand following the ':' is a 'new' expression
					bool found;
					int operandIndex;
					CodeBlockHelper.FindExpressionStart(line, position, out found, out operandIndex);

					if (!strings_CS.StartsWith(line.Substring(operandIndex).TrimStart(), z_a555.z_a658 + " "))
					{
						continue;
					}
				}

				// The expression just before the '?' is taken as the type, so "int? x;" becomes
				// "Nullable<int> x;"; the scan then resumes one character past the old position in
				// the rewritten line.
				string typeName = strings_CS.LeadingExpression(line.Substring(0, position));
				strings_CS.InsertCS(ref line, typeName + "?", "Nullable<" + typeName + ">", false);
			}
		}
	}

	private static void ReorderModifiers(ref string line)
	{
		// move access modifiers in front of the other modifiers
		string[] accessModifiers = new string[] {z_a555.z_a678, z_a555.z_a681, z_a555.z_a680 + " " + z_a555.z_a647, z_a555.z_a680, z_a555.z_a647};
		string[] otherModifiers = new string[] {z_a555.z_a695, z_a555.z_a688, z_a555.z_a568, z_a555.z_a719, z_a555.z_a673, z_a555.z_a658};

		// Each swap moves an access modifier only one word to the left, so full passes repeat
		// until one changes nothing. With "X Y P", where X and Y are entries of otherModifiers and
		// P is an access modifier, a pass may only reach "X P Y", and the next gives "P X Y"; the
		// two-word modifier is listed before its single words so it moves as one unit.
		bool changed = true;
		string previous = line;

		while (changed)
		{
			for (int accessIndex = 0; accessIndex < accessModifiers.Length; accessIndex++)
			{
				for (int otherIndex = 0; otherIndex < otherModifiers.Length; otherIndex++)
				{
					strings_CS.InsertLegal(ref line, otherModifiers[otherIndex] + " " + accessModifiers[accessIndex], accessModifiers[accessIndex] + " " + otherModifiers[otherIndex], false, false, true);
				}
			}

			if (line != previous)
			{
				changed = true;
				previous = line;
			}
			else
			{
				changed = false;
			}
		}
	}

	/// <summary>
	/// Splits the line into several lines where needed; true if a split was made.
	/// </summary>
	private static bool SplitLine(ref string line, List<string> lines, int index, ref string blockIndent)
	{
		// A lone "{" is never split, but its indent is recorded in blockIndent for the "}" pieces
		// this method produces later.
		if (line.Trim() == "{")
		{
			blockIndent = strings_CS.LeadingWhitespace(line);
			return false;
		}
		else if (line.Trim() == "}" || line.Trim() == "};")
		{
			return false;
		}

		// keywordLength is the number of trimmed characters kept on this line. The rest moves to
		// the next entry, one TextHelper.IndentString deeper when indentRest is set.
		int keywordLength = 0;
		bool indentRest = false;
		string firstWord = strings_CS.FirstWordOf(line.TrimStart());

		// Each recognized first word sets a fixed count of leading characters to keep; for z_a595
		// and z_a598 the rest is indented one level unless a "{" directly follows the word.
		if (firstWord == z_a555.z_a595)
		{
			keywordLength = 2;
			if (!line.Replace(" ", "").StartsWith(z_a555.z_a595 + "{"))
			{
				indentRest = true;
			}
		}
		else if (firstWord == z_a555.z_a581)
		{
			// For z_a581 a split happens only when the text after its first five characters starts
			// with "{".
			if (line.TrimStart().Substring(5).TrimStart().StartsWith("{"))
			{
				keywordLength = 5;
			}
		}
		else if (firstWord == z_a555.z_a707)
		{
			keywordLength = 3;
		}
		else if (firstWord == z_a555.z_a630)
		{
			keywordLength = 7;
		}
		else if (firstWord == z_a555.z_a598)
		{
			// z_a598 directly followed by z_a639 is not split here.
			if (!strings_CS.StartsWith(line.Trim().Substring(4).Trim(), z_a555.z_a639))
			{
				keywordLength = 4;
				if (!line.Replace(" ", "").StartsWith(z_a555.z_a598 + "{"))
				{
					indentRest = true;
				}
			}
		}
		else if (line.Trim().StartsWith(z_a555.z_a580 + " "))
		{
			int colonIndex = strings_CS.InStr(line, ":", 0);
			keywordLength = line.Substring(0, colonIndex + 1).Trim().Length;
			indentRest = true;
		}
		else if (line.IndexOf(":") > -1)
		{
			// labels
			string trimmed = line.Trim();
			int colonIndex = strings_CS.InStr(trimmed, ":", 0);
			if (colonIndex > -1)
			{
				// A '?' before the colon marks a conditional operator, and "::" is not a label.
				// The label must also pass Conversion.IsSimpleIdentifier.
				int questionIndex = trimmed.IndexOf("?");
				if (questionIndex == -1 || questionIndex > colonIndex)
				{
					if (colonIndex < trimmed.Length - 1 && trimmed[colonIndex + 1] != ':')
					{
						string label = trimmed.Substring(0, colonIndex).TrimEnd();
						if (Conversion.IsSimpleIdentifier(label))
						{
							keywordLength = colonIndex + 1;
							// Only the label z_a590 gets its following code indented one level.
							if (label == z_a555.z_a590)
							{
								indentRest = true;
							}
						}
					}
				}
			}
		}

		if (keywordLength > 0)
		{
			// Put the code following the keyword or label on its own line.
			if (line.Trim().Length > keywordLength)
			{
				// For example, "L: x = 1;", with L a simple identifier, keeps "L:" here and
				// inserts "x = 1;" at the same indent; a keyword or label with nothing after it is
				// left whole.
				string indent = strings_CS.LeadingWhitespace(line);
				lines.Insert(index + 1, indent + (indentRest ? TextHelper.IndentString : "") + line.Trim().Substring(keywordLength).TrimStart());
				line = indent + line.Trim().Substring(0, keywordLength);
				return true;
			}

			return false;
		}

		// For a z_a591 expression, the body starts at the first "{" after its parameter list, or
		// directly after the word when no list follows; from that "{" on the text moves to the
		// next entry at the same indent.
		int delegateIndex = strings_CS.StringIndex(line, z_a555.z_a591, 0, false, true);
		if (delegateIndex > -1)
		{
			int bodyIndex = -1;
			char nextChar = strings_CS.MonmediateChar(line, delegateIndex + z_a555.z_a591.Length);

			if (nextChar == '(')
			{
				int openParen = strings_CS.InStr(line, "(", delegateIndex);
				int closeParen = strings_CS.parenthesisClosing(line, openParen, strings_CS.inputType.Round);
				if (closeParen > -1)
				{
					bodyIndex = strings_CS.IndexOfCode(line, "{", closeParen);
				}
			}
			else if (nextChar == '{')
			{
				bodyIndex = strings_CS.IndexOfCode(line, "{", delegateIndex);
			}

			if (bodyIndex > -1)
			{
				lines.Insert(index + 1, strings_CS.LeadingWhitespace(line) + line.Substring(bodyIndex).TrimStart());
				line = line.Substring(0, bodyIndex);
				return true;
			}
		}

		// Split code that follows a bracketed block ending in "};".
		int openBrace = strings_CS.IndexOfCode(line, "{", 0);
		// A block opened right after ']' and closed by "};" is kept whole, and only the code after
		// the ';' moves on: "a = new int[] { 1 }; b();" becomes "a = new int[] { 1 };" and "b();".
		if (openBrace > 0 && strings_CS.RevLastChar(line, openBrace - 1) == ']')
		{
			int closeBrace = strings_CS.parenthesisClosing(line, openBrace, strings_CS.inputType.Curly);
			if (closeBrace > -1 && closeBrace + 1 < line.Length && strings_CS.MonmediateChar(line, closeBrace + 1) == ';')
			{
				int semicolonIndex = line.IndexOf(";", closeBrace);
				if (semicolonIndex + 1 < line.Length)
				{
					string rest = line.Substring(semicolonIndex + 1).Trim();
					if (rest.Trim().Length > 0)
					{
						lines.Insert(index + 1, strings_CS.LeadingWhitespace(line) + line.Substring(semicolonIndex + 1).Trim());
						line = line.Substring(0, semicolonIndex + 1).TrimEnd();
						return true;
					}
				}
			}
		}

		// skip braces inside parentheses
		while (openBrace > -1 && strings_CS.isInput(line, openBrace, strings_CS.inputType.Round))
		{
			int closeParen = strings_CS.parenthesisClosing(line, openBrace, strings_CS.inputType.Round);
			if (closeParen > -1)
			{
				openBrace = strings_CS.IndexOfCode(line, "{", closeParen);
			}
			else
			{
				openBrace = -1;
			}
		}

		int closingBrace = strings_CS.IndexOfCode(line, "}", 0);
		while (closingBrace > -1 && strings_CS.isInput(line, closingBrace, strings_CS.inputType.Round))
		{
			int closeParen = strings_CS.parenthesisClosing(line, closingBrace, strings_CS.inputType.Round);
			if (closeParen > -1)
			{
				closingBrace = strings_CS.IndexOfCode(line, "{", closeParen);
			}
			else
			{
				closingBrace = -1;
			}
		}

		bool skipBraceSplit = false;
		// A "}" before any "{": one followed by ';' is kept whole; a line starting with "}" keeps
		// it alone at blockIndent unless nothing or z_a722 follows; otherwise the "}" and
		// everything after it move to a new entry at blockIndent, so "x++; }" becomes "x++;" and
		// "}".
		if (closingBrace > -1 && (openBrace == -1 || openBrace > closingBrace))
		{
			if (closingBrace + 1 != line.Length && strings_CS.MonmediateChar(line, closingBrace + 1) == ';')
			{
				skipBraceSplit = true;
			}
			else if (line.Trim().StartsWith("}"))
			{
				if (line.Substring(closingBrace + 1).Trim().Length <= 0 || strings_CS.StartsWith(line.Substring(closingBrace + 1).Trim(), z_a555.z_a722))
				{
					skipBraceSplit = true;
				}
				else
				{
					lines.Insert(index + 1, strings_CS.LeadingWhitespace(line) + line.Substring(closingBrace + 1).TrimStart());
					line = blockIndent + line.Substring(0, closingBrace + 1).Trim();
					return true;
				}
			}
			else
			{
				lines.Insert(index + 1, blockIndent + line.Substring(closingBrace));
				line = line.Substring(0, closingBrace).TrimEnd();
				return true;
			}
		}

		if (!skipBraceSplit && openBrace > -1)
		{
			string compactLine = line.Trim().Replace(" ", "");

			// Lines ending, spaces ignored, in "};" get special handling before the general brace
			// rules.
			if (compactLine.EndsWith("};"))
			{
				// A matching brace at position 0 means the whole line is one "{...};" block: "{ a
				// = 1; };" keeps "{" here and inserts "a = 1; }" one level deeper.
				int matchingBrace = strings_CS.RevparenthesisClosing(compactLine, compactLine.Length - 2, strings_CS.inputType.Curly);
				if (matchingBrace == 0)
				{
					line = line.TrimEnd(';');

					lines.Insert(index + 1, strings_CS.LeadingWhitespace(line) + TextHelper.IndentString + line.TrimStart().Substring(1).TrimStart());
					line = strings_CS.LeadingWhitespace(line) + "{";
					return true;
				}

				int lastCloseBrace = line.LastIndexOf('}');
				int lastOpenBrace = strings_CS.RevparenthesisClosing(line, lastCloseBrace, strings_CS.inputType.Curly);
				// When the last closing brace does not belong to the first "{" and that "{" never
				// closes on this line, the line is split at it: a line starting with "{" keeps
				// just the brace, and any other line keeps its header while the block moves one
				// level deeper.
				if (lastOpenBrace != openBrace)
				{
					int firstCloseBrace = strings_CS.parenthesisClosing(line, openBrace, strings_CS.inputType.Curly);
					if (firstCloseBrace == -1)
					{
						if (compactLine.StartsWith("{"))
						{
							//block of the form {...};
							lines.Insert(index + 1, strings_CS.LeadingWhitespace(line) + line.Substring(openBrace + 1));
							line = line.Substring(0, openBrace + 1).TrimEnd();
						}
						else
						{
							//method or property declaration
							lines.Insert(index + 1, strings_CS.LeadingWhitespace(line) + TextHelper.IndentString + line.Substring(openBrace));
							line = line.Substring(0, openBrace).TrimEnd();
						}
						return true;
					}
				}

				// Lines containing z_a620 lose their trailing ';' before the tests below.
				if (strings_CS.StringIndex(line, z_a555.z_a620, 0, false, true) > -1)
				{
					line = line.TrimEnd(';');
					compactLine = line.Trim().Replace(" ", "");
				}
			}

			if (openBrace > 0)
			{
				// The character before the "{" decides: '=' keeps the line whole, ']' keeps it
				// whole unless it is part of z_a703+"[", and ')' on a line ending in ";};" or
				// "{};" splits at the brace and records the header indent in blockIndent.
				char previousChar = strings_CS.RevLastChar(line, openBrace - 1);
				if (previousChar == '=')
				{
					return false; // collection initializer
				}
				else if (previousChar == ']')
				{
					// check for indexer
					if (strings_CS.RevInStr(line, z_a555.z_a703 + "[", openBrace) == -1)
					{
						return false;
					}
				}
				else if (previousChar == ')')
				{
					if (compactLine.EndsWith(";};") || compactLine.EndsWith("{};"))
					{
						lines.Insert(index + 1, strings_CS.LeadingWhitespace(line) + line.Substring(openBrace));
						line = line.Substring(0, openBrace).TrimEnd();
						blockIndent = strings_CS.LeadingWhitespace(line);
						return true;
					}
				}
			}

			if (compactLine.EndsWith("};"))
			{
				//object initializer
				return false;
			}

			// For a z_a658 expression before the brace, generic arguments and a constructor
			// argument list are stripped from the created type: "Foo<int>(1)" gives "Foo". If what
			// remains passes Conversion.IsSimpleIdentifier, the initializer stays on the line.
			int newIndex = strings_CS.InStrRevLegal(line, z_a555.z_a658, openBrace);
			if (newIndex > -1)
			{
				string createdType = line.Substring(newIndex + z_a555.z_a658.Length, openBrace - (newIndex + z_a555.z_a658.Length)).Trim();

				if (createdType.Length == 0 && strings_CS.parenthesisClosing(line, openBrace, strings_CS.inputType.Curly) == -1)
				{
					return false;
				}

				string typeName = "";
				if (createdType.EndsWith(">"))
				{
					int openAngle = strings_CS.RevparenthesisClosing(createdType, createdType.Length - 1, strings_CS.inputType.Angle);
					if (openAngle > -1)
					{
						typeName = createdType.Substring(0, openAngle).Trim();
					}
				}
				else if (createdType.EndsWith(")"))
				{
					int openParen = strings_CS.RevparenthesisClosing(createdType, createdType.Length - 1, strings_CS.inputType.Round);
					if (openParen > -1)
					{
						typeName = createdType.Substring(0, openParen).Trim();

						if (typeName.EndsWith(">"))
						{
							// constructor call with a generic type argument list
							int openAngle = strings_CS.RevparenthesisClosing(typeName, typeName.Length - 1, strings_CS.inputType.Angle);
							if (openAngle > -1)
							{
								typeName = typeName.Substring(0, openAngle).Trim();
							}
						}
					}
				}
				else
				{
					typeName = createdType;
				}

				// When the created type passes Conversion.IsSimpleIdentifier, the initializer stays on the line.
				if (typeName.Length > 0 && Conversion.IsSimpleIdentifier(typeName))
				{
					return false;
				}
			}

			// splitting off object/collection initializer block
			if (line.Trim().StartsWith("{"))
			{
				// A line starting with "{" keeps just the brace, and the code after it moves one
				// level deeper; with nothing after the brace, blockIndent takes the text before
				// it.
				if (line.Substring(openBrace + 1).Trim().Length > 0)
				{
					lines.Insert(index + 1, strings_CS.LeadingWhitespace(line) + TextHelper.IndentString + line.Substring(openBrace + 1).TrimStart());
					line = line.Substring(0, openBrace + 1);
					return true;
				}

				blockIndent = line.Substring(0, openBrace);
				return false;
			}

			// The header stays here and the block moves to the next entry at the header's indent,
			// unless the header ends with z_a658; an empty "{}" becomes two entries, "{" and "}".
			blockIndent = strings_CS.LeadingWhitespace(line);
			string block = line.Substring(openBrace).TrimEnd();
			if (!strings_CS.EndsWith(line.Substring(0, openBrace).TrimEnd(), z_a555.z_a658, false, true))
			{
				if (block.Replace(" ", "") == "{}")
				{
					lines.Insert(index + 1, blockIndent + "{");
					lines.Insert(index + 2, blockIndent + "}");
				}
				else
				{
					// normal block
					lines.Insert(index + 1, blockIndent + block);
				}

				line = line.Substring(0, openBrace).TrimEnd();
				return true;
			}
		}

		// split statements separated by semicolons
		int openParenIndex = strings_CS.InStr(line, "(", 0);
		// Without '(' the line is split after its first ';' found in code, unless that ';' is the
		// last character: "a = 1; b = 2;" becomes "a = 1;" and "b = 2;".
		if (openParenIndex == -1)
		{
			int semicolonIndex = strings_CS.IndexOfCode(line, ";", 0);
			if (semicolonIndex > -1 && semicolonIndex < line.Length - 1)
			{
				lines.Insert(index + 1, strings_CS.LeadingWhitespace(line) + line.Substring(semicolonIndex + 1).TrimStart());
				line = line.Substring(0, semicolonIndex + 1);
				return true;
			}
		}
		else
		{
			int semicolonIndex = strings_CS.IndexOfCode(line, ";", 0);
			// A ';' before the first '(' splits the line there.
			if (semicolonIndex > -1 && semicolonIndex < openParenIndex)
			{
				lines.Insert(index + 1, strings_CS.LeadingWhitespace(line) + line.Substring(semicolonIndex + 1).TrimStart());
				line = line.Substring(0, semicolonIndex + 1);
				return true;
			}

			int closeParenIndex = strings_CS.parenthesisClosing(line, openParenIndex, strings_CS.inputType.Round);
			if (closeParenIndex > -1)
			{
				semicolonIndex = strings_CS.IndexOfCode(line, ";", closeParenIndex);
				if (semicolonIndex > closeParenIndex)
				{
					// A ';' after the closing parenthesis that is not the last character splits
					// after it.
					if (semicolonIndex < line.Length - 1)
					{
						lines.Insert(index + 1, strings_CS.LeadingWhitespace(line) + line.Substring(semicolonIndex + 1).TrimStart());
						line = line.Substring(0, semicolonIndex + 1);
						return true;
					}
					// With ';' at the end, a line starting with a statement keyword has its body
					// moved one level deeper: "K (c) x();" becomes "K (c)" and an indented "x();".
					if (StartsWithStatementKeyword(line))
					{
						lines.Insert(index + 1, strings_CS.LeadingWhitespace(line) + TextHelper.IndentString + line.Substring(closeParenIndex + 1).TrimStart());
						line = line.Substring(0, closeParenIndex + 1);
						return true;
					}
				}
			}
		}

		return false;
	}

	/// <summary>
	/// True if the line continues on the next line and both must be joined.
	/// </summary>
	internal static bool ContinuesOnNextLine(string line, string nextLine, bool inEnum)
	{
		// The rules are checked in order and the first one that matches decides; most compare the
		// line and the next with spaces removed.
		string compactLine = line.Trim().Replace(" ", "");
		string compactNext = nextLine.Replace(" ", "");
		if (compactNext.StartsWith(":") || compactNext.StartsWith("."))
		{
			// ternary operator or member access
			return true;
		}

		// A next line starting with ')' always continues the current one.
		if (compactNext.StartsWith(")"))
		{
			return true;
		}

		// A call that ends the line and follows "= new" outside parentheses, with the next line
		// starting "{", is an object creation with an initializer: "x = new Foo(1)" followed by
		// "{" is joined.
		if (line.EndsWith(")") && compactNext.StartsWith("{"))
		{
			int openParen = strings_CS.RevparenthesisClosing(line, line.Length - 1, strings_CS.inputType.Round);
			if (openParen > -1)
			{
				int newIndex = line.LastIndexOf("= new", openParen);
				if (newIndex > -1 && !strings_CS.isInput(line, newIndex, strings_CS.inputType.Round))
				{
					// object creation followed by an initializer
					return true;
				}
			}
		}

		// unclosed attribute
		if (compactLine.StartsWith("["))
		{
			int closeBracket = strings_CS.parenthesisClosing(compactLine, 0, strings_CS.inputType.Square);
			if (closeBracket == -1)
			{
				return true;
			}
			else if (closeBracket == compactLine.Length - 1 && strings_CS.StartsWith(compactLine, "[assembly:"))
			{
				return false;
			}
		}

		if (inEnum)
		{
			// Inside an enum, a line ending in ',' or a next line starting with '}' stays
			// separate, so each member keeps its own line.
			if (compactLine.EndsWith(",") || nextLine.StartsWith("}"))
			{
				return false;
			}
		}

		int openBraces = strings_CS.countChar(line, "{", false);
		int closeBraces = strings_CS.countChar(line, "}", false);

		// A line ending in '=' always continues: "x =" followed by "5;".
		if (line.Trim().EndsWith("="))
		{
			return true;
		}

		// More "{" than "}" on a line that is not a lone "{" and does not end in ';' means an open
		// block that continues.
		if (compactLine != "{" && openBraces > closeBraces && !line.EndsWith(";"))
		{
			return true;
		}

		if (compactLine.EndsWith("{"))
		{
			if (compactLine.TrimEnd('{').EndsWith("=") || compactLine.TrimEnd('{').EndsWith("]"))
			{
				// object / collection initializer
				return true;
			}
		}

		if (line.EndsWith("]") && strings_CS.InStr(line, z_a555.z_a703 + "[", 0) == -1 && nextLine.StartsWith("{"))
		{
			// array creation followed by an initializer
			return true;
		}

		// A "}" line followed by a line holding only ";" is joined to it.
		if (line.Trim().EndsWith("}") && nextLine == ";")
		{
			return true;
		}

		// A line ending in the word z_a636 or z_a691 is joined to a next line starting with ';'.
		if (strings_CS.EndsWith(line.TrimEnd(), z_a555.z_a636, false, true) || strings_CS.EndsWith(line.TrimEnd(), z_a555.z_a691, false, true))
		{
			if (nextLine.StartsWith(";"))
			{
				return true;
			}
		}

		if (line.Trim() == "}" && strings_CS.StartsWith(nextLine, z_a555.z_a722, false, true) && compactNext.EndsWith(");") && !compactNext.Contains("{"))
		{
			// end of a loop body followed by its condition
			int openParen = nextLine.IndexOf("(");
			if (openParen > -1)
			{
				int closeParen = strings_CS.parenthesisClosing(nextLine, openParen, strings_CS.inputType.Round);
				if (closeParen > -1 && closeParen + 1 < nextLine.Length && strings_CS.MonmediateChar(nextLine, closeParen + 1) == ';')
				{
					return true;
				}
			}
		}
		else if (compactLine.EndsWith("},") || compactLine.EndsWith(",{"))
		{
			return true;
		}

		// open brace after an object creation expression
		if (nextLine.StartsWith("{"))
		{
			// With a z_a658 in the line and "{" starting the next line, the line joins when it
			// ends in z_a658, in z_a658 plus the following word, or in that word plus a generic
			// argument list.
			int newIndex = strings_CS.StringIndex(line, z_a555.z_a658, 0, false, true);
			if (newIndex > -1)
			{
				if (strings_CS.EndsWith(line, z_a555.z_a658))
				{
					return true;
				}

				string typeName = strings_CS.FirstWordOf(line.Substring(newIndex + z_a555.z_a658.Length));
				if (typeName.Length > 0)
				{
					if (strings_CS.EndsWith(line, z_a555.z_a658 + " " + typeName))
					{
						return true;
					}
					else if (line.EndsWith(">"))
					{
						int openAngle = strings_CS.RevparenthesisClosing(line, line.Length - 1, strings_CS.inputType.Angle);
						if (openAngle > -1 && line.Substring(0, openAngle).EndsWith(z_a555.z_a658 + " " + typeName))
						{
							return true;
						}
					}
				}
			}
		}

		// query expressions
		if (compactLine.Contains("=from") || compactLine.Contains("=(from") || strings_CS.StringIndex(line, "return from", 0, false, true) > -1)
		{
			// Applies only after "=from", "=(from" or "return from"; a next line starting with one
			// of the thirteen query words continues the expression.
			if (strings_CS.StartsWith(nextLine, "ascending", false, true) || strings_CS.StartsWith(nextLine, "by", false, true) || strings_CS.StartsWith(nextLine, "descending", false, true) || strings_CS.StartsWith(nextLine, "equals", false, true) || strings_CS.StartsWith(nextLine, "from", false, true) || strings_CS.StartsWith(nextLine, "group", false, true) || strings_CS.StartsWith(nextLine, "into", false, true) || strings_CS.StartsWith(nextLine, "join", false, true) || strings_CS.StartsWith(nextLine, "let", false, true) || strings_CS.StartsWith(nextLine, "on", false, true) || strings_CS.StartsWith(nextLine, "orderby", false, true) || strings_CS.StartsWith(nextLine, "select", false, true) || strings_CS.StartsWith(nextLine, "where", false, true))
			{
				return true;
			}
		}

		// The rules below run only when the next line does not start with "{", "}" or "#".
		if (!nextLine.StartsWith("{") && !nextLine.StartsWith("}") && !nextLine.StartsWith("#"))
		{
			int openParen = strings_CS.InStr(line, "(", 0);
			if (openParen > -1)
			{
				int closeParen = strings_CS.parenthesisClosing(line, openParen, strings_CS.inputType.Round);
				if (closeParen == -1)
				{
					// unclosed argument list
					return true;
				}
			}

			// A line ending in ':' joins a next line starting with z_a575( or z_a703(; the same
			// holds for a next line starting with ':' directly followed by z_a575 or z_a703.
			if (line.EndsWith(":"))
			{
				if (compactNext.StartsWith(z_a555.z_a575 + "("))
				{
					return true;
				}
				else if (compactNext.StartsWith(z_a555.z_a703 + "("))
				{
					return true;
				}
			}
			else if (compactNext.StartsWith(":" + z_a555.z_a575) || compactNext.StartsWith(":" + z_a555.z_a703))
			{
				// constructor initializer
				return true;
			}

			// line[line.Length - 1] needs a non-empty line.
			char lastChar = line[line.Length - 1];
			if (lastChar == ':' || nextLine.StartsWith(":"))
			{
				// A base-type list split across lines joins only when the line is a class, struct,
				// interface or enum header.
				if (IsClassHeader(line) || IsStructHeader(line) || IsInterfaceHeader(line) || IsEnumHeader(line))
				{
					return true;
				}
			}

			// A next line starting with z_a721, a space and a letter continues the line.
			if (nextLine.StartsWith(z_a555.z_a721 + " ") && char.IsLetter(strings_CS.MonmediateChar(nextLine, z_a555.z_a721.Length)))
			{
				return true;
			}

			if (lastChar == ')')
			{
				// After ')', a next line starting with a binary operator joins, while "++" and
				// "--" do not count as one.
				if ((nextLine.StartsWith("+") && !nextLine.StartsWith("++")) || (nextLine.StartsWith("-") && !nextLine.StartsWith("--")) || (nextLine.StartsWith("/") || nextLine.StartsWith("^") || nextLine.StartsWith(">") || nextLine.StartsWith("<") || nextLine.StartsWith("=") || nextLine.StartsWith("?") || nextLine.StartsWith(":") || nextLine.StartsWith("%") || nextLine.StartsWith(",") || nextLine.StartsWith("|")))
				{
					return true;
				}
				else if (nextLine.StartsWith("*") || nextLine.StartsWith("&"))
				{
					// '*' and '&' may also start a new statement: with balanced parentheses and a
					// statement keyword, as in "K (c)" followed by "*p = 1;", the lines stay
					// separate, and in any other case they are joined.
					int openCount = strings_CS.countChar(line, "(", false);
					int closeCount = strings_CS.countChar(line, ")", false);

					if (openCount == closeCount)
					{
						if (StartsWithStatementKeyword(line))
						{
							return false;
						}
						else
						{
							return true;
						}
					}
					else
					{
						return true;
					}
				}

				// method call
				int callOpenParen = strings_CS.RevparenthesisClosing(line, line.Length - 1, strings_CS.inputType.Round);
				if (callOpenParen > 0)
				{
					// A line ending in a parenthesized group joins when '=' comes just before that
					// group's '(', or when the word before it is z_a687.
					if (strings_CS.RevLastChar(line, callOpenParen - 1) == '=')
					{
						return true;
					}
					else if (strings_CS.WordBefore(line.Substring(0, callOpenParen)) == z_a555.z_a687)
					{
						return true;
					}
					else
					{
						return false;
					}
				}
				else
				{
					return false;
				}
			}
			else if (lastChar == ';' || lastChar == '{' || lastChar == '}')
			{
				return false;
			}
			else if (lastChar == ':')
			{
				// A line ending in ':' stays separate when it starts with z_a580 or z_a590, the
				// same cases SplitLine ends at the colon, and joins only when it holds a '?'.
				if (compactLine.StartsWith(z_a555.z_a580) || compactLine.StartsWith(z_a555.z_a590))
				{
					return false;
				}
				else if (strings_CS.InStr(compactLine, "?", 0) > -1)
				{
					return true;
				}
				else
				{
					return false;
				}
			}

			// Any other line continues unless it is a bare block keyword: "int x" followed by "=
			// 5;" is joined.
			if (IsBlockKeywordOnly(line))
			{
				return false;
			}
			else
			{
				return true;
			}
		}
		return false;
	}

	private static bool IsBlockKeywordOnly(string line)
	{
		// True only when the trimmed line is exactly one of the eleven words, so "checked" matches
		// but "checked(x)" does not.
		string trimmed = line.Trim();

		if (trimmed == z_a555.z_a595 || trimmed == z_a555.z_a598 || trimmed == z_a555.z_a707 || trimmed == z_a555.z_a581 || trimmed == z_a555.z_a630 || trimmed == z_a555.z_a636 || trimmed == z_a555.z_a691 || trimmed == z_a555.z_a704 || trimmed == "checked" || trimmed == "unchecked" || trimmed == "unsafe")
		{
			return true;
		}
		else
		{
			return false;
		}
	}

	/// <summary>
	/// Insert a line into each branch of a conditional directive.
	/// </summary>
	/// <param name="lines">The lines</param>
	/// <param name="text">The line to insert</param>
	/// <param name="startIndex">Index of the opening directive</param>
	private static void InsertIntoPreprocessorBranches(List<string> lines, string text, int startIndex)
	{
		//Keep track of conditional directive levels.
		int level = 0;
		// flag indicating whether we are within a branch
		bool inBranch = false;
		// flag indicating whether an #else was already processed
		bool hadElse = false;

		// The walk starts at the opening directive, and level tracks nesting so that only the
		// directives of the outer conditional are acted on. For "x =" before "#if A", "1;",
		// "#endif", the result is "#if A", "x =1;", "#else", "x =", "#endif", which keeps the text
		// whichever branch is compiled.
		for (int index = startIndex; index < lines.Count; index++)
		{
			if (lines[index].TrimStart().StartsWith("#if"))
			{
				level++;
			}
			else if (lines[index].TrimStart().StartsWith("#endif"))
			{
				if (level == 1)
				{
					if (hadElse)
					{
						break;
					}

					//Add an #else branch that holds the line.
					lines.Insert(index, text);
					lines.Insert(index, "#else");
					return;
				}
				level--;
			}

			if (level == 1)
			{
				if (inBranch)
				{
					// Within an #if, #elif or #else branch
					if (lines[index].Trim().Length > 0 && !lines[index].TrimStart().StartsWith(Conversion.CurrentFile))
					{
						// The text is joined to the first code line of each branch without a
						// space. Lines starting with Conversion.CurrentFile are passed over.
						lines[index] = text.TrimEnd() + lines[index].TrimStart();
						//Finished processing the branch.
						inBranch = false;
					}
				}
				else if (lines[index].TrimStart().StartsWith("#if") || lines[index].TrimStart().StartsWith("#elif"))
				{
					// start of #if or #elif
					inBranch = true;
				}
				else if (lines[index].TrimStart().StartsWith("#else"))
				{
					// start of #else
					inBranch = true;
					// With an #else present, every branch has already received the text, so
					// nothing is added at #endif.
					hadElse = true;
				}
			}
		}
	}

	/// <summary>
	/// True when any of the four words is found anywhere in the line.
	/// </summary>
	internal static bool HasAccessModifier(string line)
	{
		return strings_CS.StringIndex(line, z_a555.z_a681, 0, false, true) > -1 || strings_CS.StringIndex(line, z_a555.z_a680, 0, false, true) > -1 || strings_CS.StringIndex(line, z_a555.z_a647, 0, false, true) > -1 || strings_CS.StringIndex(line, z_a555.z_a678, 0, false, true) > -1;
	}

	/// <summary>
	/// The line is compacted by removing all spaces, so "K (x)" is tested as "K(x)"; some words
	/// match only when directly followed by "(", others on their own, and "checked", "unchecked"
	/// and "unsafe" only when they are the whole line.
	/// </summary>
	internal static bool StartsWithStatementKeyword(string line)
	{
		string compactLine = line.Trim().Replace(" ", "");
		if (compactLine.StartsWith(z_a555.z_a639 + "(") || compactLine.StartsWith(z_a555.z_a599.Replace(" ", "") + "(") || compactLine.StartsWith(z_a555.z_a632 + "(") || compactLine.StartsWith(z_a555.z_a632 + z_a555.z_a597 + "(") || compactLine.StartsWith(z_a555.z_a722 + "(") || strings_CS.StartsWith(compactLine, z_a555.z_a595, false, true) || strings_CS.StartsWith(compactLine, z_a555.z_a598, false, true) || strings_CS.StartsWith(compactLine, z_a555.z_a636, false, true) || strings_CS.StartsWith(compactLine, z_a555.z_a691, false, true) || strings_CS.StartsWith(compactLine, z_a555.z_a707, false, true) || strings_CS.StartsWith(compactLine, z_a555.z_a581, false, true) || strings_CS.StartsWith(compactLine, z_a555.z_a630, false, true) || compactLine.StartsWith(z_a555.z_a700 + "(") || compactLine == "checked" || compactLine == "unchecked" || compactLine == "unsafe" || strings_CS.StartsWith(compactLine, z_a555.z_a571, false, true) || strings_CS.StartsWith(compactLine, z_a555.z_a686, false, true) || compactLine.StartsWith(z_a555.z_a709 + "(") || compactLine.StartsWith(z_a555.z_a651 + "(") || compactLine.StartsWith(z_a555.z_a631 + "("))
		{
			return true;
		}

		return false;
	}

	/// <summary>
	/// Result of GetLineType; IsTypeHeader treats the four type-header values as one group.
	/// </summary>
	internal enum LineType
	{
		/// <summary>
		/// Also comment lines.
		/// </summary>
		Other,

		//Abstract method header or derived member declaration.
		AbstractMethodHeader,

		PartialMethodDefinition,
		ShortHandProperty,
		APIDeclaration,
		DelegateDeclaration,
		MethodHeader,
		ClassHeader,
		StructureHeader,
		InterfaceHeader,
		EnumHeader,
		EventDeclaration,
		ExplicitEventHeader,
		FileLevelDeclaration,
		UsingStatement,
		NamespaceStatement
	}

	/// <summary>
	/// isBlockStart selects one of two ordered lists of tests, and the first that matches wins, so
	/// a block-start line matching both IsClassHeader and IsEventDeclaration is a ClassHeader; a
	/// block start that matches none is Other.
	/// </summary>
	internal static LineType GetLineType(string line, bool isBlockStart, string className)
	{
		if (isBlockStart)
		{
			if (IsClassHeader(line))
			{
				return LineType.ClassHeader;
			}
			else if (IsStructHeader(line))
			{
				return LineType.StructureHeader;
			}
			else if (IsInterfaceHeader(line))
			{
				return LineType.InterfaceHeader;
			}
			else if (IsEventDeclaration(line))
			{
				return LineType.ExplicitEventHeader;
			}
			else if (IsEnumHeader(line))
			{
				return LineType.EnumHeader;
			}
			else if (line.Trim().StartsWith("namespace "))
			{
				return LineType.NamespaceStatement;
			}
			else if (IsMethodHeader(line, className))
			{
				return LineType.MethodHeader;
			}
		}
		else
		{
			if (IsAbstractMethod(line))
			{
				return LineType.AbstractMethodHeader;
			}
			else if (IsPartialMethod(line))
			{
				return LineType.PartialMethodDefinition;
			}
			else if (IsShorthandProperty(line))
			{
				return LineType.ShortHandProperty;
			}
			else if (IsExternDeclaration(line))
			{
				return LineType.APIDeclaration;
			}
			else if (IsEventDeclaration(line))
			{
				return LineType.EventDeclaration;
			}
			else if (IsDelegateDeclaration(line))
			{
				return LineType.DelegateDeclaration;
			}
			else if (line.Trim().StartsWith("using "))
			{
				return LineType.UsingStatement;
			}

			// For a non-block line, a plain assignment is Other; "int x;" has no '(' and is a
			// FileLevelDeclaration, as is a line with '=' before its first '('; "F(1);" is Other.
			int assignIndex = strings_CS.InStr(line, "=", 0);
			// When LeadingExpression returns the left side of '=' unchanged, the line is a plain assignment.
			if (assignIndex > -1 && strings_CS.LeadingExpression(line.Substring(0, assignIndex).Trim()) == line.Substring(0, assignIndex).Trim())
			{
				// plain assignment
				return LineType.Other;
			}

			int parenIndex = strings_CS.InStr(line, "(", 0);
			if (parenIndex == -1)
			{
				return LineType.FileLevelDeclaration;
			}
			else if (assignIndex > -1 && assignIndex < parenIndex)
			{
				return LineType.FileLevelDeclaration;
			}
		}

		return LineType.Other;
	}

	internal static bool IsTypeHeader(LineType lineType)
	{
		switch (lineType)
		{
			case LineType.ClassHeader:
			case LineType.StructureHeader:
			case LineType.InterfaceHeader:
			case LineType.EnumHeader:
				return true;

			default:
				return false;
		}
	}

	/// <summary>
	/// Found when the word occurs and is not directly preceded, as strings_CS.RevLastChar reports,
	/// by ':'; an occurrence after a colon is not taken as a header.
	/// </summary>
	internal static bool IsClassHeader(string line)
	{
		int keywordIndex = strings_CS.StringIndex(line, z_a555.z_a582, 0, false, true);

		if (keywordIndex > -1 && (keywordIndex == 0 || strings_CS.RevLastChar(line, keywordIndex - 1) != ':'))
		{
			return true;
		}

		return false;
	}

	internal static bool IsStructHeader(string line)
	{
		int keywordIndex = strings_CS.StringIndex(line, z_a555.z_a697, 0, false, true);

		if (keywordIndex > -1 && (keywordIndex == 0 || strings_CS.RevLastChar(line, keywordIndex - 1) != ':'))
		{
			return true;
		}

		return false;
	}

	/// <summary>
	/// The interface, enum, event and delegate tests only look for their word anywhere in the line.
	/// </summary>
	internal static bool IsInterfaceHeader(string line)
	{
		if (strings_CS.StringIndex(line, z_a555.z_a646, 0, false, true) > -1)
		{
			return true;
		}

		return false;
	}

	internal static bool IsEnumHeader(string line)
	{
		if (strings_CS.StringIndex(line, z_a555.z_a620, 0, false, true) > -1)
		{
			return true;
		}

		return false;
	}

	internal static bool IsEventDeclaration(string line)
	{
		if (strings_CS.StringIndex(line, z_a555.z_a621, 0, false, true) > -1)
		{
			return true;
		}

		return false;
	}

	private static bool IsDelegateDeclaration(string line)
	{
		if (strings_CS.StringIndex(line, z_a555.z_a591, 0, false, true) > -1)
		{
			return true;
		}

		return false;
	}

	/// <summary>
	/// Requires z_a568, together with no z_a582 or a z_a582 preceded by ':', so a line with both
	/// words as a header is not treated as an abstract method.
	/// </summary>
	private static bool IsAbstractMethod(string line)
	{
		if (strings_CS.StringIndex(line, z_a555.z_a568, 0, false, true) >= 0)
		{
			int keywordIndex = strings_CS.StringIndex(line, z_a555.z_a582, 0, false, true);
			if (keywordIndex == -1 || strings_CS.RevLastChar(line, keywordIndex - 1) == ':')
			{
				return true;
			}
		}

		return false;
	}

	/// <summary>
	/// z_a677 without z_a582 counts as a partial method definition.
	/// </summary>
	private static bool IsPartialMethod(string line)
	{
		if (strings_CS.StringIndex(line, z_a555.z_a677, 0, false, true) > -1 && strings_CS.StringIndex(line, z_a555.z_a582, 0, false, true) == -1)
		{
			return true;
		}

		return false;
	}

	private static bool IsExternDeclaration(string line)
	{
		// z_a628 followed later in the line by '(' counts as an external declaration.
		int keywordIndex = strings_CS.StringIndex(line, z_a555.z_a628, 0, false, true);
		if (keywordIndex > -1)
		{
			int parenIndex = strings_CS.InStr(line, "(", keywordIndex);
			if (parenIndex > keywordIndex)
			{
				return true;
			}
		}

		return false;
	}

	private static bool IsMethodHeader(string line, string className)
	{
		// A single word before '(' is checked as a constructor or destructor name; reaching the
		// end of that block returns true, so with no class name any single word is a header unless
		// it starts with "~" (true) or a statement keyword (false).
		int parenIndex = strings_CS.InStr(line, "(", 0);
		if (parenIndex > -1)
		{
			string name = line.Substring(0, parenIndex).Trim();
			if (name.IndexOf(" ") == -1)
			{
				//constructor or destructor
				if (className.Length > 0)
				{
					if (name == className)
					{
						return true;
					}
					else if (name == ("~" + className) || name == ("~ " + className))
					{
						return true;
					}
				}
				else
				{
					if (name.StartsWith("~"))
					{
						return true;
					}
					else if (StartsWithStatementKeyword(line))
					{
						return false;
					}
				}

				return true;
			}

			// A name with several words is not a header when it equals z_a599, contains z_a591, or
			// has '=' without z_a667; a line without '(' is a header only when it has a space.
			if (name == z_a555.z_a599)
			{
				return false;
			}
			else if (strings_CS.StringIndex(name, z_a555.z_a591, 0, false, true) > -1)
			{
				return false;
			}
			else if (name.IndexOf("=") > -1 && name.IndexOf(z_a555.z_a667) == -1)
			{
				return false;
			}

			return true;
		}
		else if (line.Trim().IndexOf(" ") == -1)
		{
			return false;
		}

		return true;
	}

	internal static bool DoesNotEndWithParenthesis(string line)
	{
		return (!line.TrimEnd().EndsWith(")"));
	}

	internal static bool ContainsIndexerDeclaration(string line)
	{
		return (strings_CS.StringIndex(line, z_a555.z_a703 + "[", 0, false, true) > -1);
	}

	internal static bool LacksSpecialKeyword(string line)
	{
		return (strings_CS.StringIndex(line, z_a555.z_a720, 0, false, true) == -1);
	}

	private static bool IsShorthandProperty(string line)
	{
		if (strings_CS.StringIndex(line, z_a555.z_a568, 0, false, true) == -1)
		{
			string compactLine = line.Trim().Replace(" ", "");
			// Matches accessor-only blocks such as "X P { z_a636; }", spaces ignored, but not
			// lines containing z_a568.
			return compactLine.EndsWith(z_a555.z_a636 + ";}") || compactLine.EndsWith(z_a555.z_a691 + ";}");
		}
		return false;
	}

	internal static bool ContainsOperatorKeyword(string line)
	{
		return (strings_CS.StringIndex(line, z_a555.z_a667, 0, false, true) > -1);
	}

	internal static string GetAccessModifier(string line)
	{
		// The words are tested in this order and the first found is returned; the two-word form
		// comes before z_a680 and z_a647 so it is returned whole, and a line with none returns "".
		if (strings_CS.StringIndex(line, z_a555.z_a681, 0, false, true) > -1)
		{
			return z_a555.z_a681;
		}
		else if (strings_CS.StringIndex(line, z_a555.z_a680 + " " + z_a555.z_a647, 0, false, true) > -1)
		{
			return (z_a555.z_a680 + " " + z_a555.z_a647);
		}
		else if (strings_CS.StringIndex(line, z_a555.z_a680, 0, false, true) > -1)
		{
			return z_a555.z_a680;
		}
		else if (strings_CS.StringIndex(line, z_a555.z_a647, 0, false, true) > -1)
		{
			return z_a555.z_a647;
		}
		else if (strings_CS.StringIndex(line, z_a555.z_a678, 0, false, true) > -1)
		{
			return z_a555.z_a678;
		}
		else
		{
			return "";
		}
	}

	internal static int FindLabelColon(string line)
	{
		int colonIndex = -1;
		// Returns the first ':' whose leading expression contains no '.' and whose preceding word
		// is not z_a721, or -1 when no colon qualifies.
		while ((colonIndex = line.IndexOf(":", colonIndex + 1)) > -1)
		{
			string label = strings_CS.LeadingExpression(line.Substring(0, colonIndex));
			if (label.IndexOf(".") == -1 && (strings_CS.LastWordOf(line.Substring(0, colonIndex - label.Length - 1)) != z_a555.z_a721))
			{
				break;
			}
		}
		return colonIndex;
	}

	internal static string GetAssignedName(string line)
	{
		// Uses the last word before the first '='; with no '=', it uses the last word after
		// trailing semicolons are dropped.
		int assignIndex = strings_CS.InStr(line, "=", 0);
		if (assignIndex > -1)
		{
			return (strings_CS.LastWordOf(line.Substring(0, assignIndex)));
		}
		else
		{
			line = line.TrimEnd(';');
			return (strings_CS.LastWordOf(line));
		}
	}

	internal static string GetClassName(string line)
	{
		// Returns the word after the first z_a582 followed by a space, or "" when there is none;
		// the struct and interface versions below do the same for their own words.
		if (strings_CS.StringIndex(line, z_a555.z_a582 + " ", 0) > -1)
		{
			int nameIndex = strings_CS.StringIndex(line, z_a555.z_a582 + " ", 0) + z_a555.z_a582.Length + 1;
			return (strings_CS.LeadingWord(line.Substring(nameIndex)));
		}
		else
		{
			return "";
		}
	}

	internal static string GetStructName(string line)
	{
		if (strings_CS.StringIndex(line, z_a555.z_a697 + " ", 0) > -1)
		{
			int nameIndex = strings_CS.StringIndex(line, z_a555.z_a697 + " ", 0) + z_a555.z_a697.Length + 1;
			return (strings_CS.LeadingWord(line.Substring(nameIndex)));
		}
		else
		{
			return "";
		}
	}

	internal static string GetInterfaceName(string line)
	{
		if (strings_CS.StringIndex(line, z_a555.z_a646 + " ", 0) > -1)
		{
			int nameIndex = strings_CS.StringIndex(line, z_a555.z_a646 + " ", 0) + z_a555.z_a646.Length + 1;
			return (strings_CS.LeadingWord(line.Substring(nameIndex)));
		}
		else
		{
			return "";
		}
	}

	internal static string GetNameBeforeColon(string line)
	{
		// Takes the last word before the first ':', or the last word of the whole line when there
		// is no colon.
		int colonIndex = strings_CS.InStr(line, ":", 0);
		if (colonIndex > -1)
		{
			// class inheritance or label
			return (strings_CS.LastWordOf(line.Substring(0, colonIndex)));
		}
		else
		{
			return (strings_CS.LastWordOf(line));
		}
	}

	internal static string GetNameBeforeParenthesis(string line)
	{
		// Callers must pass a line containing '('; without one, Substring(0, -1) throws.
		int parenIndex = line.IndexOf("(");
		return (strings_CS.LeadingExpression(line.Substring(0, parenIndex)));
	}

	internal static bool IsFieldDeclaration(string line, RemoveGenericListMethod removeGenericList)
	{
		// removeGenericList is called unconditionally, so it must not be null; one leading
		// "volatile" or z_a583 word is removed before the type is read.
		line = line.Trim();

		removeGenericList(ref line);

		if (strings_CS.StringIndex(line, "volatile", 0, false, true) == 0)
		{
			line = line.Substring("volatile".Length + 1);
		}
		else if (strings_CS.StringIndex(line, z_a555.z_a583, 0, false, true) == 0)
		{
			line = line.Substring(z_a555.z_a583.Length + 1);
		}

		string firstWord = strings_CS.FirstWordOf(line);
		int spaceIndex;
		string typeName;
		// A type followed directly by '[' extends to its closing bracket, so "int[] a;" has type
		// "int[]"; a bracket that does not close rejects the line.
		if (strings_CS.MonmediateChar(line, firstWord.Length) == '[')
		{
			int bracketIndex = line.IndexOf("[");
			int closeBracket = CodeBlockHelper.FindClosingSquareBracket(line, bracketIndex);
			if (closeBracket > -1)
			{
				typeName = line.Substring(0, 1 + closeBracket);
				spaceIndex = strings_CS.InStr(line, " ", closeBracket);
			}
			else
			{
				return false;
			}
		}
		else
		{
			typeName = firstWord;
			spaceIndex = strings_CS.InStr(line, " ", 0);
		}

		// The first space must come right after the type, and any '=' without a space before it
		// gets one, so "int x= 5;" is tested as "int x = 5;".
		if (spaceIndex != typeName.Length)
		{
			return false;
		}

		int assignIndex = strings_CS.InStr(line, "=", spaceIndex);
		if (assignIndex > -1 && line[assignIndex - 1] != ' ')
		{
			line = line.Insert(assignIndex, " ");
		}

		// With no second space, only "T name;" or "T name," qualify; otherwise "T name =", "T
		// name," or "T name ," qualify, so "int x = 5;" returns true.
		int nextSpace = strings_CS.InStr(line, " ", spaceIndex + 1);
		if (nextSpace == -1)
		{
			string fieldName = strings_CS.LeadingWord(line.Substring(spaceIndex + 1));
			if (line.TrimEnd(';') == typeName + " " + fieldName)
			{
				return true;
			}
			if (line.StartsWith(typeName + " " + fieldName + ","))
			{
				return true;
			}
			return false;
		}

		string name = strings_CS.LeadingWord(line.Substring(spaceIndex + 1));
		if (line.StartsWith(typeName + " " + name + " ="))
		{
			return true;
		}
		if (line.StartsWith(typeName + " " + name + ",") || line.StartsWith(typeName + " " + name + " ,"))
		{
			// several fields in one declaration
			return true;
		}

		return false;
	}

	/// <summary>
	/// Joins a short property block whose accessors are on separate lines into one line.
	/// </summary>
	internal static void JoinShortBlock(ref string line, List<string> lines, int index)
	{
		// Needs at least three entries after the current one and a line without "{", ";" or "("
		// outside a leading attribute. For example, "X P", "{", "z_a636;", "z_a691;", "}" becomes
		// "X P {z_a636;z_a691;}", and the consumed entries are set to "ignore", which Cleanup
		// skips.
		if (((index + 3) < lines.Count) && (line.Trim().Length > 1) && line.IndexOf("{") == -1 && line.IndexOf(";") == -1)
		{
			if (line.Trim().StartsWith("["))
			{
				int bracketIndex = line.IndexOf("[");
				int closeBracket = CodeBlockHelper.FindClosingSquareBracket(line, bracketIndex);
				if (line.IndexOf("(", closeBracket) > -1)
				{
					return;
				}
			}
			else if (line.IndexOf("(") > -1)
			{
				return;
			}

			int nextIndex = CodeBlockHelper.GetNextLine(lines, index + 1, false);
			string nextLine = lines[nextIndex].Trim();
			string comment;
			TextHelper.SplitOffComment(ref nextLine, out comment);

			if (nextLine == "{" && nextIndex + 1 < lines.Count)
			{
				string joined = line + " {";

				nextIndex = CodeBlockHelper.GetNextLine(lines, nextIndex + 1, false);
				nextLine = lines[nextIndex].Trim();
				TextHelper.SplitOffComment(ref nextLine, out comment);
				strings_CS.InsertCS(ref nextLine, z_a555.z_a636 + " ;", z_a555.z_a636 + ";", false, false, true);

				// Whichever accessor comes first decides which one is looked for second; with only
				// one accessor the next code line must be "}".
				bool hasGet = strings_CS.EndsWith(nextLine, z_a555.z_a636 + ";", false, true);
				bool hasSet;
				if (hasGet)
				{
					hasSet = false;
				}
				else
				{
					strings_CS.InsertCS(ref nextLine, z_a555.z_a691 + " ;", z_a555.z_a691 + ";", false, false, true);
					hasSet = strings_CS.EndsWith(nextLine, z_a555.z_a691 + ";", false, true);
				}

				if (hasGet || hasSet)
				{
					if (nextIndex + 1 < lines.Count)
					{
						joined += nextLine;
						nextIndex = CodeBlockHelper.GetNextLine(lines, nextIndex + 1, false);
						nextLine = lines[nextIndex].Trim();
						TextHelper.SplitOffComment(ref nextLine, out comment);

						if (hasGet)
						{
							strings_CS.InsertCS(ref nextLine, z_a555.z_a691 + " ;", z_a555.z_a691 + ";", false, false, true);
							hasSet = strings_CS.EndsWith(nextLine, z_a555.z_a691 + ";", false, true);
						}
						else if (hasSet)
						{
							strings_CS.InsertCS(ref nextLine, z_a555.z_a636 + " ;", z_a555.z_a636 + ";", false, false, true);
							hasGet = strings_CS.EndsWith(nextLine, z_a555.z_a636 + ";", false, true);
						}

						if (hasGet)
						{
							if (hasSet)
							{
								joined += nextLine;
								nextIndex = CodeBlockHelper.GetNextLine(lines, nextIndex + 1, false);
								nextLine = lines[nextIndex].Trim();
								TextHelper.SplitOffComment(ref nextLine, out comment);
							}
						}

						if (nextLine == "}")
						{
							line = joined + "}";
							// Only the comment from the closing "}" line is kept, because each
							// read overwrites comment.
							if (comment.Length > 0)
							{
								line = line + " '" + comment;
							}
							for (int removeIndex = index + 1; removeIndex <= nextIndex; removeIndex++)
							{
								//remove joined lines
								lines[removeIndex] = "ignore";
							}
						}
					}
				}
			}
		}
	}

	internal static void FindMissingAccessors(string line, out bool missingSet, out bool missingGet)
	{
		missingSet = false;
		missingGet = false;

		string compactLine = line.Replace(" ", "");
		// At most one flag is set: when z_a636; is missing, missingGet is set and z_a691 is not
		// checked, so a line lacking both reports only missingGet.
		if (!compactLine.Contains(z_a555.z_a636 + ";"))
		{
			missingGet = true;
		}
		else if (!compactLine.Contains(z_a555.z_a691 + ";"))
		{
			missingSet = true;
		}
	}

	internal static int FindOpeningParenthesis(string line)
	{
		int parenIndex = -1;
		// Returns the first '(' that is not inside curly braces, or -1; for the TargetVB target, a
		// "(Of " group is skipped by continuing from its closing parenthesis.
		while ((parenIndex = strings_CS.InStr(line, "(", parenIndex + 1)) > -1)
		{
			if (Conversion.Target == Conversion.eTarget.TargetVB && strings_CS.InStr(line, "(Of ", parenIndex) == parenIndex)
			{
				int closeParen = strings_CS.parenthesisClosing(line, parenIndex, strings_CS.inputType.Round);
				parenIndex = closeParen;
			}
			else if (!strings_CS.isInput(line, parenIndex, strings_CS.inputType.Curly))
			{
				break;
			}
		}

		return (parenIndex);
	}

	internal static void FindAccessorLines(List<string> lines, int index, out bool hasGet, out bool hasSet, out int getIndex, out int setIndex)
	{
		// Both accessors are searched for in the block that starts after index, and their
		// positions come back through getIndex and setIndex.
		if (CodeBlockHelper.FindInBlock(lines, z_a555.z_a636, index + 1, false, false, out getIndex, "", false))
		{
			hasGet = true;
		}
		else
		{
			hasGet = false;
		}

		if (CodeBlockHelper.FindInBlock(lines, z_a555.z_a691, index + 1, false, false, out setIndex, "", false))
		{
			hasSet = true;
		}
		else
		{
			hasSet = false;
		}
	}

	internal static bool StartsWithControlKeyword(string line)
	{
		// A prefix test on the raw text, so any line whose first characters equal one of the five
		// words returns true, including a longer identifier that starts with them.
		if (line.TrimStart().StartsWith(z_a555.z_a639))
		{
			return true;
		}
		else if (line.TrimStart().StartsWith(z_a555.z_a598))
		{
			return true;
		}
		else if (line.TrimStart().StartsWith(z_a555.z_a722))
		{
			return true;
		}
		else if (line.TrimStart().StartsWith(z_a555.z_a595))
		{
			return true;
		}
		else if (line.TrimStart().StartsWith(z_a555.z_a632))
		{
			return true;
		}
		else
		{
			return false;
		}
	}

	internal static int FindClosingQuote(string line, int startIndex)
	{
		//Get the position of the string literal's closing quote.

		for (int index = startIndex; index < line.Length; index++)
		{
			// Two quotes in a row are one escaped quote and are stepped over: in a""b" searched
			// from 0, the pair at 1 and 2 is skipped and 4 is returned; -1 means the literal does
			// not close on this line.
			if (line[index] == '"')
			{
				if (index < line.Length - 1 && line[index + 1] == '"')
				{
					index++;
				}
				else
				{
					return index;
				}
			}
		}

		return -1;
	}
}
