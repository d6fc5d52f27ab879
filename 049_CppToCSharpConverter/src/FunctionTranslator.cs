/*
 * Rewrites one C or C++ source line at a time into .NET (C# or VB) or Java code, chosen by
 * LanguageDifferences.Language. It handles calls to C runtime functions, iostream output,
 * printf-style format strings and STL container members. TranslateDotNetIO and TranslateJavaIO are
 * the line-level entry points: they fold wide stream names, handle cin and cout, then run the
 * console, string, math and stdlib translations in a fixed order, reporting results through ref
 * and out flags. Formatting set by cout manipulators or member calls is kept in the static format
 * field across lines until ResetCoutFormatting replaces it. A cout statement is expanded into new
 * entries inserted into the caller's lines list. The container, string, iterator and
 * complex-number methods run once per variable occurrence and keep the caller's varStart and
 * varEnd pointing at the variable after each edit.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Windows.Forms;

// This class is responsible for translating calls to C and C++ library functions,
// stream operations and Standard Template Library members to .NET and Java.
internal static partial class FunctionTranslator
{
	// Formatting settings made on cout so far.
	private static FormatState format;

	// Translates sprintf and wsprintf calls to String.Format.
	private static void TranslateSprintf(ref string line, string functionName, List<string> lines, ref int outputLineIndex, ref bool convertedSomething, StringBuilder output, ref bool needsBraces, bool allowAnyTarget) {
		// Java output only renames sprintf to String.format, which TranslateJavaConsoleFunctions
		// does, so no format-string rewriting happens here.
		if (LanguageDifferences.Language == CodeType.JavaCode) return;
		int index = ConverterUtility.IndexOfOutsideStrings(line, functionName, 0, false, true);
		if (index > - 1) {
			// firstIsFunc covers a statement that is the call itself, such as sprintf(buf, "%d",
			// n);. Otherwise the call may still be handled when its return value, the count of
			// characters written, is stored somewhere. bCopyLate then marks that a follow-up line
			// assigning the buffer's Length must be added.
			bool firstIsFunc = ConverterUtility.MainStatementIsFunctionCall(line.TrimStart(null), functionName, false, true);
			bool bCopyLate = false;
			string commandLate = "";
			if (!firstIsFunc) {
				// c is the first character before the function name. With '=', the text left of
				// that '=' becomes the target, as in len = sprintf(...). That target must be a
				// plain identifier unless allowAnyTarget is set.
				char c = ConverterUtility.PreviousCharInLine(line, index - 1);
				if (c == '=') {
					int index2 = line.LastIndexOf('=', index);
					string firstVar2 = line.Substring(0, index2).Trim();
					if (allowAnyTarget || UtilityClass.IsIdentifier(firstVar2)) {
						bCopyLate = true;
						commandLate = firstVar2 + " = ";
					}
				}
				else if (c == '+') {
					// The '+' case accepts only the n = n + sprintf(...) shape. The text between
					// '=' and '+' must equal the text before '=' once spaces are removed, so rest2
					// "n=n" matches firstVar2 "n", and the later line becomes n += buf.Length;.
					int indexPlus2 = line.LastIndexOf('+', index);
					int indexEq2 = line.LastIndexOf('=', indexPlus2);
					if (indexEq2 > - 1) {
						string firstVar2 = line.Substring(indexEq2 + 1, indexPlus2 - indexEq2 - 1).Trim();
						string rest2 = line.Substring(0, indexPlus2).Trim().Replace(" ", "");
						if (rest2 == firstVar2 + "=" + firstVar2) {
							if (allowAnyTarget || UtilityClass.IsIdentifier(firstVar2)) {
								bCopyLate = true;
								commandLate = firstVar2 + " += ";
							}
						}
					}
				}
			}
			// Nothing is done unless one of the accepted shapes was found and a '(' follows the
			// name; a bare mention of the name is left untouched.
			if (firstIsFunc || bCopyLate) {
				if (ConverterUtility.NextCharInLine(line, index + functionName.Length) == '(') {
					// Check the arguments in the parenthesis.
					// If they include '%%', convert each '%%' to a '%'.
					// If they include '%c' or '%s' style usage, convert to '{0}', '{1}', etc.
					int index2 = line.IndexOf('(', index);
					// s3 is the bracketed argument text. An empty call has no buffer to assign, so
					// the line is kept as it is.
					string s3 = ConverterUtility.ContentInsideBrackets(line, index2, ArgumentGrouping.Round).Trim();
					if (s3.Length == 0) return;
					string[] args = ConverterUtility.SplitCommaDelimited(s3, ',');
					// A two-argument call with no values is a plain copy: sprintf(buf, src);
					// becomes buf = src; (VB gets no semicolon). When bCopyLate is set this
					// shortcut is skipped, and the general path builds the String.Format form
					// instead.
					if (args.Length == 2) {
						if (firstIsFunc) {
							if (LanguageDifferences.Language == CodeType.VBCode) {
								line = ConverterUtility.GetLeadingWhitespace(line) + args[0].Trim() + " = " + args[1].Trim();
								return;
							}
							else {
								line = ConverterUtility.GetLeadingWhitespace(line) + args[0].Trim() + " = " + args[1].Trim() + ";";
								return;
							}
						}
					}
					// The closing bracket index is needed to replace the whole argument list; when
					// it is not found the line is left unchanged.
					int closingBracket3 = ConverterUtility.IndexOfClosingBracket(line, index2, ArgumentGrouping.Round);
					if (closingBracket3 == - 1) return;
					bool isPrintf;
					// isPrintf decides whether args[1] is a format string to rewrite. It is true
					// with three or more arguments, or when the first argument text contains "%%".
					// Otherwise the arguments after the buffer are joined unchanged.
					if (args.Length < 3 && args[0].IndexOf("%%", StringComparison.Ordinal) == - 1) {
						// Only two arguments and the first does not contain '%%'.
						isPrintf = false;
					}
					else {
						isPrintf = true;
					}
					string arg1;
					string s4;
					if (isPrintf) {
						arg1 = args[1].Trim();
						// The format must be a string literal, or for VB start with vbLf, because
						// specifiers can only be rewritten in text that is visible on this line.
						if (!arg1.StartsWith("\"", StringComparison.Ordinal)) {
							if (LanguageDifferences.Language == CodeType.VBCode && arg1.StartsWith("vbLf", StringComparison.Ordinal)) {}
							else {
								// Can't convert because we don't know at this point
								// what kind of variable it is.
								return;
							}
						}
						s4 = arg1;
						// Literal braces are doubled first so String.Format prints them as they
						// are: "{x}" becomes "{{x}}". This has to happen before specifiers become
						// format items, or the new items would be doubled too.
						s4 = s4.Replace("{", "{{");
						s4 = s4.Replace("}", "}}");
						int currFormatSpecNum2 = 0;
						int currPos2 = - 1;
						// Each '%' is visited from left to right. "%%" loses its second '%' and
						// the search resumes after the kept one, so that '%' is not seen again.
						// Any other '%' is rewritten by TranslateFormatSpecifier using the next
						// argument number. For "%d items %5.2f%%" the result is "{0:D} items
						// {1,5:f2}%".
						while ((currPos2 = s4.IndexOf('%', currPos2 + 1)) > - 1)
						{
							if (s4[currPos2 + 1] == '%') {
								s4 = s4.Remove(currPos2 + 1, 1);
							}
							else {
								TranslateFormatSpecifier(ref s4, currPos2, currFormatSpecNum2);
								currFormatSpecNum2++;
							}
						}
						arg1 = s4;
						// The value arguments follow the rewritten format. A bare integer literal
						// is wrapped in Convert.ToChar, so 65 becomes Convert.ToChar(65), and this
						// counts as a conversion for the caller.
						for (int i = 2; i < args.Length; i++) {
							string tmpStr = args[i].Trim();
							if (NumberUtility.IsInteger(tmpStr) && tmpStr.IndexOf('.') == - 1) {
								tmpStr = "Convert.ToChar(" + tmpStr + ')';
								convertedSomething = true;
							}
							arg1 = arg1 + ", " + tmpStr;
						}
					}
					else {
						// Non-format path: every argument after the buffer is kept in order,
						// separated by ", ", with the same wrapping of integer literals.
						arg1 = "";
						for (int i = 1; i < args.Length; i++) {
							string tmpStr = args[i].Trim();
							if (NumberUtility.IsInteger(tmpStr) && tmpStr.IndexOf('.') == - 1) {
								tmpStr = "Convert.ToChar(" + tmpStr + ')';
								convertedSomething = true;
							}
							if (i > 1) arg1 += ", ";
							arg1 += tmpStr;
						}
					}
					// The argument list is replaced before the name. The name lies left of index2,
					// so rewriting it first would shift index2 and closingBracket3. The buffer
					// argument is dropped from the list because it becomes the assignment target.
					ConverterUtility.ReplaceAt(ref line, index2 + 1, closingBracket3 - index2 - 1, arg1);
					string var2 = args[0].Trim();
					// A buffer written as (expr) is unwrapped so the offset test below sees the
					// bare expression.
					if (var2.StartsWith("(", StringComparison.Ordinal) && var2.EndsWith(")", StringComparison.Ordinal)) {
						var2 = var2.Substring(1, var2.Length - 2);
					}
					string addToStart = "";
					// A buffer of the form buf + n writes into the middle of the string. It
					// becomes buf = buf.Substring(0, n) + string.Format(...), which keeps the
					// first n characters and replaces the rest. For example, sprintf(s + 3, "%d",
					// x) gives s = s.Substring(0, 3) + string.Format("{0:D}", x).
					int idx = ConverterUtility.IndexOfOutsideStrings(var2, '+', 0, false);
					if (idx > - 1) {
						string firstWord = var2.Substring(0, idx).Trim();
						if (UtilityClass.IsIdentifier(firstWord)) {
							string opertand2 = var2.Substring(idx + 1).Trim();
							if (LanguageDifferences.Language == CodeType.VBCode) {
								addToStart = firstWord + " = " + firstWord +  ".Substring(0, " + opertand2 +  ") + String.Format";
							}
							else {
								addToStart = firstWord + " = " + firstWord +  ".Substring(0, " + opertand2 +  ") + string.Format";
							}
							var2 = firstWord;
						}
					}
					// A plain buffer becomes buf = string.Format(...), spelled String.Format for
					// VB.
					if (addToStart.Length == 0) {
						if (LanguageDifferences.Language == CodeType.VBCode) {
							addToStart = var2 + " = String.Format";
						}
						else {
							addToStart = var2 + " = string.Format";
						}
					}
					// Get the new replacement for the function name.
					ConverterUtility.ReplaceAt(ref line, index, functionName.Length, addToStart);
					if (bCopyLate) {
						// For the stored-result form, the old target and '=' are cut off: only the
						// text from index, where the rewritten call now starts, is kept, plus the
						// leading whitespace. The target is then set on an inserted line, either
						// len = buf.Length; or len += buf.Length; for the n = n + form.
						line = ConverterUtility.GetLeadingWhitespace(line) + line.Substring(index);
						string bracketLaterStr;
						// If the original line was the sole body of an if or loop, its one
						// statement is now two and needs braces. The opening brace goes straight
						// to output (not for VB), and the closing one is inserted after the Length
						// line. needsBraces is ref and may already be true from an earlier call on
						// the same line.
						if (StatementBlocks.IsSingleStatementBody(lines, outputLineIndex, out bracketLaterStr)) needsBraces = true;
						if (needsBraces && LanguageDifferences.Language != CodeType.VBCode) output.Append(ConverterUtility.CurrentIndent + bracketLaterStr + "{");
						// outputLineIndex is advanced past each inserted line, so it ends on the
						// last line added here.
						outputLineIndex++;
						lines.Insert(outputLineIndex, ConverterUtility.GetLeadingWhitespace(line) + commandLate + var2 + ".Length;");
						if (needsBraces) {
							outputLineIndex++;
							lines.Insert(outputLineIndex, bracketLaterStr + "}");
						}
					}
				}
			}
		}
	}

	// Translates printf and wprintf calls.
	private static bool TranslatePrintf(ref string line, string functionName, bool allowAnyTarget) {
		// In Java the line may already hold System.out.printf from an earlier pass. Returning here
		// keeps that call from being treated again as a printf to rename.
		if (LanguageDifferences.Language == CodeType.JavaCode && line.TrimStart(null).StartsWith("System.out.printf", StringComparison.Ordinal)) return false;
		int index = ConverterUtility.IndexOfOutsideStrings(line, functionName, 0, false, true);
		if (index > - 1) {
			// Java's printf takes the C specifiers unchanged, so only the name changes. One
			// argument becomes System.out.print(...), and a call whose format is a string literal
			// becomes System.out.printf(...). False is returned whenever nothing was changed.
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				// Java only needs the function name changed; the format
				// specifiers are the same.
				if (ConverterUtility.NextCharInLine(line, index + functionName.Length) == '(') {
					int index2 = line.IndexOf('(', index);
					string s3 = ConverterUtility.ContentInsideBrackets(line, index2, ArgumentGrouping.Round).Trim();
					if (s3.Length == 0) return false;
					string[] args = ConverterUtility.SplitCommaDelimited(s3, ',');
					if (args.Length == 1) {
						ConverterUtility.ReplaceAt(ref line, index, functionName.Length, "System.out.print");
						return true;
					}
					if (args.Length < 2 && args[0].IndexOf("%%", StringComparison.Ordinal) == - 1) {
						return false;
					}
					string arg1 = args[0].Trim();
					if (!arg1.StartsWith("\"", StringComparison.Ordinal)) {
						return false;
					}
					int closingBracket3 = ConverterUtility.IndexOfClosingBracket(line, index2, ArgumentGrouping.Round);
					if (closingBracket3 == - 1) return false;
					ConverterUtility.ReplaceAt(ref line, index, functionName.Length, "System.out.printf");
					return true;
				}
				else {
					return false;
				}
			}
			// .NET path. As in TranslateSprintf, the call must be the statement itself, or be
			// stored with '=' into an identifier (or into any target when allowAnyTarget is set).
			bool firstIsFunc = ConverterUtility.MainStatementIsFunctionCall(line.TrimStart(null), functionName, false, true);
			bool bCopyLate = false;
			if (!firstIsFunc && ConverterUtility.PreviousCharInLine(line, index - 1) == '=') {
				int index2 = line.LastIndexOf('=', index);
				string firstVar2 = line.Substring(0, index2).Trim();
				if (allowAnyTarget || UtilityClass.IsIdentifier(firstVar2)) {
					bCopyLate = true;
				}
			}
			if (firstIsFunc || bCopyLate) {
				if (ConverterUtility.NextCharInLine(line, index + functionName.Length) == '(') {
					// Check the arguments in the parenthesis.
					// If they include '%%', convert each '%%' to a '%'.
					// If they include '%c' or '%s' style usage, convert to '{0}', '{1}', etc.
					int index2 = line.IndexOf('(', index);
					string s3 = ConverterUtility.ContentInsideBrackets(line, index2, ArgumentGrouping.Round).Trim();
					if (s3.Length == 0) return false;
					string[] args = ConverterUtility.SplitCommaDelimited(s3, ',');
					// A single argument is printed unchanged: printf(msg) becomes
					// Console.Write(msg).
					if (args.Length == 1) {
						ConverterUtility.ReplaceAt(ref line, index, functionName.Length, "Console.Write");
						// For a stored call such as n = printf("x"); the part before the name is
						// dropped, leaving Console.Write("x"); with its indentation, because
						// Console.Write gives no value.
						if (bCopyLate) {
							line = ConverterUtility.GetLeadingWhitespace(line) + line.Substring(index);
						}
						return true;
					}
					if (args.Length < 2 && args[0].IndexOf("%%", StringComparison.Ordinal) == - 1) {
						return false;
					}
					// arg1 is the format string. The other arguments stay where they are, since
					// Console.Write accepts a format followed by values.
					string arg1 = args[0].Trim();
					if (!arg1.StartsWith("\"", StringComparison.Ordinal)) {
						if (LanguageDifferences.Language == CodeType.VBCode) {
							// Might be the VB newline constant used for translating endl.
							if (!arg1.StartsWith("vbLf", StringComparison.Ordinal)) return false;
						}
						else {
							return false;
						}
					}
					// Same conversion as in TranslateSprintf: braces doubled, "%%" collapsed, and
					// every other specifier numbered from 0.
					string s4 = arg1;
					s4 = s4.Replace("{", "{{");
					s4 = s4.Replace("}", "}}");
					int currFormatSpecNum2 = 0;
					int currPos2 = - 1;
					while ((currPos2 = s4.IndexOf('%', currPos2 + 1)) > - 1)
					{
						if (s4[currPos2 + 1] == '%') {
							s4 = s4.Remove(currPos2 + 1, 1);
						}
						else {
							TranslateFormatSpecifier(ref s4, currPos2, currFormatSpecNum2);
							currFormatSpecNum2++;
						}
					}
					int closingBracket3 = ConverterUtility.IndexOfClosingBracket(line, index2, ArgumentGrouping.Round);
					if (closingBracket3 == - 1) return false;
					// The literal is swapped by its text, then the name by position.
					// printf("%d\n", n); becomes Console.Write("{0:D}\n", n);.
					ConverterUtility.ReplaceText(ref line, arg1, s4, false);
					ConverterUtility.ReplaceAt(ref line, index, functionName.Length, "Console.Write");
					if (bCopyLate) {
						line = ConverterUtility.GetLeadingWhitespace(line) + line.Substring(index);
					}
					return true;
				}
			}
			return false;
		}
		return false;
	}

	// Replaces the C format specifier starting at the given position with a .NET format item.
	private static void TranslateFormatSpecifier(ref string text, int position, int argumentIndex) {
		// Java keeps C specifiers, so the text is never rewritten for it.
		if (LanguageDifferences.Language == CodeType.JavaCode) return;
		// After '%', the scan reads flags and width, then an optional precision after '.', then
		// the type letter. For "%08.3f": '0' right after '%' sets zeroPad, '8' is the width, '.'
		// starts precision "3", and 'f' is the type.
		bool readingFlags = true;
		bool readingPrecision = false;
		bool readingType = false;
		bool leftAlign = false;
		bool zeroPad = false;
		string width = "";
		string precision = "";
		char type = '\0';
		bool isString = false;
		int specifierIndex = - 1;
		for (int i = position + 1; i < text.Length; i++) {
			if (readingFlags) {
				if (text[i] == '-') {
					leftAlign = true;
					continue;
				}
				// '0' counts as a flag only as the first character after '%'. Later zeros are
				// width digits, so "%10d" has width "10".
				if (i == position + 1 && text[i] == '0') {
					zeroPad = true;
					continue;
				}
				if (text[i] == '.') {
					readingFlags = false;
					readingPrecision = true;
					continue;
				}
				if (char.IsDigit(text, i)) {
					width = width + text[i];
					continue;
				}
				// Any other character ends the flags and is examined as the type in this same
				// iteration.
				readingFlags = false;
				readingType = true;
			}
			// A non-digit ends the precision and falls through to the type check in the same
			// iteration, so in "%.2f" the 'f' is read right after the '2'.
			if (readingPrecision) {
				if (char.IsDigit(text, i)) {
					precision = precision + text[i];
				}
				else {
					readingPrecision = false;
					readingType = true;
				}
			}
			// Because the length modifiers only set readingType and are passed over, "%ld" and
			// "%hd" still reach 'd' on the next character.
			if (readingType && text[i] != 'l' && text[i] != 'L' && text[i] != 'h') {
				// 'l' and 'L' specify long numbers, 'h' short ones; they are skipped.
				specifierIndex = i;
				switch (text[i])
				{
					// d, i and u all map to the D format. E, e, F, f, G, g, X and x keep their
					// letter and its case.
					case 'D':
					case 'd':
					case 'i':
					case 'u':
						type = 'D';
						break;
					case 'E':
						type = 'E';
						break;
					case 'e':
						type = 'e';
						break;
					case 'F':
						type = 'F';
						break;
					case 'f':
						type = 'f';
						break;
					case 'G':
						type = 'G';
						break;
					case 'g':
						type = 'g';
						break;
					case 'X':
						type = 'X';
						break;
					case 'x':
						type = 'x';
						break;
					// c and s have no .NET type letter; isString only changes how a precision is
					// treated.
					case 'c':
					case 's':
						isString = true;
						break;
					default:
						ErrorLog.Add(MessageTypes.ToDo, "The following line has a C format specifier which cannot be directly translated to " + LanguageDifferences.OutputLanguageName + ":");
						ErrorLog.PrintLine();
						return;
				}
				break;
			}
		}
		// If the text ended before a type letter was reached, the specifier is left alone.
		if (specifierIndex == - 1) return;
		// The span from '%' through the type letter is replaced, so "%-10s" becomes "{0,-10}".
		string formatted = GetDotNetFormatItem(argumentIndex, width, type, precision, isString, leftAlign, zeroPad);
		ConverterUtility.ReplaceAt(ref text, position, specifierIndex + 1 - position, formatted);
	}

	// Returns the .NET format item equivalent to a printf format specifier.
	private static string GetDotNetFormatItem(int argumentIndex, string width, char type, string precision, bool isString, bool leftAlign, bool zeroPad) {
		// Builds {index[,[-]width][:type[precision]]}. Width normally becomes the alignment part.
		// With zero padding it is written after the type as a digit count instead, so "%05d" gives
		// {0:D5} while "%5d" gives {0,5:D}.
		string formatted = "{" + argumentIndex;
		if (width.Length > 0 && !zeroPad) {
			formatted += ',';
			if (leftAlign) {
				formatted += '-';
			}
			formatted += width;
		}
		if (type != '\0') {
			formatted += ":" + type;
		}
		// Precision goes after the type letter, with ':' added when there is no letter; "%8.2f"
		// gives {n,8:f2}. For c and s the precision is a maximum length, which a format item
		// cannot express, so it is logged and left out.
		if (precision.Length > 0) {
			if (isString) {
				ErrorLog.Add(MessageTypes.ToDo, LanguageDifferences.OutputLanguageName + " does not allow setting maximum string width in format specifiers:");
				ErrorLog.PrintLine();
			}
			else {
				if (type == '\0') {
					formatted = formatted + ':';
				}
				formatted += precision;
			}
		}
		// A zero-padded width is appended here, after type and precision, preceded by '-' when
		// left alignment was also requested.
		if (width.Length > 0) {
			if (zeroPad) {
				if (leftAlign) formatted += '-';
				formatted += width;
			}
		}
		return formatted + '}';
	}

	// Returns the Java format specifier for the given settings.
	private static string GetJavaFormatSpecifier(string width, char type, string precision, bool isString, bool leftAlign) {
		// Builds %[-]width[.precision]type; width "8", precision "2" and type 'f' give "%8.2f". An
		// empty width or precision is left out, and type '\0' adds no letter.
		string formatted = "%";
		if (width.Length > 0) {
			if (leftAlign) {
				formatted += '-';
			}
			formatted += width;
		}
		if (precision.Length > 0) {
			if (isString) {
				ErrorLog.Add(MessageTypes.ToDo, "Java does not allow setting maximum string width in format specifiers:");
				ErrorLog.PrintLine();
			}
			else {
				formatted = formatted + '.' + precision;
			}
		}
		if (type != '\0')
		{
			formatted += type;
		}
		return formatted;
	}

	// Translates cin.getline calls for Java.
	private static bool TranslateCinGetLineToJava(ref string line, ref bool needsInputReader) {
		// The std:: form is folded first so one search covers both spellings.
		ConverterUtility.ReplaceIdentifier(ref line, "std::cin.getline", "cin.getline", true, false, true);
		int transPos = - 1;
		// Each call is checked in turn. The search restarts one past the previous hit, so replaced
		// text is not searched again.
		while ((transPos = ConverterUtility.IndexOfTextOutsideStrings(line, "cin.getline", transPos + 1, false, true)) > - 1) {
			if (ConverterUtility.NextCharInLine(line, transPos + "cin.getline".Length) == '(') {
				int transPos2 = line.IndexOf('(', transPos);
				string s3 = ConverterUtility.ContentInsideBrackets(line, transPos2, ArgumentGrouping.Round).Trim();
				if (s3.Length == 0) continue;
				string[] args = ConverterUtility.SplitCommaDelimited(s3, ',');
				// Only the default newline delimiter is accepted. cin.getline(buf, 80) or
				// cin.getline(buf, 80, '\n') becomes buf = in.readLine(), and the size limit is
				// not kept. Calls with other delimiters are left as they are.
				if (args.Length == 2 || (args.Length == 3 && args[2].Trim() == "'\\n'")) {
					int transPos3 = ConverterUtility.IndexOfClosingBracket(line, transPos2, ArgumentGrouping.Round);
					if (transPos3 > - 1) {
						ConverterUtility.ReplaceAt(ref line, transPos, 1 + transPos3 - transPos, args[0].Trim() + " = in.readLine()");
						// The generated code reads from in, so the caller is told a reader is
						// needed.
						needsInputReader = true;
					}
				}
			}
		}
		// This returns the ref flag itself, so it can be true from an earlier line even when
		// nothing was replaced here.
		return needsInputReader;
	}

	// Translates calls to console input and output functions, math and string
	// functions to Java.
	internal static void TranslateJavaIO(ref string line, StringBuilder output, List<string> lines, int lineIndex, Stack<Block> statements, bool isSingleLineBody, bool allowAnyTarget, ref int outputLineIndex, ref bool needsInputReader, ref bool usesStringHelpers, ref bool usesRandomHelper, out bool handled) {
		// handled tells the caller that the cout translators dealt with the whole line. They
		// record format state or insert new lines, but leave line itself unchanged.
		handled = false;
		// Wide streams are renamed to cout and cin so every later check only has to know the
		// narrow names.
		ConverterUtility.ReplaceIdentifier(ref line, "wcout", "cout", true, false, true);
		ConverterUtility.ReplaceIdentifier(ref line, "std::wcout", "cout", true, false, true);
		ConverterUtility.ReplaceIdentifier(ref line, "wcin", "cin", true, false, true);
		ConverterUtility.ReplaceIdentifier(ref line, "std::wcin", "cin", true, false, true);
		// The numbers are the argument counts the calls must have: none for cin.get(), one for
		// cout.put(c).
		FunctionReplacer.ReplaceFunctionCall(ref line, "cin.get", "System.in.read", 0);
		FunctionReplacer.ReplaceFunctionCall(ref line, "std::cin.get", "System.in.read", 0);
		FunctionReplacer.ReplaceFunctionCall(ref line, "cout.put", "System.out.print", 1);
		FunctionReplacer.ReplaceFunctionCall(ref line, "std::cout.put", "System.out.print", 1);
		TranslateCinGetLineToJava(ref line, ref needsInputReader);
		// Calls such as cout.width(5) only update the shared format state and produce no output
		// line.
		if (TranslateCoutMemberCall(line)) {
			ErrorLog.ClearPending(output);
			handled = true;
			return;
		}
		// A cout << chain is expanded into separate print lines inserted after lineIndex.
		if (TranslateCoutStatement(line, lines, lineIndex, isSingleLineBody)) {
			ErrorLog.ClearPending(output);
			if (isSingleLineBody && statements.Count > 0) {
				// This must be added in case the call is inside a single-line "if"
				// statement or similar.
				Block lastSta = statements.Peek();
				// TranslateCoutStatement wrapped its generated lines in braces, so a block still
				// waiting for its single statement is moved to HeaderState.
				if (lastSta.State == StabilizeState.WaitingForStatement) {
					lastSta.State = StabilizeState.HeaderState;
				}
			}
			handled = true;
			return;
		}
		// The remaining translations run in order on the same line: console functions, then
		// string, math and stdlib names.
		TranslateJavaConsoleFunctions(ref line, ref needsInputReader, allowAnyTarget);
		TranslateStringFunctions(ref line, ref usesStringHelpers);
		TranslateMathFunctions(ref line);
		TranslateStdlibFunctions(ref line, ref usesRandomHelper);
	}

	// Translates calls to console input and output functions, math and string
	// functions to .NET.
	internal static void TranslateDotNetIO(ref string line, StringBuilder output, List<string> lines, int lineIndex, Stack<Block> statements, bool allowAnyTarget, ref bool convertedSomething, ref bool isSingleLineBody, ref int outputLineIndex, ref bool usesStringHelpers, ref bool usesRandomHelper, out bool handled) {
		handled = false;
		UserFunctions.ReplaceFunctions(ref line);
		ConverterUtility.ReplaceIdentifier(ref line, "wcout", "cout", true, false, true);
		ConverterUtility.ReplaceIdentifier(ref line, "std::wcout", "cout", true, false, true);
		ConverterUtility.ReplaceIdentifier(ref line, "wcin", "cin", true, false, true);
		ConverterUtility.ReplaceIdentifier(ref line, "std::wcin", "cin", true, false, true);
		// Each step that reports a change sets convertedSomething, which reaches the caller
		// through its ref.
		if (FunctionReplacer.ReplaceFunctionCall(ref line, "cin.get", "Console.Read", 0)) convertedSomething = true;
		if (FunctionReplacer.ReplaceFunctionCall(ref line, "std::cin.get", "Console.Read", 0)) convertedSomething = true;
		if (FunctionReplacer.ReplaceFunctionCall(ref line, "cout.put", "Console.Write", 1)) convertedSomething = true;
		if (FunctionReplacer.ReplaceFunctionCall(ref line, "std::cout.put", "Console.Write", 1)) convertedSomething = true;
		if (TranslateCinGetLine(ref line)) convertedSomething = true;
		// Same cout handling as in TranslateJavaIO, also counted as a conversion.
		if (TranslateCoutMemberCall(line)) {
			ErrorLog.ClearPending(output);
			convertedSomething = true;
			handled = true;
			return;
		}
		if (TranslateCoutStatement(line, lines, lineIndex, isSingleLineBody))
		{
			ErrorLog.ClearPending(output);
			if (isSingleLineBody && statements.Count > 0) {
				// This must be added in case the call is inside a single-line "if"
				// statement or similar.
				Block lastSta = statements.Peek();
				if (lastSta.State == StabilizeState.WaitingForStatement) {
					lastSta.State = StabilizeState.HeaderState;
				}
			}
			convertedSomething = true;
			handled = true;
			return;
		}
		bool needsBraces;
		// needsBraces is set when sprintf's stored-result form split a single-statement body into
		// two lines and wrote an opening brace. The enclosing block must then wait for a closing
		// brace instead of ending after one statement.
		if (TranslateDotNetConsoleFunctions(ref line, lines, ref outputLineIndex, output, out needsBraces, allowAnyTarget, out handled)) convertedSomething = true;
		if (needsBraces && statements.Count > 0) {
			statements.Peek().State = StabilizeState.WaitingForClosingBrace;
			isSingleLineBody = false;
		}
		TranslateStringFunctions(ref line, ref usesStringHelpers);
		if (TranslateMathFunctions(ref line)) convertedSomething = true;
		TranslateStdlibFunctions(ref line, ref usesRandomHelper);
		// TranslateStringFunctions and TranslateStdlibFunctions report no result here. Any
		// Convert. call now on the line, such as Convert.ToInt32 from atoi, is therefore taken as
		// a sign that something was converted.
		if (ConverterUtility.IndexOfTextOutsideStrings(line, "Convert.", 0, false, true) > - 1) {
			convertedSomething = true;
		}
	}

	// Translates cin.getline calls to Console.ReadLine.
	private static bool TranslateCinGetLine(ref string line) {
		bool convertedSomething = false;
		ConverterUtility.ReplaceIdentifier(ref line, "std::cin.getline", "cin.getline", true, false, true);
		int transPos = - 1;
		// After a replacement the search continues one past the old position, which skips the
		// rewritten text.
		while ((transPos = ConverterUtility.IndexOfTextOutsideStrings(line, "cin.getline", transPos + 1, false, true)) > - 1) {
			if (ConverterUtility.NextCharInLine(line, transPos + "cin.getline".Length) == '(') {
				int transPos2 = line.IndexOf('(', transPos);
				string s3 = ConverterUtility.ContentInsideBrackets(line, transPos2, ArgumentGrouping.Round).Trim();
				if (s3.Length == 0) continue;
				string[] args = ConverterUtility.SplitCommaDelimited(s3, ',');
				// Two arguments are accepted, or three when the third is the newline delimiter,
				// matched as ControlChars.Lf for VB output and as '\n' otherwise. cin.getline(buf,
				// 80) becomes buf = Console.ReadLine().
				bool canConvert = false;
				if (args.Length == 2) {
					canConvert = true;
				}
				else if (args.Length == 3) {
					// The third argument must be the newline delimiter.
					if (LanguageDifferences.Language == CodeType.VBCode) {
						if (args[2].Trim() == "ControlChars.Lf") {
							canConvert = true;
						}
					}
					else if (args[2].Trim() == "'\\n'") {
						canConvert = true;
					}
				}
				if (canConvert) {
					int transPos3 = ConverterUtility.IndexOfClosingBracket(line, transPos2, ArgumentGrouping.Round);
					if (transPos3 > - 1) {
						ConverterUtility.ReplaceAt(ref line, transPos, 1 + transPos3 - transPos, args[0].Trim() + " = Console.ReadLine()");
						convertedSomething = true;
					}
				}
			}
		}
		return convertedSomething;
	}

	// Resets the cout formatting settings.
	internal static void ResetCoutFormatting() {
		// A new FormatState has IsSet false, zero width and precision, and Decimal and Fixed true.
		// Until this runs again, manipulators seen on earlier lines keep affecting later cout
		// statements, as stream state does in C++.
		format = new FormatState();
	}

	// Sets formatting fields for calls to cout member functions.
	// Returns true if the call was handled.
	private static bool TranslateCoutMemberCall(string line) {
		// line is a value parameter, so renaming std::cout here only eases matching. The caller's
		// line is not changed by this method.
		ConverterUtility.ReplaceIdentifier(ref line, "std::cout", "cout", true, false, true);
		int pos = ConverterUtility.IndexOfTextOutsideStrings(line, "cout.", 0, false, true);
		if (pos == - 1) return false;
		// funcName is the member after "cout.", and bStart is the first '(' after it outside
		// strings.
		string funcName = ConverterUtility.GetFirstWord(line.Substring(pos + "cout.".Length));
		int bStart = ConverterUtility.IndexOfOutsideStrings(line, '(', pos, false);
		if (bStart == -1) return false;
		string s5 = ConverterUtility.ContentInsideBrackets(line, bStart, ArgumentGrouping.Round).Trim();
		string[] args = ConverterUtility.SplitCommaDelimited(s5, ',');
		// setf with a mask argument, such as setf(ios::hex, ios::basefield), is logged instead of
		// applied.
		if (args.Length == 2 && funcName == "setf") {
			ErrorLog.Add(MessageTypes.ToDo, "Calls to 'setf' using two arguments are not converted by " + Application.ProductName);
			return false;
		}
		// Only one-argument calls are handled; anything else returns false so the line goes on to
		// the other translations.
		if (args.Length != 1)
		{
			return false;
		}
		int tmpInt;
		switch (funcName)
		{
			case "setf":
				SetFormatFlags(args[0].Trim(), true);
				format.IsSet = true;
				break;
			case "unsetf":
				SetFormatFlags(args[0].Trim(), false);
				format.IsSet = true;
				break;
			// flags() replaces the whole flag set, so base, alignment and uppercase settings are
			// cleared before the new flags are applied.
			case "flags":
				ClearBaseFlags();
				format.LeftAlign = false;
				format.Uppercase = false;
				SetFormatFlags(args[0].Trim(), true);
				format.IsSet = true;
				break;
			case "width":
				// A non-numeric argument keeps the previous width but still marks the state as
				// set.
				if (Int32.TryParse(args[0].Trim(), out tmpInt))
					format.Width = tmpInt;
				format.IsSet = true;
				break;
			case "precision":
				if (Int32.TryParse(args[0].Trim(), out tmpInt))
					format.Precision = tmpInt;
				format.IsSet = true;
				break;
			// fill is logged but still returns true, so the call produces no output line.
			case "fill":
				ErrorLog.Add(MessageTypes.ToDo, "The 'cout.fill' function is not converted by " + Application.ProductName + ":");
				ErrorLog.PrintLine();
				break;
			default:
				return false;
		}
		return true;
	}

	// Clears the number base and notation settings.
	private static void ClearBaseFlags() {
		// Called before any base or notation flag is turned on, so at most one of them stays set
		// from then on; BoolAlpha is cleared along with them.
		format.Decimal = false;
		format.Fixed = false;
		format.Hex = false;
		format.Scientific = false;
		format.BoolAlpha = false;
		format.Octal = false;
	}

	// Turns the given ios flags on or off.
	private static void SetFormatFlags(string flags, bool value) {
		// flags is a '|' list such as "ios::fixed | ios::left". Each part is handled on its own,
		// and unknown parts are skipped.
		string[] args = ConverterUtility.SplitCommaDelimited(flags, '|');
		foreach (string s1a in args)
		{
			switch (s1a.Trim())
			{
				default:
					continue;
				case "ios::boolalpha":
				case "std::ios::boolalpha":
					// When a base flag is turned on the others are cleared first; turning one off
					// clears only that flag.
					if (value) ClearBaseFlags();
					// boolalpha and oct are recorded only for Java, whose format strings have %b
					// and %o; for .NET they are logged.
					if (LanguageDifferences.Language == CodeType.JavaCode) {
						format.BoolAlpha = value;
					}
					else {
						ErrorLog.Add(MessageTypes.ToDo, "The cout 'boolalpha' manipulator is not converted by " + Application.ProductName + ":");
						ErrorLog.PrintLine();
					}
					break;
				case "ios::dec":
				case "std::ios::dec":
					if (value) ClearBaseFlags();
					format.Decimal = value;
					break;
				case "ios::fixed":
				case "std::ios::fixed":
					if (value) ClearBaseFlags();
					format.Fixed = value;
					break;
				case "ios::hex":
				case "std::ios::hex":
					if (value) ClearBaseFlags();
					format.Hex = value;
					break;
				case "ios::internal":
				case "std::ios::internal":
					ErrorLog.Add(MessageTypes.ToDo, "The cout 'internal' manipulator is not converted by " + Application.ProductName + ":");
					ErrorLog.PrintLine();
					break;
				case "ios::left":
				case "std::ios::left":
					// left and right share LeftAlign: setting right clears it, and unsetting right
					// sets it.
					format.LeftAlign = value;
					break;
				case "ios::oct":
				case "std::ios::oct":
					if (value) ClearBaseFlags();
					if (LanguageDifferences.Language == CodeType.JavaCode) {
						format.Octal = value;
					}
					else {
						ErrorLog.Add(MessageTypes.ToDo, "The cout 'oct' manipulator is not converted by " + Application.ProductName + ":");
						ErrorLog.PrintLine();
					}
					break;
				case "ios::right":
				case "std::ios::right":
					format.LeftAlign = !value;
					break;
				case "ios::scientific":
				case "std::ios::scientific":
					if (value) ClearBaseFlags();
					format.Scientific = value;
					break;
				case "ios::showbase":
				case "std::ios::showbase":
					ErrorLog.Add(MessageTypes.ToDo, "The cout 'showbase' manipulator is not converted by " + Application.ProductName + ":");
					ErrorLog.PrintLine();
					break;
				case "ios::showpoint":
				case "std::ios::showpoint":
					ErrorLog.Add(MessageTypes.ToDo, "The cout 'showpoint' manipulator is not converted by " + Application.ProductName + ":");
					ErrorLog.PrintLine();
					break;
				case "ios::showpos":
				case "std::ios::showpos":
					ErrorLog.Add(MessageTypes.ToDo, "The cout 'showpos' manipulator is not converted by " + Application.ProductName + ":");
					ErrorLog.PrintLine();
					break;
				case "ios::unitbuf":
				case "std::ios::unitbuf":
					ErrorLog.Add(MessageTypes.ToDo, "The cout 'unitbuf' manipulator is not converted by " + Application.ProductName + ":");
					ErrorLog.PrintLine();
					break;
				// uppercase is logged but still recorded, because it later picks the letter case
				// of hex output and of Java scientific output.
				case "ios::uppercase":
				case "std::ios::uppercase":
					ErrorLog.Add(MessageTypes.ToDo, "The cout 'uppercase' manipulator is not converted by " + Application.ProductName + ":");
					ErrorLog.PrintLine();
					format.Uppercase = value;
					break;
			}
		}
	}

	// Translates statements such as cout << "Hello there!" into one output call per argument.
	private static bool TranslateCoutStatement(string line, List<string> lines, int lineIndex, bool isSingleLineBody) {
		// Spaces are removed before the test, so "cout  <<" also matches. The line itself is never
		// edited. Each output operand becomes a new entry inserted into lines after lineIndex, and
		// true reports that these lines were generated.
		if (line.Trim().Replace(" ", "").StartsWith("cout<<", StringComparison.Ordinal) ||
			line.Trim().Replace(" ", "").StartsWith("std::cout<<", StringComparison.Ordinal)
			)
		{
			string leadingWhitespace = ConverterUtility.GetLeadingWhitespace(line);
			int pos = - 1;
			string currArg; // The C++ argument currently being translated.
			// linesCounter tells where to insert the next line
			// in relation to the input line.
			int linesCounter = 1;
			// When the cout statement is the sole body of an if or loop, its several generated
			// lines must be wrapped in braces. Outside VB the brace is outdented by one indent
			// level so it lines up with the header.
			if (isSingleLineBody) {
				if (LanguageDifferences.Language == CodeType.VBCode) {
					lines.Insert(lineIndex + linesCounter, leadingWhitespace + "{");
				}
				else {
					string tmpLeadingWhitespace = leadingWhitespace.Length > UtilityClass.Indent.Length ?
						leadingWhitespace.Substring(0, leadingWhitespace.Length - UtilityClass.Indent.Length) : leadingWhitespace;
					lines.Insert(lineIndex + linesCounter, tmpLeadingWhitespace + "{");
				}
				linesCounter++;
			}
			// setw applies to one operand only. widthPending is set when setw is read. At the next
			// '<<', widthUsed becomes true and that operand uses the width; at the '<<' after it,
			// the width is reset to 0. For cout << setw(5) << x << y, x gets width 5 and y gets
			// none.
			bool widthPending = false;
			bool widthUsed = false;
			while ((pos = ConverterUtility.IndexOfOutsideStrings(line, "<<", pos + 1, false, true)) > - 1) {
				if (widthPending) {
					if (widthUsed) {
						widthUsed = false;
						widthPending = false;
						format.Width = 0;
					} else {
						widthUsed = true;
					}
				}
				// A '<<' inside parentheses, as in cout << (a << 2), is a shift rather than an
				// output operator, and is skipped.
				if (! ConverterUtility.IsCharInsideBrackets(line, pos, ArgumentGrouping.Round)) {
					// << is not inside a function call.
					int tmpPos = pos;
					// The operand runs to the next top-level '<<', or to the end of the line with
					// the ';' removed.
					do {
						tmpPos = ConverterUtility.IndexOfOutsideStrings(line, "<<", tmpPos + 1, false, true);
					} while (tmpPos > - 1 && ConverterUtility.IsCharInsideBrackets(line, tmpPos, ArgumentGrouping.Round));
					if (tmpPos > - 1) {
						currArg = line.Substring(pos + 2, tmpPos - pos - 2).Trim();
					} else {
						currArg = line.Substring(pos + 2).Trim().TrimEnd(';');
					}
					// isManipulator means the operand only changes format state and produces no
					// line. endl, ends and plain values clear it.
					bool isManipulator = true;
					switch (currArg)
					{
						case "endl":
						case "cout.endl":
						case "std::cout.endl":
						case "std::endl":
							// endl becomes a newline literal and is printed like any other
							// operand, so cout << x << endl gives two Write calls.
							if (LanguageDifferences.Language != CodeType.VBCode) {
								currArg = "\"\\n\"";
							}
							else {
								currArg = "vbLf";
							}
							isManipulator = false;
							break;
						case "ends":
						case "cout.ends":
						case "std::cout.ends":
						case "std::ends":
							if (LanguageDifferences.Language != CodeType.VBCode) {
								currArg = "\"\\0\"";
							}
							else {
								currArg = "vbNullChar";
							}
							isManipulator = false;
							break;
						case "boolalpha":
						case "cout.boolalpha":
						case "std::cout.boolalpha":
						case "std::boolalpha":
							// Base manipulators clear the other base and notation flags first,
							// matching the exclusive choice in C++.
							ClearBaseFlags();
							if (LanguageDifferences.Language == CodeType.JavaCode) {
								format.BoolAlpha = true;
								format.IsSet = true;
							}
							else {
								ErrorLog.Add(MessageTypes.ToDo, "The cout 'boolalpha' manipulator is not converted by " + Application.ProductName + ":");
								ErrorLog.PrintLine();
							}
							break;
						case "noboolalpha":
						case "cout.noboolalpha":
						case "std::cout.noboolalpha":
						case "std::noboolalpha":
							if (LanguageDifferences.Language == CodeType.JavaCode) {
								format.BoolAlpha = false;
								format.IsSet = true;
							}
							else {
								ErrorLog.Add(MessageTypes.ToDo, "The cout 'noboolalpha' manipulator is not converted by " + Application.ProductName + ":");
								ErrorLog.PrintLine();
							}
							break;
						case "dec":
						case "cout.dec":
						case "std::cout.dec":
						case "std::dec":
							ClearBaseFlags();
							format.Decimal = true;
							format.IsSet = true;
							break;
						case "fixed":
						case "cout.fixed":
						case "std::cout.fixed":
						case "std::fixed":
							ClearBaseFlags();
							format.Fixed = true;
							format.IsSet = true;
							break;
						case "flush":
						case "cout.flush":
						case "std::cout.flush":
						case "std::flush":
							ErrorLog.Add(MessageTypes.ToDo, "The cout 'flush' manipulator is not converted by " + Application.ProductName + ":");
							ErrorLog.PrintLine();
							break;
						case "hex":
						case "cout.hex":
						case "std::cout.hex":
						case "std::hex":
							ClearBaseFlags();
							format.Hex = true;
							format.IsSet = true;
							break;
						case "internal":
						case "cout.internal":
						case "std::cout.internal":
						case "std::internal":
							ErrorLog.Add(MessageTypes.ToDo, "The cout 'internal' manipulator is not converted by " + Application.ProductName + ":");
							ErrorLog.PrintLine();
							break;
						case "left":
						case "cout.left":
						case "std::cout.left":
						case "std::left":
							format.LeftAlign = true;
							format.IsSet = true;
							break;
						case "noshowbase":
						case "cout.noshowbase":
						case "std::cout.noshowbase":
						case "std::noshowbase":
							ErrorLog.Add(MessageTypes.ToDo, "The cout 'noshowbase' manipulator is not converted by " + Application.ProductName + ":");
							ErrorLog.PrintLine();
							break;
						case "noshowpoint":
						case "cout.noshowpoint":
						case "std::cout.noshowpoint":
						case "std::noshowpoint":
							ErrorLog.Add(MessageTypes.ToDo, "The cout 'noshowpoint' manipulator is not converted by " + Application.ProductName + ":");
							ErrorLog.PrintLine();
							break;
						case "noshowpos":
						case "cout.noshowpos":
						case "std::cout.noshowpos":
						case "std::noshowpos":
							ErrorLog.Add(MessageTypes.ToDo, "The cout 'noshowpos' manipulator is not converted by " + Application.ProductName + ":");
							ErrorLog.PrintLine();
							break;
						case "nounitbuf":
						case "cout.nounitbuf":
						case "std::cout.nounitbuf":
						case "std::nounitbuf":
							ErrorLog.Add(MessageTypes.ToDo, "The cout 'nounitbuf' manipulator is not converted by " + Application.ProductName + ":");
							ErrorLog.PrintLine();
							break;
						case "nouppercase":
						case "cout.nouppercase":
						case "std::cout.nouppercase":
						case "std::nouppercase":
							ErrorLog.Add(MessageTypes.ToDo, "The cout 'nouppercase' manipulator is not converted by " + Application.ProductName + ":");
							ErrorLog.PrintLine();
							format.Uppercase = false;
							break;
						case "oct":
						case "cout.oct":
						case "std::cout.oct":
						case "std::oct":
							ClearBaseFlags();
							if (LanguageDifferences.Language == CodeType.JavaCode) {
								format.Octal = true;
								format.IsSet = true;
							}
							else {
								ErrorLog.Add(MessageTypes.ToDo, "The cout 'oct' manipulator is not converted by " + Application.ProductName + ":");
								ErrorLog.PrintLine();
							}
							break;
						case "right":
						case "cout.right":
						case "std::cout.right":
						case "std::right":
							format.LeftAlign = false;
							format.IsSet = true;
							break;
						case "scientific":
						case "cout.scientific":
						case "std::cout.scientific":
						case "std::scientific":
							ClearBaseFlags();
							format.Scientific = true;
							format.IsSet = true;
							break;
						case "showbase":
						case "cout.showbase":
						case "std::cout.showbase":
						case "std::showbase":
							ErrorLog.Add(MessageTypes.ToDo, "The cout 'showbase' manipulator is not converted by " + Application.ProductName + ":");
							ErrorLog.PrintLine();
							break;
						case "showpoint":
						case "cout.showpoint":
						case "std::cout.showpoint":
						case "std::showpoint":
							ErrorLog.Add(MessageTypes.ToDo, "The cout 'showpoint' manipulator is not converted by " + Application.ProductName + ":");
							ErrorLog.PrintLine();
							break;
						case "showpos":
						case "cout.showpos":
						case "std::cout.showpos":
						case "std::showpos":
							ErrorLog.Add(MessageTypes.ToDo, "The cout 'showpos' manipulator is not converted by " + Application.ProductName + ":");
							ErrorLog.PrintLine();
							break;
						case "unitbuf":
						case "cout.unitbuf":
						case "std::cout.unitbuf":
						case "std::unitbuf":
							ErrorLog.Add(MessageTypes.ToDo, "The cout 'unitbuf' manipulator is not converted by " + Application.ProductName + ":");
							ErrorLog.PrintLine();
							break;
						case "uppercase":
						case "cout.uppercase":
						case "std::cout.uppercase":
						case "std::uppercase":
							ErrorLog.Add(MessageTypes.ToDo, "The cout 'uppercase' manipulator is not converted by " + Application.ProductName + ":");
							ErrorLog.PrintLine();
							format.Uppercase = true;
							break;
						default:
							// Call-style manipulators are recognised by the name before their '(';
							// setbase and setfill are only logged.
							bool isKnownManipulator;
							bool isSetBase = false;
							bool isSetFill = false;
							string tmpStr = ConverterUtility.GetCallNameFromCallString(currArg);
							switch (tmpStr)
							{
								case "setiosflags":
								case "std::setiosflags":
								case "resetiosflags":
								case "std::resetiosflags":
								case "setprecision":
								case "std::setprecision":
								case "setw":
								case "std::setw":
									isKnownManipulator = true;
									break;
								case "setbase":
								case "std::setbase":
									isKnownManipulator = true;
									isSetBase = true;
									break;
								case "setfill":
								case "std::setfill":
									isKnownManipulator = true;
									isSetFill = true;
									break;
								default:
									isKnownManipulator = false;
									break;
							}
							if (isSetBase)
							{
								ErrorLog.Add(MessageTypes.ToDo, "The cout 'setbase' manipulator is not converted by " + Application.ProductName + ":");
								ErrorLog.PrintLine();
							}
							else if (isSetFill)
							{
								ErrorLog.Add(MessageTypes.ToDo, "The cout 'setfill' manipulator is not converted by " + Application.ProductName + ":");
								ErrorLog.PrintLine();
							}
							else if (isKnownManipulator)
							{
								format.IsSet = true;
								string strVal = "";
								// The single argument is taken from the parentheses. With any
								// other count the switch is left while isManipulator is still
								// true, so no line is made for the operand.
								int parenPos = ConverterUtility.IndexOfOutsideStrings(currArg, '(', 0, false);
								if (parenPos > - 1) {
									string args = ConverterUtility.ContentInsideBrackets(currArg, parenPos, ArgumentGrouping.Round).Trim();
									string[] tempArgs = ConverterUtility.SplitCommaDelimited(args, ',');
									if (tempArgs.Length != 1) break;
									strVal = tempArgs[0].Trim();
								}
								int numValue;
								// setiosflags and resetiosflags reuse SetFormatFlags; setprecision
								// and setw parse an integer and ignore non-numeric values.
								if (currArg.StartsWith("setiosflags", StringComparison.Ordinal) || currArg.StartsWith("std::setiosflags", StringComparison.Ordinal)) {
									SetFormatFlags(strVal, true);
								}
								else if (currArg.StartsWith("resetiosflags", StringComparison.Ordinal) || currArg.StartsWith("std::resetiosflags", StringComparison.Ordinal)) {
									SetFormatFlags(strVal, false);
								}
								else if (currArg.StartsWith("setprecision", StringComparison.Ordinal) || currArg.StartsWith("std::setprecision", StringComparison.Ordinal)) {
									if (Int32.TryParse(strVal, out numValue))
										format.Precision = numValue;
								}
								else if (currArg.StartsWith("setw", StringComparison.Ordinal) || currArg.StartsWith("std::setw", StringComparison.Ordinal)) {
									if (Int32.TryParse(strVal, out numValue)) {
										format.Width = numValue;
										widthPending = true;
									}
								}
								else {
									// A call whose text starts with none of the handled names is
									// printed as a value, and IsSet is cleared.
									format.IsSet = false;
									isManipulator = false;
								}
							}
							else
							{
								isManipulator = false;
							}
							break;
					}
					// A manipulator operand emits nothing.
					if (isManipulator) {
						continue;
					}
					// Java: when format state is set, the operand is printed with
					// System.out.printf and a specifier built from the flags. They are checked in
					// the order decimal, fixed, hex, scientific, boolalpha, octal. Because Decimal
					// defaults to true, cout << setw(5) << x gives System.out.printf("%5d", x).
					if (LanguageDifferences.Language == CodeType.JavaCode) {
						string tempStrVal = "";
						if (format.IsSet) {
							char type;
							if (format.Decimal) type = 'd';
							else if (format.Fixed) type = 'f';
							else if (format.Hex)
							{
								if (format.Uppercase) type = 'X';
								else type = 'x';
							}
							else if (format.Scientific)
							{
								if (format.Uppercase) type = 'E';
								else type = 'e';
							}
							else if (format.BoolAlpha) type = 'b';
							else if (format.Octal) type = 'o';
							else type = '\0';
							tempStrVal = GetJavaFormatSpecifier(format.Width > 0 ? format.Width.ToString() : "",
								type, format.Precision > 0 ? format.Precision.ToString() : "", false, format.LeftAlign);
							tempStrVal = "\"" + tempStrVal + "\"";
						}
						if (format.IsSet) {
							// Leading '*' and spaces are trimmed from the operand, so *p is
							// printed as p.
							lines.Insert(lineIndex + linesCounter, leadingWhitespace + "System.out.printf(" + tempStrVal + ", " + currArg.TrimStart('*', ' ') + ");");
						}
						else {
							lines.Insert(lineIndex + linesCounter, leadingWhitespace + "System.out.print(" + currArg.TrimStart('*', ' ') + ");");
						}
					}
					else {
						// .NET: decimal needs no type letter, fixed maps to F, hex to x or X, and
						// scientific to E. For cout << fixed << setprecision(2) << d the line is
						// Console.Write("{0:F2}", d);.
						string tempStrVal = "";
						if (format.IsSet) {
							char type;
							if (format.Decimal) type = '\0';
							else if (format.Fixed) type = 'F';
							else if (format.Hex)
							{
								if (format.Uppercase) type = 'X';
								else type = 'x';
							}
							else if (format.Scientific) type = 'E';
							else type = '\0';
							// A width or precision of 0 means unset and is passed as empty text;
							// zero padding is never requested here.
							tempStrVal = GetDotNetFormatItem(0, format.Width > 0 ? format.Width.ToString() : "",
								type, format.Precision > 0 ? format.Precision.ToString() : "", false, format.LeftAlign, false);
							tempStrVal = "\"" + tempStrVal + "\"";
						}
						lines.Insert(lineIndex + linesCounter, leadingWhitespace + "Console.Write(" + (format.IsSet ? tempStrVal + ", " : "") + currArg.TrimStart('*', ' ') + ");");
					}
					linesCounter++;
				}
			}
			// This closing brace matches the one inserted before the operands.
			if (isSingleLineBody) {
				if (LanguageDifferences.Language == CodeType.VBCode)
				{
					lines.Insert(lineIndex + linesCounter, leadingWhitespace + "}");
				}
				else
				{
					string tempStr = leadingWhitespace.Length > UtilityClass.Indent.Length ?
						leadingWhitespace.Substring(0, leadingWhitespace.Length - UtilityClass.Indent.Length) : leadingWhitespace;
					lines.Insert(lineIndex + linesCounter, tempStr + "}");
				}
				linesCounter++;
			}
			return true;
		}
		return false;
	}

	// Translates stricmp calls to a case-insensitive String.Compare.
	private static void TranslateStricmp(ref string line) {
		if (LanguageDifferences.Language == CodeType.JavaCode) return;
		int j = - 1;
		// stricmp(a, b) becomes string.Compare(a, b, true), where the third argument asks for a
		// case-insensitive comparison. Calls with other argument counts, or without a closing
		// bracket, are skipped.
		while ((j = ConverterUtility.IndexOfTextOutsideStrings(line, "stricmp", j + 1, false, true)) > - 1) {
			if (ConverterUtility.NextCharInLine(line, j + "stricmp".Length) == '(') {
				int k = line.IndexOf('(', j);
				string funcCallArgs = ConverterUtility.ContentInsideBrackets(line, k, ArgumentGrouping.Round).Trim();
				if (funcCallArgs.Length == 0) continue;
				string[] args = ConverterUtility.SplitCommaDelimited(funcCallArgs, ',');
				if (args.Length != 2) continue;
				int m = ConverterUtility.IndexOfClosingBracket(line, k, ArgumentGrouping.Round);
				if (m == - 1) continue;
				if (LanguageDifferences.Language == CodeType.VBCode) {
					// The extra argument is inserted before the closing bracket first. m lies
					// right of j, so renaming afterwards leaves both positions valid.
					line = line.Insert(m, ", True");
					ConverterUtility.ReplaceAt(ref line, j, "stricmp".Length, "String.Compare");
				}
				else
				{
					line = line.Insert(m, ", true");
					ConverterUtility.ReplaceAt(ref line, j, "stricmp".Length, "string.Compare");
				}
			}
		}
	}

	// Translates strncmp calls to String.Compare.
	private static void TranslateStrncmp(ref string line) {
		if (LanguageDifferences.Language == CodeType.JavaCode) return;
		int i = - 1;
		// strncmp(a + 2, b, n) becomes string.Compare(a, 2, b, 0, n). Each string argument is
		// split into a string and a start index, with 0 when there is no "+ offset".
		while ((i = ConverterUtility.IndexOfTextOutsideStrings(line, "strncmp", i + 1, false, true)) > - 1) {
			if (ConverterUtility.NextCharInLine(line, i + "strncmp".Length) == '(') {
				int j = line.IndexOf('(', i);
				string funcCallArgs = ConverterUtility.ContentInsideBrackets(line, j, ArgumentGrouping.Round).Trim();
				if (funcCallArgs.Length == 0) continue;
				string[] args = ConverterUtility.SplitCommaDelimited(funcCallArgs, ',');
				if (args.Length != 3) continue;
				int k = ConverterUtility.IndexOfClosingBracket(line, j, ArgumentGrouping.Round);
				if (k == - 1) continue;
				// Parenthesised arguments such as (p + 1) are unwrapped so SplitAddition can find
				// the '+'.
				if (args[0].StartsWith("(", StringComparison.Ordinal) && args[0].EndsWith(")", StringComparison.Ordinal)) {
					args[0] = args[0].Substring(1, args[0].Length - 2);
				}
				if (args[1].StartsWith("(", StringComparison.Ordinal) && args[1].EndsWith(")", StringComparison.Ordinal)) {
					args[1] = args[1].Substring(1, args[1].Length - 2);
				}
				string s1;
				string s2a;
				if (!SplitAddition(args[0], out s1, out s2a)) {
					s1 = args[0].Trim();
					s2a = "0";
				}
				string s3a;
				string s4;
				if (!SplitAddition(args[1], out s3a, out s4)) {
					s3a = args[1].Trim();
					s4 = "0";
				}
				string trans = s1 + ", " + s2a + ", " + s3a + ", " + s4 + ", " + args[2].Trim();
				if (LanguageDifferences.Language == CodeType.VBCode) {
					// The whole call, from the name through its ')', is replaced at once.
					ConverterUtility.ReplaceAt(ref line, i, 1 + k - i, "String.Compare(" + trans + ')');
				}
				else {
					ConverterUtility.ReplaceAt(ref line, i, 1 + k - i, "string.Compare(" + trans + ')');
				}
			}
		}
	}

	// Replaces the method name at the given position and turns
	// the first argument into a character array.
	private static void TranslateCharArrayMethod(ref string line, int position, string oldName, string newName) {
		// Serves find_first_of and find_last_of, whose first argument is a set of characters,
		// because IndexOfAny and LastIndexOfAny take a char array. Java is left alone.
		if (LanguageDifferences.Language == CodeType.JavaCode) return;
		if (ConverterUtility.NextCharInLine(line, position + oldName.Length) == '(') {
			int i = line.IndexOf('(', position);
			string s6 = ConverterUtility.ContentInsideBrackets(line, i, ArgumentGrouping.Round).Trim();
			if (s6.Length == 0) return;
			string[] args = ConverterUtility.SplitCommaDelimited(s6, ',');
			// Up to three arguments are handled. An identifier gets .ToCharArray(); any other
			// expression is wrapped first, so s.find_first_of("aeiou", 2) becomes
			// s.IndexOfAny((Convert.ToString("aeiou")).ToCharArray(), 2).
			if (args.Length < 4) {
				string arg1 = "";
				for (int j = 0; j < args.Length; j++) {
					if (j == 0) {
						string s2 = args[0].Trim();
						if (UtilityClass.IsIdentifier(s2)) {
							arg1 = arg1 + s2 + ".ToCharArray()";
						}
						else {
							arg1 = arg1 + "(Convert.ToString(" + s2 + ")).ToCharArray()";
						}
					}
					else {
						arg1 += ", ";
						arg1 += args[j].Trim();
					}
				}
				int end = ConverterUtility.IndexOfClosingBracket(line, i, ArgumentGrouping.Round);
				if (end > - 1) {
					ConverterUtility.ReplaceAt(ref line, i + 1, end - i - 1, arg1);
					// Get the new replacement for the function name.
					ConverterUtility.ReplaceAt(ref line, position, oldName.Length, newName);
				}
			}
		}
	}

	// Replaces a call such as getch() with a call to Console.ReadKey.
	private static bool TranslateGetch(ref string line, string functionName) {
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			return false;
		}
		bool convertedSomething = false;
		int index = - 1;
		// Each empty-argument call becomes Console.ReadKey(...).KeyChar. getch() gets the argument
		// true, which stops ReadKey from echoing the key, giving Console.ReadKey(true).KeyChar.
		// getche() keeps echoing as Console.ReadKey().KeyChar.
		while ((index = ConverterUtility.IndexOfTextOutsideStrings(line, functionName, index + 1, false, true)) > - 1) {
			if (ConverterUtility.NextCharInLine(line, index + functionName.Length) == '(') {
				int transPos = line.IndexOf('(', index);
				string s3 = ConverterUtility.ContentInsideBrackets(line, transPos, ArgumentGrouping.Round).Trim();
				// Only empty argument lists are converted; calls with arguments are skipped.
				if (s3.Length != 0) continue;
				int end = ConverterUtility.IndexOfClosingBracket(line, transPos, ArgumentGrouping.Round);
				if (end == -1) continue;
				// The edits go from right to left: .KeyChar after the ')' first, then the
				// argument, then the name. That way the earlier indices stay correct.
				line = line.Insert(end + 1, ".KeyChar");
				if (functionName == "getch") {
					if (LanguageDifferences.Language == CodeType.VBCode) {
						line = line.Insert(transPos + 1, "True");
					}
					else {
						line = line.Insert(transPos + 1, "true");
					}
				}
				ConverterUtility.ReplaceAt(ref line, index, functionName.Length, "Console.ReadKey");
				convertedSomething = true;
			}
		}
		return convertedSomething;
	}

	// Translates printf, puts, gets, getchar, putchar and
	// related functions to Java equivalents.
	private static void TranslateJavaConsoleFunctions(ref string line, ref bool needsInputReader, bool allowAnyTarget) {
		// printf and wprintf go through the Java branch of TranslatePrintf; its return value is
		// not needed here.
		TranslatePrintf(ref line, "printf", allowAnyTarget);
		TranslatePrintf(ref line, "wprintf", allowAnyTarget);
		// sprintf and wsprintf are renamed to String.format only when they begin the statement;
		// the arguments are kept as written.
		if (line.TrimStart(null).StartsWith("sprintf(", StringComparison.Ordinal)) {
			ConverterUtility.ReplaceText(ref line, "sprintf", "String.format", false, false, true);
		}
		else if (line.TrimStart(null).StartsWith("wsprintf(", StringComparison.Ordinal)) {
			ConverterUtility.ReplaceText(ref line, "wsprintf", "String.format", false, false, true);
		}
		// Each C name is translated only when the program does not define its own function of that
		// name with the given number of parameters.
		if (! UserFunctions.IsUserDefined("puts", 1)) {
			FunctionReplacer.ReplaceFunctionCall(ref line, "puts", "System.out.println", 1);
		}
		if (! UserFunctions.IsUserDefined("gets", 1)) {
			// gets and cgets read through in, so the reader flag is raised when either one is
			// converted.
			if (TranslateGets(ref line)) {
				needsInputReader = true;
			}
		}
		if (! UserFunctions.IsUserDefined("cgets", 1)) {
			if (TranslateCgets(ref line)) {
				needsInputReader = true;
			}
		}
		if (! UserFunctions.IsUserDefined("getchar", 0)) {
			FunctionReplacer.ReplaceFunctionCall(ref line, "getchar", "System.in.read", 0);
		}
		if (! UserFunctions.IsUserDefined("getwchar", 0)) {
			FunctionReplacer.ReplaceFunctionCall(ref line, "getwchar", "System.in.read", 0);
		}
		if (! UserFunctions.IsUserDefined("putchar", 1)) {
			FunctionReplacer.ReplaceFunctionCall(ref line, "putchar", "System.out.print", 1);
		}
		if (! UserFunctions.IsUserDefined("putwchar", 1)) {
			FunctionReplacer.ReplaceFunctionCall(ref line, "putwchar", "System.out.print", 1);
		}
	}

	// Translates printf, sprintf, puts, getchar, putchar, getch, gotoxy and
	// related functions to .NET equivalents.
	private static bool TranslateDotNetConsoleFunctions(ref string line, List<string> lines, ref int outputLineIndex, StringBuilder output, out bool needsBraces, bool allowAnyTarget, out bool handled) {
		// needsBraces and handled start false. Only TranslateSprintf can set needsBraces, and
		// handled is not changed in this method.
		needsBraces = false;
		handled = false;
		bool convertedSomething = false;
		if (TranslatePrintf(ref line, "printf", allowAnyTarget)) {
			convertedSomething = true;
		}
		if (TranslatePrintf(ref line, "wprintf", allowAnyTarget)) {
			convertedSomething = true;
		}
		// Both sprintf passes share needsBraces and outputLineIndex, so a second stored-result
		// call on the same line sees the state the first one left.
		TranslateSprintf(ref line, "sprintf", lines, ref outputLineIndex, ref convertedSomething, output, ref needsBraces, allowAnyTarget);
		TranslateSprintf(ref line, "wsprintf", lines, ref outputLineIndex, ref convertedSomething, output, ref needsBraces, allowAnyTarget);
		if (! UserFunctions.IsUserDefined("clrscr", 0)) {
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "clrscr", "Console.Clear", 0)) {
				convertedSomething = true;
			}
		}
		if (! UserFunctions.IsUserDefined("puts", 1)) {
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "puts", "Console.WriteLine", 1)) {
				convertedSomething = true;
			}
		}
		if (! UserFunctions.IsUserDefined("gets", 1)) {
			if (TranslateGets(ref line)) {
				convertedSomething = true;
			}
		}
		if (! UserFunctions.IsUserDefined("cgets", 1)) {
			if (TranslateCgets(ref line)) {
				convertedSomething = true;
			}
		}
		if (! UserFunctions.IsUserDefined("getchar", 0)) {
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "getchar", "Console.Read", 0)) {
				convertedSomething = true;
			}
		}
		if (! UserFunctions.IsUserDefined("getwchar", 0)) {
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "getwchar", "Console.Read", 0)) {
				convertedSomething = true;
			}
		}
		// The underscore and wide variants are renamed to getch and getche first, so one
		// translation handles all of them.
		ConverterUtility.ReplaceIdentifier(ref line, "_getwch", "getch", false, false, true);
		ConverterUtility.ReplaceIdentifier(ref line, "getwch", "getch", false, false, true);
		ConverterUtility.ReplaceIdentifier(ref line, "_getch", "getch", false, false, true);
		if (! UserFunctions.IsUserDefined("getch", 0)) {
			if (TranslateGetch(ref line, "getch")) {
				convertedSomething = true;
			}
		}
		ConverterUtility.ReplaceIdentifier(ref line, "_getwche", "getche", false, false, true);
		ConverterUtility.ReplaceIdentifier(ref line, "getwche", "getche", false, false, true);
		ConverterUtility.ReplaceIdentifier(ref line, "_getche", "getche", false, false, true);
		if (! UserFunctions.IsUserDefined("getche", 0)) {
			if (TranslateGetch(ref line, "getche")) {
				convertedSomething = true;
			}
		}
		// gotoxy(x, y) becomes Console.SetCursorPosition(x, y), with the arguments kept in order.
		if (! UserFunctions.IsUserDefined("gotoxy", 2)) {
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "gotoxy", "Console.SetCursorPosition", 2)) {
				convertedSomething = true;
			}
		}
		if (! UserFunctions.IsUserDefined("putchar", 1)) {
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "putchar", "Console.Write", 1)) {
				convertedSomething = true;
			}
		}
		if (! UserFunctions.IsUserDefined("putwchar", 1)) {
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "putwchar", "Console.Write", 1)) {
				convertedSomething = true;
			}
		}
		// wherex() and wherey() become the properties Console.CursorLeft and Console.CursorTop,
		// without brackets.
		if (! UserFunctions.IsUserDefined("wherex", 0)) {
			if (FunctionReplacer.ReplaceFunctionWithProperty(ref line, "wherex", "Console.CursorLeft")) {
				convertedSomething = true;
			}
		}
		if (! UserFunctions.IsUserDefined("wherey", 0)) {
			if (FunctionReplacer.ReplaceFunctionWithProperty(ref line, "wherey", "Console.CursorTop")) {
				convertedSomething = true;
			}
		}
		return convertedSomething;
	}

	// Translates gets calls.
	private static bool TranslateGets(ref string line) {
		bool convertedSomething = false;
		// Only a statement that is the gets call itself is converted, because the result becomes
		// an assignment. gets(buf); becomes buf = Console.ReadLine(); or, for Java, buf =
		// in.readLine();.
		if (ConverterUtility.MainStatementIsFunctionCall(line.TrimStart(null), "gets", false, true)) {
			int i = ConverterUtility.IndexOfTextOutsideStrings(line, "gets", 0, false, true);
			int j = ConverterUtility.IndexOfOutsideStrings(line, '(', i, false);
			string s6 = ConverterUtility.ContentInsideBrackets(line, j, ArgumentGrouping.Round).Trim();
			if (s6.Length > 0) {
				string[] args = ConverterUtility.SplitCommaDelimited(s6, ',');
				// A call with any other number of arguments is left as it is.
				if (args.Length == 1) {
					int k = ConverterUtility.IndexOfClosingBracket(line, j, ArgumentGrouping.Round);
					if (LanguageDifferences.Language == CodeType.JavaCode) {
						ConverterUtility.ReplaceAt(ref line, i, 1 + k - i, args[0].Trim() + " = in.readLine()");
					}
					else {
						ConverterUtility.ReplaceAt(ref line, i, 1 + k - i, args[0].Trim() + " = Console.ReadLine()");
					}
					convertedSomething = true;
				}
			}
		}
		return convertedSomething;
	}

	// Translates cgets calls.
	private static bool TranslateCgets(ref string line) {
		bool convertedSomething = false;
		// Same rewrite as TranslateGets: cgets(buf); becomes buf = Console.ReadLine(), or buf =
		// in.readLine() for Java.
		if (ConverterUtility.MainStatementIsFunctionCall(line.TrimStart(null), "cgets", false, true)) {
			int i = ConverterUtility.IndexOfTextOutsideStrings(line, "cgets", 0, false, true);
			int j = ConverterUtility.IndexOfOutsideStrings(line, '(', i, false);
			string s6 = ConverterUtility.ContentInsideBrackets(line, j, ArgumentGrouping.Round).Trim();
			if (s6.Length > 0) {
				string[] argsDiv = ConverterUtility.SplitCommaDelimited(s6, ',');
				if (argsDiv.Length == 1) {
					int k = ConverterUtility.IndexOfClosingBracket(line, j, ArgumentGrouping.Round);
					if (LanguageDifferences.Language == CodeType.JavaCode) {
						ConverterUtility.ReplaceAt(ref line, i, 1 + k - i, argsDiv[0].Trim() + " = in.readLine()");
					}
					else {
						ConverterUtility.ReplaceAt(ref line, i, 1 + k - i, argsDiv[0].Trim() + " = Console.ReadLine()");
					}
					convertedSomething = true;
				}
			}
		}
		return convertedSomething;
	}

	// Translates the math constants M_E, M_PI and DBL_MAX, and the C math abs, acos, asin,
	// atan, atan2, ceil, cos, cosh, exp, fabs, floor, fmod, labs, log, log10,
	// __max, __min, pow, sin, sinh, sqrt, tan and tanh functions.
	// Returns whether or not anything was converted.
	private static bool TranslateMathFunctions(ref string line) {
		bool convertedSomething = false;
		// Constants are renamed only when found outside strings; M_E and M_PI map to Math.E and
		// Math.PI in both target languages.
		if (ConverterUtility.IndexOfTextOutsideStrings(line, "M_E", 0, false, true) > - 1) {
			ConverterUtility.ReplaceIdentifier(ref line, "M_E", "Math.E", true, false, true);
			convertedSomething = true;
		}
		if (ConverterUtility.IndexOfTextOutsideStrings(line, "M_PI", 0, false, true) > - 1) {
			ConverterUtility.ReplaceIdentifier(ref line, "M_PI", "Math.PI", true, false, true);
			convertedSomething = true;
		}
		// DBL_MAX is mapped to double.MaxValue only for .NET.
		if (LanguageDifferences.Language != CodeType.JavaCode
			&& ConverterUtility.IndexOfTextOutsideStrings(line, "DBL_MAX", 0, false, true) > - 1)
		{
			ConverterUtility.ReplaceIdentifier(ref line, "DBL_MAX", "double.MaxValue", true, false, true);
			convertedSomething = true;
		}
		string theirMath;
		// Each function is translated only when the program has no function of its own with that
		// name and parameter count. The Java and .NET names differ mainly in case, and ceil maps
		// to Math.Ceiling in .NET.
		if (! UserFunctions.IsUserDefined("abs", 1)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				theirMath = "Math.abs";
			}
			else {
				theirMath = "Math.Abs";
			}
			// The std:: form is tried only when the plain name made no change, because || stops at
			// the first true result.
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "abs", theirMath, 1)
				|| FunctionReplacer.ReplaceFunctionCall(ref line, "std::abs", theirMath, 1))
				convertedSomething = true;
		}
		if (! UserFunctions.IsUserDefined("acos", 1)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				theirMath = "Math.acos";
			}
			else {
				theirMath = "Math.Acos";
			}
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "acos", theirMath, 1))
				convertedSomething = true;
		}
		if (! UserFunctions.IsUserDefined("asin", 1)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				theirMath = "Math.asin";
			}
			else {
				theirMath = "Math.Asin";
			}
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "asin", theirMath, 1))
				convertedSomething = true;
		}
		if (! UserFunctions.IsUserDefined("atan", 1)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				theirMath = "Math.atan";
			}
			else {
				theirMath = "Math.Atan";
			}
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "atan", theirMath, 1))
				convertedSomething = true;
		}
		if (! UserFunctions.IsUserDefined("atan2", 2)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				theirMath = "Math.atan2";
			}
			else {
				theirMath = "Math.Atan2";
			}
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "atan2", theirMath, 2))
				convertedSomething = true;
		}
		if (! UserFunctions.IsUserDefined("ceil", 1)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				theirMath = "Math.ceil";
			}
			else {
				theirMath = "Math.Ceiling";
			}
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "ceil", theirMath, 1))
				convertedSomething = true;
		}
		if (! UserFunctions.IsUserDefined("cos", 1)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				theirMath = "Math.cos";
			}
			else {
				theirMath = "Math.Cos";
			}
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "cos", theirMath, 1)
				|| FunctionReplacer.ReplaceFunctionCall(ref line, "std::cos", theirMath, 1))
				convertedSomething = true;
		}
		if (! UserFunctions.IsUserDefined("cosh", 1)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				theirMath = "Math.cosh";
			}
			else {
				theirMath = "Math.Cosh";
			}
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "cosh", theirMath, 1)
				|| FunctionReplacer.ReplaceFunctionCall(ref line, "std::cosh", theirMath, 1))
				convertedSomething = true;
		}
		if (! UserFunctions.IsUserDefined("exp", 1)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				theirMath = "Math.exp";
			}
			else {
				theirMath = "Math.Exp";
			}
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "exp", theirMath, 1)
				|| FunctionReplacer.ReplaceFunctionCall(ref line, "std::exp", theirMath, 1))
				convertedSomething = true;
		}
		if (! UserFunctions.IsUserDefined("fabs", 1)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				theirMath = "Math.abs";
			}
			else {
				theirMath = "Math.Abs";
			}
			// fabs and labs map to the same Abs as abs.
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "fabs", theirMath, 1))
				convertedSomething = true;
		}
		if (! UserFunctions.IsUserDefined("floor", 1)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				theirMath = "Math.floor";
			}
			else {
				theirMath = "Math.Floor";
			}
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "floor", theirMath, 1))
				convertedSomething = true;
		}
		if (! UserFunctions.IsUserDefined("fmod", 2)) {
			// fmod becomes an operator expression instead of a call.
			if (TranslateFmod(ref line))
				convertedSomething = true;
		}
		if (! UserFunctions.IsUserDefined("labs", 1)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				theirMath = "Math.abs";
			}
			else {
				theirMath = "Math.Abs";
			}
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "labs", theirMath, 1))
				convertedSomething = true;
		}
		if (! UserFunctions.IsUserDefined("log", 1)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				theirMath = "Math.log";
			}
			else {
				theirMath = "Math.Log";
			}
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "log", theirMath, 1)
				|| FunctionReplacer.ReplaceFunctionCall(ref line, "std::log", theirMath, 1))
				convertedSomething = true;
		}
		if (! UserFunctions.IsUserDefined("log10", 1)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				theirMath = "Math.log10";
			}
			else {
				theirMath = "Math.Log10";
			}
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "log10", theirMath, 1)
				|| FunctionReplacer.ReplaceFunctionCall(ref line, "std::log10", theirMath, 1))
				convertedSomething = true;
		}
		if (! UserFunctions.IsUserDefined("__max", 2)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				theirMath = "Math.max";
			}
			else {
				theirMath = "Math.Max";
			}
			// __max also catches std::max, and __min catches std::min.
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "__max", theirMath, 2)
				|| FunctionReplacer.ReplaceFunctionCall(ref line, "std::max", theirMath, 2))
				convertedSomething = true;
		}
		if (! UserFunctions.IsUserDefined("__min", 2)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				theirMath = "Math.min";
			}
			else {
				theirMath = "Math.Min";
			}
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "__min", theirMath, 2)
				|| FunctionReplacer.ReplaceFunctionCall(ref line, "std::min", theirMath, 2))
				convertedSomething = true;
		}
		if (! UserFunctions.IsUserDefined("pow", 2)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				theirMath = "Math.pow";
			}
			else {
				theirMath = "Math.Pow";
			}
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "pow", theirMath, 2)
				|| FunctionReplacer.ReplaceFunctionCall(ref line, "std::pow", theirMath, 2))
				convertedSomething = true;
		}
		if (! UserFunctions.IsUserDefined("sin", 1)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				theirMath = "Math.sin";
			}
			else {
				theirMath = "Math.Sin";
			}
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "sin", theirMath, 1)
				|| FunctionReplacer.ReplaceFunctionCall(ref line, "std::sin", theirMath, 1))
				convertedSomething = true;
		}
		if (! UserFunctions.IsUserDefined("sinh", 1)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				theirMath = "Math.sinh";
			}
			else {
				theirMath = "Math.Sinh";
			}
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "sinh", theirMath, 1)
				|| FunctionReplacer.ReplaceFunctionCall(ref line, "std::sinh", theirMath, 1))
				convertedSomething = true;
		}
		if (! UserFunctions.IsUserDefined("sqrt", 1)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				theirMath = "Math.sqrt";
			}
			else {
				theirMath = "Math.Sqrt";
			}
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "sqrt", theirMath, 1)
				|| FunctionReplacer.ReplaceFunctionCall(ref line, "std::sqrt", theirMath, 1))
				convertedSomething = true;
		}
		if (! UserFunctions.IsUserDefined("tan", 1)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				theirMath = "Math.tan";
			}
			else {
				theirMath = "Math.Tan";
			}
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "tan", theirMath, 1)
				|| FunctionReplacer.ReplaceFunctionCall(ref line, "std::tan", theirMath, 1))
				convertedSomething = true;
		}
		if (! UserFunctions.IsUserDefined("tanh", 1)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				theirMath = "Math.tanh";
			}
			else {
				theirMath = "Math.Tanh";
			}
			if (FunctionReplacer.ReplaceFunctionCall(ref line, "tanh", theirMath, 1)
				|| FunctionReplacer.ReplaceFunctionCall(ref line, "std::tanh", theirMath, 1))
				convertedSomething = true;
		}
		return convertedSomething;
	}

	// Translates fmod calls to the remainder operator, which truncates the quotient as fmod does.
	private static bool TranslateFmod(ref string line) {
		bool convertedSomething = false;
		int i = - 1;
		// fmod(a, b) becomes ((a) % (b)), or uses Mod for VB. The extra parentheses keep each
		// operand's precedence: fmod(x + 1, 3) gives ((x + 1) % (3)).
		while ((i = ConverterUtility.IndexOfTextOutsideStrings(line, "fmod", i + 1, false, true)) > - 1) {
			if (ConverterUtility.NextCharInLine(line, i + "fmod".Length) == '(') {
				int j = line.IndexOf('(', i);
				string s6 = ConverterUtility.ContentInsideBrackets(line, j, ArgumentGrouping.Round).Trim();
				if (s6.Length == 0) continue;
				string[] args = ConverterUtility.SplitCommaDelimited(s6, ',');
				// Calls that do not have exactly two arguments, or whose ')' is not found, are
				// skipped.
				if (args.Length != 2) continue;
				int k = ConverterUtility.IndexOfClosingBracket(line, j, ArgumentGrouping.Round);
				if (k == - 1) continue;
				string op = LanguageDifferences.Language == CodeType.VBCode ? " Mod " : " % ";
				ConverterUtility.ReplaceAt(ref line, i, 1 + k - i, "((" + args[0].Trim() + ")" + op + "(" + args[1].Trim() + "))");
				convertedSomething = true;
			}
		}
		return convertedSomething;
	}

	// Translates polar, exit, atof, atoi, atol, delay, rand, random,
	// randomize and srand.
	private static void TranslateStdlibFunctions(ref string line, ref bool usesRandomHelper) {
		// polar is mapped to Complex.FromPolarCoordinates for every target, without a check for a
		// user-defined polar.
		FunctionReplacer.ReplaceFunctionCall(ref line, "polar", "System.Numerics.Complex.FromPolarCoordinates", 2);
		FunctionReplacer.ReplaceFunctionCall(ref line, "std::polar", "System.Numerics.Complex.FromPolarCoordinates", 2);
		if (! UserFunctions.IsUserDefined("exit", 1)) {
			// The EXIT_ macros are turned into 1 and 0 inside the call text before exit itself is
			// renamed.
			ConverterUtility.ReplaceIdentifier(ref line, "exit(EXIT_FAILURE", "exit(1", true, false, true);
			ConverterUtility.ReplaceIdentifier(ref line, "exit(EXIT_SUCCESS", "exit(0", true, false, true);
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				FunctionReplacer.ReplaceFunctionCall(ref line, "exit", "System.exit", 1);
			}
			else {
				FunctionReplacer.ReplaceFunctionCall(ref line, "exit", "Environment.Exit", 1);
			}
		}
		if (! UserFunctions.IsUserDefined("atof", 1)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				FunctionReplacer.ReplaceFunctionCall(ref line, "atof", "Double.parseDouble", 1);
			}
			else {
				FunctionReplacer.ReplaceFunctionCall(ref line, "atof", "Convert.ToDouble", 1);
			}
		}
		if (! UserFunctions.IsUserDefined("atoi", 1)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				FunctionReplacer.ReplaceFunctionCall(ref line, "atoi", "Integer.parseInt", 1);
			}
			else {
				FunctionReplacer.ReplaceFunctionCall(ref line, "atoi", "Convert.ToInt32", 1);
			}
		}
		if (! UserFunctions.IsUserDefined("atol", 1)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				FunctionReplacer.ReplaceFunctionCall(ref line, "atol", "Long.parseLong", 1);
			}
			else {
				FunctionReplacer.ReplaceFunctionCall(ref line, "atol", "Convert.ToInt64", 1);
			}
		}
		if (! UserFunctions.IsUserDefined("delay", 1)) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				FunctionReplacer.ReplaceFunctionCall(ref line, "delay", "Thread.sleep", 1);
			}
			else {
				FunctionReplacer.ReplaceFunctionCall(ref line, "delay", "System.Threading.Thread.Sleep", 1);
			}
		}
		// The random number functions are only translated if none of them
		// is defined by the user.
		if (! UserFunctions.IsUserDefined("rand", 0)) {
			if (! UserFunctions.IsUserDefined("random", 1)) {
				if (! UserFunctions.IsUserDefined("randomize", 0)) {
					if (! UserFunctions.IsUserDefined("srand", 1)) {
						// randomize() and srand(seed) are converted only when they begin the
						// statement, and become the helper's Seed call. Otherwise each rand() and
						// random(n) on the line becomes its NextNumber call. usesRandomHelper
						// tells the caller the helper class is used.
						if (line.TrimStart(null).StartsWith("randomize(", StringComparison.Ordinal)) {
							FunctionReplacer.ReplaceFunctionCall(ref line, "randomize", HelperClasses.RandomNumberClassName + ".Seed", 0);
							usesRandomHelper = true;
						}
						else if (line.TrimStart(null).StartsWith("srand(", StringComparison.Ordinal)) {
							FunctionReplacer.ReplaceFunctionCall(ref line, "srand", HelperClasses.RandomNumberClassName + ".Seed", 1);
							usesRandomHelper = true;
						}
						else {
							// rand and random are checked separately, so a line that uses both
							// gets both replaced.
							if (ConverterUtility.IndexOfTextOutsideStrings(line, "rand(", 0,
								false, true) > -1) {
								FunctionReplacer.ReplaceFunctionCall(ref line, "rand", HelperClasses.RandomNumberClassName + ".NextNumber", 0);
								usesRandomHelper = true;
							}
							if (ConverterUtility.IndexOfTextOutsideStrings(line, "random(", 0,
								false, true) > -1) {
								FunctionReplacer.ReplaceFunctionCall(ref line, "random", HelperClasses.RandomNumberClassName + ".NextNumber", 1);
								usesRandomHelper = true;
							}
						}
					}
				}
			}
		}
	}

	// Drops the third argument of strtok_s and wcstok_s calls.
	private static void TranslateStrtokS(ref string line, string functionName) {
		int i;
		i = -1;
		// strtok_s(s, delim, &ctx) becomes strtok_s(s, delim): the argument list is rebuilt from
		// the first two arguments. The two-argument replacement that follows can then turn it into
		// the helper StrTok call.
		while ((i = ConverterUtility.IndexOfTextOutsideStrings(line, functionName, i + 1, false, true)) > -1)
		{
			if (ConverterUtility.NextCharInLine(line, i + functionName.Length) == '(')
			{
				int index = line.IndexOf('(', i);
				int end = ConverterUtility.IndexOfClosingBracket(line, index, ArgumentGrouping.Round);
				// A call without a matching ')' is skipped, and the search continues.
				if (end == -1) continue;
				string[] args = ConverterUtility.SplitCommaDelimited(
					ConverterUtility.ContentInsideBrackets(line, index, ArgumentGrouping.Round),
					',');
				if (args.Length == 3) {
					string sTmp = "(";
					for (int j = 0; j < 2; j++) {
						if (j > 0) sTmp += ", ";
						sTmp += args[j].Trim();
					}
					sTmp += ')';
					ConverterUtility.ReplaceAt(ref line, index, 1 + end - index, sTmp);
				}
			}
		}
	}

	// Translates character classification functions like isalnum, and the
	// string functions strcat, strchr, strcmp, strcpy, strlen, strtok and related ones.
	private static void TranslateStringFunctions(ref string transLine, ref bool haveConvertedStrings) {
		// The table is rebuilt on every call. The narrow and wide names of each classification and
		// case function map to the same static method of the target's char type.
		Dictionary<string, string> dict1 = new Dictionary<string, string>();
		// stringName is the output language's name for the char type, taken from TypeUtility.
		string stringName = TypeUtility.FilterTypeName(equivalenttype.Char);
		dict1.Add("isalnum", stringName + ".IsLetterOrDigit");
		dict1.Add("iswalnum", stringName + ".IsLetterOrDigit");
		dict1.Add("isalpha", stringName + ".IsLetter");
		dict1.Add("iswalpha", stringName + ".IsLetter");
		dict1.Add("iscntrl", stringName + ".IsControl");
		dict1.Add("iswcntrl", stringName + ".IsControl");
		dict1.Add("isdigit", stringName + ".IsDigit");
		dict1.Add("iswdigit", stringName + ".IsDigit");
		dict1.Add("islower", stringName + ".IsLower");
		dict1.Add("iswlower", stringName + ".IsLower");
		dict1.Add("ispunct", stringName + ".IsPunctuation");
		dict1.Add("iswpunct", stringName + ".IsPunctuation");
		dict1.Add("isspace", stringName + ".IsWhiteSpace");
		dict1.Add("iswspace", stringName + ".IsWhiteSpace");
		dict1.Add("isupper", stringName + ".IsUpper");
		dict1.Add("iswupper", stringName + ".IsUpper");
		dict1.Add("tolower", stringName + ".ToLower");
		dict1.Add("towlower", stringName + ".ToLower");
		dict1.Add("toupper", stringName + ".ToUpper");
		dict1.Add("towupper", stringName + ".ToUpper");
		// Each entry is skipped if the program defines a one-parameter function of that name.
		foreach (string currKey in dict1.Keys) {
			if (!UserFunctions.IsUserDefined(currKey, 1)) {
				FunctionReplacer.ReplaceFunctionCall(ref transLine, currKey, dict1[currKey], 1);
			}
		}
		// isxdigit has no char method and goes to the string helper class; haveConvertedStrings
		// tells the caller that class is used.
		if (!UserFunctions.IsUserDefined("isxdigit", 1)) {
			if (FunctionReplacer.ReplaceFunctionCall(ref transLine, "isxdigit", HelperClasses.StringFunctionsClassName + ".IsXDigit", 1)) {
				haveConvertedStrings = true;
			}
		}
		if (!UserFunctions.IsUserDefined("iswxdigit", 1)) {
			if (FunctionReplacer.ReplaceFunctionCall(ref transLine, "iswxdigit", HelperClasses.StringFunctionsClassName + ".IsXDigit", 1)) {
				haveConvertedStrings = true;
			}
		}
		// strcat and strcpy variants are converted only as whole statements, and each one checks
		// for user definitions itself.
		TranslateStrcat(ref transLine, "strcat");
		TranslateStrcat(ref transLine, "wcscat");
		TranslateStrcat(ref transLine, "strcat_s");
		TranslateStrcat(ref transLine, "wcsncat_s");
		if (!UserFunctions.IsUserDefined("strchr", 2)) {
			if (FunctionReplacer.ReplaceFunctionCall(ref transLine, "strchr", HelperClasses.StringFunctionsClassName + ".StrChr", 2)) {
				haveConvertedStrings = true;
			}
		}
		if (!UserFunctions.IsUserDefined("wcschr", 2)) {
			if (FunctionReplacer.ReplaceFunctionCall(ref transLine, "wcschr", HelperClasses.StringFunctionsClassName + ".StrChr", 2)) {
				haveConvertedStrings = true;
			}
		}
		// For Java, strcmp and wcscmp are handed to ReplaceFunctionWithMember with compareTo and
		// String.valueOf. .NET uses string.Compare(a, b), spelled String.Compare in VB.
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (!UserFunctions.IsUserDefined("strcmp", 1)) {
				FunctionReplacer.ReplaceFunctionWithMember(ref transLine, "strcmp", "compareTo", "String.valueOf", true);
			}
			if (!UserFunctions.IsUserDefined("wcscmp", 1)) {
				FunctionReplacer.ReplaceFunctionWithMember(ref transLine, "wcscmp", "compareTo", "String.valueOf", true);
			}
		}
		else if (LanguageDifferences.Language == CodeType.VBCode) {
			if (!UserFunctions.IsUserDefined("strcmp", 2)) {
				FunctionReplacer.ReplaceFunctionCall(ref transLine, "strcmp", "String.Compare", 2);
			}
			if (!UserFunctions.IsUserDefined("wcscmp", 2)) {
				FunctionReplacer.ReplaceFunctionCall(ref transLine, "wcscmp", "String.Compare", 2);
			}
		}
		else {
			if (!UserFunctions.IsUserDefined("strcmp", 2)) {
				FunctionReplacer.ReplaceFunctionCall(ref transLine, "strcmp", "string.Compare", 2);
			}
			if (!UserFunctions.IsUserDefined("wcscmp", 2)) {
				FunctionReplacer.ReplaceFunctionCall(ref transLine, "wcscmp", "string.Compare", 2);
			}
		}
		TranslateStrcpy(ref transLine, "strcpy");
		TranslateStrcpy(ref transLine, "wcscpy");
		TranslateStrcpy(ref transLine, "_tcscpy");
		TranslateStrcpy(ref transLine, "_mbscpy");
		TranslateStrcpy(ref transLine, "strcpy_s");
		TranslateStrcpy(ref transLine, "wcscpy_s");
		TranslateStrcpy(ref transLine, "_tcscpy_s");
		TranslateStrcpy(ref transLine, "_mbscpy_s");
		if (! UserFunctions.IsUserDefined("strncpy", 3)) {
			TranslateStrncpy(ref transLine, "strncpy");
		}
		if (! UserFunctions.IsUserDefined("strncpy_s", 3)) {
			TranslateStrncpy(ref transLine, "strncpy_s");
		}
		if (! UserFunctions.IsUserDefined("strdup", 1)) {
			// strdup(x) is reduced to x.
			RemoveStrdup(ref transLine);
		}

		// stricmp and strncmp are translated only for .NET; their own methods also return early
		// for Java.
		if (LanguageDifferences.Language != CodeType.JavaCode) {
			if (! UserFunctions.IsUserDefined("stricmp", 2)) {
				TranslateStricmp(ref transLine);
			}
			if (! UserFunctions.IsUserDefined("strncmp", 3)) {
				TranslateStrncmp(ref transLine);
			}
		}
		if (! UserFunctions.IsUserDefined("strlen", 1)) {
			// strlen and its variants are passed to ReplaceFunctionWithMember with Length and
			// Convert.ToString; strlwr and strupr get ToLower and ToUpper.
			FunctionReplacer.ReplaceFunctionWithMember(ref transLine, "strlen", "Length", "Convert.ToString", false);
		}
		if (! UserFunctions.IsUserDefined("lstrlen", 1)) {
			FunctionReplacer.ReplaceFunctionWithMember(ref transLine, "lstrlen", "Length", "Convert.ToString", false);
		}
		if (! UserFunctions.IsUserDefined("wcslen", 1)) {
			FunctionReplacer.ReplaceFunctionWithMember(ref transLine, "wcslen", "Length", "Convert.ToString", false);
		}
		if (! UserFunctions.IsUserDefined("strlwr", 1)) {
			FunctionReplacer.ReplaceFunctionWithMember(ref transLine, "strlwr", "ToLower", "Convert.ToString", true);
		}
		if (! UserFunctions.IsUserDefined("strrchr", 2)) {
			if (FunctionReplacer.ReplaceFunctionCall(ref transLine, "strrchr", HelperClasses.StringFunctionsClassName + ".StrRChr", 2)) {
				haveConvertedStrings = true;
			}
		}
		if (! UserFunctions.IsUserDefined("wcsrchr", 2)) {
			if (FunctionReplacer.ReplaceFunctionCall(ref transLine, "wcsrchr", HelperClasses.StringFunctionsClassName + ".StrRChr", 2)) {
				haveConvertedStrings = true;
			}
		}
		if (! UserFunctions.IsUserDefined("strstr", 2)) {
			if (FunctionReplacer.ReplaceFunctionCall(ref transLine, "strstr", HelperClasses.StringFunctionsClassName + ".StrStr", 2)) {
				haveConvertedStrings = true;
			}
		}
		if (! UserFunctions.IsUserDefined("wcsstr", 2)) {
			if (FunctionReplacer.ReplaceFunctionCall(ref transLine, "wcsstr", HelperClasses.StringFunctionsClassName + ".StrStr", 2)) {
				haveConvertedStrings = true;
			}
		}
		if (! UserFunctions.IsUserDefined("strtok", 2)) {
			if (FunctionReplacer.ReplaceFunctionCall(ref transLine, "strtok", HelperClasses.StringFunctionsClassName + ".StrTok", 2)) {
				haveConvertedStrings = true;
			}
		}
		if (! UserFunctions.IsUserDefined("wcstok", 2)) {
			if (FunctionReplacer.ReplaceFunctionCall(ref transLine, "wcstok", HelperClasses.StringFunctionsClassName + ".StrTok", 2)) {
				haveConvertedStrings = true;
			}
		}
		if (! UserFunctions.IsUserDefined("strtok_s", 2)) {
			// The three-argument strtok_s form is cut to two arguments first, so the two-argument
			// replacement that follows can match it.
			TranslateStrtokS(ref transLine, "strtok_s");
			if (FunctionReplacer.ReplaceFunctionCall(ref transLine, "strtok_s", HelperClasses.StringFunctionsClassName + ".StrTok", 2)) {
				haveConvertedStrings = true;
			}
		}
		if (! UserFunctions.IsUserDefined("wcstok_s", 2)) {
			TranslateStrtokS(ref transLine, "wcstok_s");
			if (FunctionReplacer.ReplaceFunctionCall(ref transLine, "wcstok_s", HelperClasses.StringFunctionsClassName + ".StrTok", 2)) {
				haveConvertedStrings = true;
			}
		}
		if (! UserFunctions.IsUserDefined("strupr", 1)) {
			FunctionReplacer.ReplaceFunctionWithMember(ref transLine, "strupr", "ToUpper", "Convert.ToString", true);
		}
	}

	// Translates strcat and related functions to concatenation.
	private static void TranslateStrcat(ref string line, string functionName) {
		// Only a statement that is the call itself is converted, because it becomes a compound
		// assignment: strcat(s, t); becomes s += t;. In VB output the token
		// ConverterTempAmpersandEquals is written between target and source.
		if (ConverterUtility.MainStatementIsFunctionCall(line.TrimStart(null), functionName, false, true)) {
			int i = ConverterUtility.IndexOfTextOutsideStrings(line, functionName, 0, false, true);
			int j = ConverterUtility.IndexOfOutsideStrings(line, '(', i, false);
			string s6 = ConverterUtility.ContentInsideBrackets(line, j, ArgumentGrouping.Round).Trim();
			if (s6.Length > 0) {
				string[] args = ConverterUtility.SplitCommaDelimited(s6, ',');
				int k;
				int m;
				// With two arguments the source is args[1], and a leading '&' is trimmed, so
				// strcat(s, &t) gives s += t.
				if (args.Length == 2) {
					if (! UserFunctions.IsUserDefined(functionName, 2)) {
						k = ConverterUtility.IndexOfClosingBracket(line, j, ArgumentGrouping.Round);
						// It has only two parameters, it's the non-
						// secure version. Can convert.
						if (LanguageDifferences.Language == CodeType.VBCode) {
							ConverterUtility.ReplaceAt(ref line, i, 1 + k - i,
								args[0].Trim() + " ConverterTempAmpersandEquals " + args[1].Trim().TrimStart('&', ' '));
						}
						else {
							ConverterUtility.ReplaceAt(ref line, i, 1 + k - i,
								args[0].Trim() + " += " + args[1].Trim().TrimStart('&', ' '));
						}
					}
				}
				else if (args.Length == 3)	{
					// Three arguments are accepted only for the _s names, whose middle argument is
					// the buffer size: strcat_s(s, 80, t) gives s += t.
					if (functionName.EndsWith("_s", StringComparison.Ordinal)) {
						if (! UserFunctions.IsUserDefined(functionName, 3)) {
							m = ConverterUtility.IndexOfClosingBracket(line, j, ArgumentGrouping.Round);
							// It has three parameters, it's the
							// secure version. Can convert.
							if (LanguageDifferences.Language == CodeType.VBCode) {
								ConverterUtility.ReplaceAt(ref line, i, 1 + m - i,
									args[0].Trim() + " ConverterTempAmpersandEquals " + args[2].Trim().TrimStart('&', ' '));
							}
							else {
								ConverterUtility.ReplaceAt(ref line, i, 1 + m - i,
									args[0].Trim() + " += " + args[2].Trim().TrimStart('&', ' '));
							}
						}
					}
				}
			}
		}
	}

	// Removes strdup calls, keeping their argument.
	private static void RemoveStrdup(ref string line) {
		// Each one-argument strdup(x) becomes x. The ')' is removed first, then the '(', then the
		// name, going right to left so each index stays valid.
		int i = - 1;
		while ((i = ConverterUtility.IndexOfTextOutsideStrings(line, "strdup", i + 1, false, true)) > - 1) {
			if (ConverterUtility.NextCharInLine(line, i + "strdup".Length) == '(') {
				int j = line.IndexOf('(', i);
				string s6 = ConverterUtility.ContentInsideBrackets(line, j, ArgumentGrouping.Round).Trim();
				if (s6.Length > 0) {
					string[] args = ConverterUtility.SplitCommaDelimited(s6, ',');
					if (args.Length == 1) {
						int k = ConverterUtility.IndexOfClosingBracket(line, j, ArgumentGrouping.Round);
						line = line.Remove(k, 1);
						line = line.Remove(j, 1);
						line = line.Remove(i, "strdup".Length);
					}
				}
			}
		}
	}

	// Translates strcpy and related functions to assignments.
	private static void TranslateStrcpy(ref string line, string functionName) {
		// Converted only as a whole statement: strcpy(a, b); becomes a = b;, and strcpy_s(a, 80,
		// b) becomes a = b with the size argument dropped. A leading '&' on the source is trimmed.
		if (ConverterUtility.MainStatementIsFunctionCall(line.TrimStart(null), functionName, false, true)) {
			int i = ConverterUtility.IndexOfTextOutsideStrings(line, functionName, 0, false, true);
			int j = ConverterUtility.IndexOfOutsideStrings(line, '(', i, false);
			string s3 = ConverterUtility.ContentInsideBrackets(line, j, ArgumentGrouping.Round).Trim();
			// An empty argument list leaves the line unchanged.
			if (s3.Length <= 0) return;
			string[] args = ConverterUtility.SplitCommaDelimited(s3, ',');
			int end;
			int k;
			if (args.Length == 2) {
				if (! UserFunctions.IsUserDefined(functionName, 2)) {
					// It has only two parameters, it's the non-
					// secure version. Can convert.
					end = ConverterUtility.IndexOfClosingBracket(line, j, ArgumentGrouping.Round);
					ConverterUtility.ReplaceAt(ref line, i, 1 + end - i,
						args[0].Trim() + " = " + args[1].Trim().TrimStart('&', ' '));
				}
			}
			else if (args.Length == 3)
			{
				if (functionName.EndsWith("_s", StringComparison.Ordinal)) {
					if (! UserFunctions.IsUserDefined(functionName, 3)) {
						// It has three parameters, it's the
						// secure version. Can convert.
						k = ConverterUtility.IndexOfClosingBracket(line, j, ArgumentGrouping.Round);
						ConverterUtility.ReplaceAt(ref line, i, 1 + k - i,
							args[0].Trim() + " = " + args[2].Trim().TrimStart('&', ' '));
					}
				}
			}
		}
	}

	// Translates a strncpy variant call to an assignment of a substring.
	private static void TranslateStrncpy(ref string line, string functionName) {
		// strncpy(d, s + 3, n); becomes d = s.Substring(3, n); (substring for Java). With no "+
		// offset" the start is 0.
		if (ConverterUtility.MainStatementIsFunctionCall(line.TrimStart(null), functionName, false, true)) {
			int i = ConverterUtility.IndexOfTextOutsideStrings(line, functionName, 0, false, true);
			int j = ConverterUtility.IndexOfOutsideStrings(line, '(', i, false);
			string s1a = ConverterUtility.ContentInsideBrackets(line, j, ArgumentGrouping.Round).Trim();
			if (s1a.Length > 0) {
				string[] args = ConverterUtility.SplitCommaDelimited(s1a, ',');
				if (args.Length == 3) {
					// The source is cleaned before splitting: leading '&' and spaces are trimmed,
					// and surrounding parentheses removed.
					args[1] = args[1].Trim().TrimStart('&', ' ');
					string newVal;
					string amountToCopy;
					if (args[1].StartsWith("(", StringComparison.Ordinal) && args[1].EndsWith(")", StringComparison.Ordinal)) {
						args[1] = args[1].Substring(1, args[1].Length - 2);
					}
					if (!SplitAddition(args[1], out newVal, out amountToCopy)) {
						newVal = args[1];
						amountToCopy = "0";
					}
					// A source that is neither an identifier nor numeric is wrapped so that a
					// string method can be called on it. strncpy(d, "hello", 3) gives d =
					// Convert.ToString("hello").Substring(0, 3).
					if (!UtilityClass.IsIdentifier(newVal)
						&& !ConverterUtility.IsNumeric(newVal)) {
						if (LanguageDifferences.Language == CodeType.JavaCode) {
							newVal = "String.valueOf(" + newVal + ')';
						}
						else {
							newVal = "Convert.ToString(" + newVal + ')';
						}
					}
					int k = ConverterUtility.IndexOfClosingBracket(line, j, ArgumentGrouping.Round);
					if (LanguageDifferences.Language == CodeType.JavaCode) {
						ConverterUtility.ReplaceAt(ref line, i, 1 + k - i,
							args[0].Trim() + " = " +
							newVal + ".substring(" +
							amountToCopy + ", " +
							args[2].Trim() + ')');
					}
					else {
						ConverterUtility.ReplaceAt(ref line, i, 1 + k - i,
							args[0].Trim() + " = " +
							newVal + ".Substring(" +
							amountToCopy + ", " +
							args[2].Trim() + ')');
					}
				}
			}
		}
	}

	// Splits an argument of the form "value + offset" into
	// the value and the offset, if there is an addition.
	private static bool SplitAddition(string argStr, out string newVal, out string amountToCopy) {
		// Splits at the first '+': "p + 2" gives "p" and "2", and "a+b+c" gives "a" and "b+c".
		// Without a '+' both outputs are empty and false is returned, so callers fill in their own
		// defaults.
		int addingIndex = argStr.IndexOf('+');
		if (addingIndex > -1) {
			string s1a = argStr.Substring(addingIndex + 1).Trim();
			amountToCopy = s1a;
			newVal = argStr.Substring(0, addingIndex).Trim();
			return true;
		}
		else
		{
			amountToCopy = "";
			newVal = "";
			return false;
		}
	}

	// Issues a warning for every memory management function
	// that has no equivalent in the output language.
	internal static void WarnAboutMemoryFunctions(string line) {
		if (ConverterUtility.MainStatementIsFunctionCall(line.Trim(), "free", false, true)) {
			if (line.Trim().Replace(" ", "").StartsWith("free(", StringComparison.Ordinal)) {
				ErrorLog.Add(MessageTypes.ToDo, "The memory management function 'free' has no equivalent in " + LanguageDifferences.OutputLanguageName + ":");
				return;
			}
		}
		else if (ConverterUtility.MainStatementIsFunctionCall(line.Trim(), "hfree", false, true) && line.Trim().Replace(" ", "").StartsWith("hfree(", StringComparison.Ordinal)) {
			ErrorLog.Add(MessageTypes.ToDo, "The memory management function 'hfree' has no equivalent in " + LanguageDifferences.OutputLanguageName + ":");
			return;
		}
		// Otherwise each listed name is looked up once. Only the first occurrence outside strings
		// is tested, and it must be followed by '(' to count as a call.
		foreach(string s1a in MemoryFunctions) {
			int startIdx = ConverterUtility.IndexOfTextOutsideStrings(line, s1a, 0, false, true);
			// The length test keeps the lookup from reading past the end when the name closes the
			// line.
			if (startIdx > -1 && startIdx + s1a.Length < line.Length && ConverterUtility.NextCharInLine(line, startIdx + s1a.Length) == '(') {
				ErrorLog.Add(MessageTypes.ToDo, "The memory management function '" + s1a + "' has no equivalent in " + LanguageDifferences.OutputLanguageName + ":");
			}
		}
	}

	private static List<string> MemoryFunctions = new List<string>(new string[] {
		"alloca", "brk", "calloc", "farcalloc", "farmalloc", "halloc",
		"heapcheck", "heapcheckfree", "heapchecknode", "heapfillfree", "heapwalk", "malloc",
		"memccpy", "memchr", "memcmp", "memcpy", "memcpy_s", "memicmp", "memmove", "memset",
		"peek", "peekb", "poke", "pokeb", "realloc", "swab",
		"wmemchr", "wmemcmp", "wmemcpy", "wmemmove", "wmemset" });

	// Translates the string 'at' method.
	private static void TranslateStringAt(ref string line, int position) {
		// position is the index of "at", just after the dot. s.at(i) becomes s.Chars(i) in VB and
		// s.charAt(i) in Java; for C# it becomes the indexer s[i].
		if (ConverterUtility.NextCharInLine(line, position + "at".Length) == '(') {
			int start = line.IndexOf('(', position);
			string content = ConverterUtility.ContentInsideBrackets(line, start, ArgumentGrouping.Round).Trim();
			if (content.Length == 0) return;
			int end = ConverterUtility.IndexOfClosingBracket(line, start, ArgumentGrouping.Round);
			if (end == -1) return;
			string[] args = ConverterUtility.SplitCommaDelimited(content, ',');
			if (args.Length == 1) {
				if (LanguageDifferences.Language == CodeType.VBCode) {
					ConverterUtility.ReplaceAt(ref line, position, "at".Length, "Chars");
					return;
				}
				if (LanguageDifferences.Language == CodeType.JavaCode) {
					ConverterUtility.ReplaceAt(ref line, position, "at".Length, "charAt");
					return;
				}
				// For the indexer the edits go right to left: ')' becomes ']', '(' becomes '[',
				// and then ".at" is removed starting at the dot before position.
				ConverterUtility.ReplaceAt(ref line, end, 1, "]");
				ConverterUtility.ReplaceAt(ref line, start, 1, "[");
				line = line.Remove(position - 1, 1 + "at".Length);
			}
		}
	}

	// Translates string member calls, including those of CString.
	internal static void TranslateStringMethods(ref string line, string varName, ref int varStart, ref int varEnd) {
		// Only a member access on the variable is handled: varEnd must point at a '.' that is not
		// the last character.
		if (varEnd >= line.Length - 1 || line[varEnd] != '.') return;
		int currPos = varEnd + 1;
		// cFunction is the member name after the dot.
		string cFunction = ConverterUtility.GetFirstWord(line.Substring(currPos));
		if (cFunction.Length == 0) return;

		// The whole-statement transform idiom is matched with spaces removed; the scope operator
		// appears as '.' in this text. std.transform(s.begin(), s.end(), s.begin(), tolower)
		// becomes s = s.ToLower(), and toupper gives ToUpper().
		if (line.Contains("std.transform")) {
			string arg1 = varName.Replace(" ", "");
			string argLine = line.Trim().Replace(" ", "").TrimEnd(';');
			string funcName = "std.transform(" + arg1 + ".begin()," + arg1 + ".end()," + arg1 + ".begin(),tolower)";
			if (argLine == funcName) {
				if (LanguageDifferences.Language == CodeType.JavaCode) {
					line = ConverterUtility.GetLeadingWhitespace(line) + varName + " = " + varName + ".toLowerCase();";
					return;
				}
				line = ConverterUtility.GetLeadingWhitespace(line) + varName + " = " + varName + ".ToLower()";
				if (LanguageDifferences.Language != CodeType.VBCode) line += ";";
				return;
			}
			funcName = "std.transform(" + arg1 + ".begin()," + arg1 + ".end()," + arg1 + ".begin(),toupper)";
			if (argLine == funcName) {
				if (LanguageDifferences.Language == CodeType.JavaCode) {
					line = ConverterUtility.GetLeadingWhitespace(line) + varName + " = " + varName + ".toUpperCase();";
					return;
				}
				line = ConverterUtility.GetLeadingWhitespace(line) + varName + " = " + varName + ".ToUpper()";
				if (LanguageDifferences.Language != CodeType.VBCode) line += ";";
				return;
			}
		}
		// The first switch maps CString member names. Some are rewritten completely and return.
		// Others only set addToEnd to the matching std::string name so the second switch
		// translates them; GetAt(i), for example, becomes at(i) and then s[i].
		string addToEnd = "";
		switch (cFunction)
		{
			case "IsEmpty":
				addToEnd = "empty";
				break;
			case "GetAt":
				addToEnd = "at";
				break;
			// SetAt(i, c) as a statement becomes s = s.Substring(0, i) + c + s.Substring(i + 1).
			// This replaces one character by building a new string.
			case "SetAt": {
				if (!line.TrimStart(null).StartsWith(varName + ".SetAt(", StringComparison.Ordinal)) {
					break;
				}
				int bracketStart = line.IndexOf('(', varEnd);
				string tmpStr = ConverterUtility.ContentInsideBrackets(line, bracketStart, ArgumentGrouping.Round).Trim();
				string[] args = ConverterUtility.SplitCommaDelimited(tmpStr, ',');
				if (args.Length != 2) {
					break;
				}
				string arg1 = args[0].Trim();
				string arg2 = args[1].Trim();

				string funcName;
				if (LanguageDifferences.Language == CodeType.JavaCode) {
					funcName = "substring";
				}
				else {
					funcName = "Substring";
				}
				line = ConverterUtility.GetLeadingWhitespace(line) + varName + " = " + varName +
					"." + funcName + "(0, " + arg1 + ") + " + arg2 + " + " +
					varName + "." + funcName + '(' + arg1 + " + 1)";
				if (LanguageDifferences.Language != CodeType.VBCode) line += ";";
				// varStart and varEnd are moved to the variable's new place so the caller keeps
				// tracking it after the line changed.
				varStart = line.IndexOf(varName, varEnd, StringComparison.Ordinal);
				varEnd = varStart + varName.Length;
			}
				return;
			case "GetLength":
				addToEnd = "length";
				break;
			case "Compare":
				addToEnd = "compare";
				break;
			case "Find":
				addToEnd = "find";
				break;
			case "ReverseFind":
				addToEnd = "rfind";
				break;
			case "FindOneOf":
				addToEnd = "find_first_of";
				break;
			case "Insert":
				addToEnd = "insert";
				break;
			case "Delete":
				addToEnd = "erase";
				break;
			case "MakeLower":
				// MakeLower and MakeUpper are handled only as the whole statement s.MakeLower();,
				// which becomes s = s.ToLower();.
				if (line.Trim().TrimEnd(';') != varName + ".MakeLower()") {
					break;
				}
				if (LanguageDifferences.Language == CodeType.JavaCode) {
					line = ConverterUtility.GetLeadingWhitespace(line) + varName + " = " + varName + ".toLowerCase()";
				}
				else {
					line = ConverterUtility.GetLeadingWhitespace(line) + varName + " = " + varName + ".ToLower()";
				}
				if (LanguageDifferences.Language != CodeType.VBCode) line += ";";
				varStart = line.IndexOf(varName, varEnd, StringComparison.Ordinal);
				varEnd = varStart + varName.Length;
				return;
			case "MakeUpper":
				if (line.Trim().TrimEnd(';') != varName + ".MakeUpper()") {
					break;
				}
				if (LanguageDifferences.Language == CodeType.JavaCode) {
					line = ConverterUtility.GetLeadingWhitespace(line) + varName + " = " + varName + ".toUpperCase()";
				}
				else {
					line = ConverterUtility.GetLeadingWhitespace(line) + varName + " = " + varName + ".ToUpper()";
				}
				if (LanguageDifferences.Language != CodeType.VBCode) line += ";";
				varStart = line.IndexOf(varName, varEnd, StringComparison.Ordinal);
				varEnd = varStart + varName.Length;
				return;
			case "Empty":
				// Empty() as a statement becomes s = "";, and the variable is searched for again
				// from the start of the line.
				if (line.Trim().TrimEnd(';') != varName + ".Empty()") {
					break;
				}
				line = ConverterUtility.GetLeadingWhitespace(line) + varName + " = \"\"";
				if (LanguageDifferences.Language != CodeType.VBCode) line += ";";
				varStart = line.IndexOf(varName, StringComparison.Ordinal);
				varEnd = varStart + varName.Length;
				return;
			case "Replace": {
				// Replace gives back a new string in the targets, so the statement gets "s = " put
				// in front; Java also renames the call to replace.
				if (!line.TrimStart(null).StartsWith(varName + ".Replace(", StringComparison.Ordinal)) {
					break;
				}
				if (LanguageDifferences.Language == CodeType.JavaCode) {
					FunctionReplacer.ReplaceMethodAt(ref line, varEnd, cFunction, "replace", 2);
				}
				line = ConverterUtility.GetLeadingWhitespace(line) + varName + " = " + line.TrimStart(null);
				varStart = line.IndexOf(varName, varEnd, StringComparison.Ordinal);
				varEnd = varStart + varName.Length;
			}
				return;
			case "TrimLeft":
				// TrimLeft and TrimRight become TrimStart and TrimEnd, with the result assigned
				// back to the variable.
				if (!line.TrimStart(null).StartsWith(varName + ".TrimLeft(", StringComparison.Ordinal)) {
					break;
				}
				ConverterUtility.ReplaceAt(ref line, varEnd + 1, "TrimLeft".Length, "TrimStart");
				line = ConverterUtility.GetLeadingWhitespace(line) + varName + " = " + line.TrimStart(null);
				varStart = line.IndexOf(varName, varEnd, StringComparison.Ordinal);
				varEnd = varStart + varName.Length;
				return;
			case "TrimRight":
				if (!line.TrimStart(null).StartsWith(varName + ".TrimRight(", StringComparison.Ordinal)) {
					break;
				}
				ConverterUtility.ReplaceAt(ref line, varEnd + 1, "TrimRight".Length, "TrimEnd");
				line = ConverterUtility.GetLeadingWhitespace(line) + varName + " = " + line.TrimStart(null);
				varStart = line.IndexOf(varName, varEnd, StringComparison.Ordinal);
				varEnd = varStart + varName.Length;
				return;
			case "Mid":
				// Mid(start, count) takes the same arguments as Substring, so only the name
				// changes.
				if (LanguageDifferences.Language == CodeType.JavaCode) {
					ConverterUtility.ReplaceAt(ref line, varEnd + 1, cFunction.Length, "substring");
				}
				else {
					ConverterUtility.ReplaceAt(ref line, varEnd + 1, cFunction.Length, "Substring");
				}
				break;
			case "Left": {
				// Left(n) becomes Substring(0, n) by inserting "0, " after the '('.
				if (!line.Substring(varEnd).StartsWith(".Left(", StringComparison.Ordinal)) {
					break;
				}
				int start = line.IndexOf('(', varEnd);
				string s3 = ConverterUtility.ContentInsideBrackets(line, start, ArgumentGrouping.Round).Trim();
				if (s3.Length <= 0) break;
				string[] args = ConverterUtility.SplitCommaDelimited(line, ',');
				if (args.Length != 1) break;
				line = line.Insert(start + 1, "0, ");
				if (LanguageDifferences.Language == CodeType.JavaCode) {
					ConverterUtility.ReplaceAt(ref line, varEnd + 1, cFunction.Length, "substring");
				}
				else {
					ConverterUtility.ReplaceAt(ref line, varEnd + 1, cFunction.Length, "Substring");
				}
			}
				break;
			case "Right": {
				// Right(n) becomes Substring(s.Length - n), or substring(s.length() - n) in Java,
				// which keeps the last n characters.
				if (!line.Substring(varEnd).StartsWith(".Right(", StringComparison.Ordinal)) {
					break;
				}
				int start = line.IndexOf('(', varEnd);
				string s3 = ConverterUtility.ContentInsideBrackets(line, start, ArgumentGrouping.Round).Trim();
				if (s3.Length <= 0) break;
				string[] args = ConverterUtility.SplitCommaDelimited(line, ',');
				if (args.Length != 1) break;
				if (LanguageDifferences.Language == CodeType.JavaCode) {
					line = line.Insert(start + 1, varName + ".length() - ");
				}
				else {
					line = line.Insert(start + 1, varName + ".Length - ");
				}
				if (LanguageDifferences.Language == CodeType.JavaCode) {
					ConverterUtility.ReplaceAt(ref line, varEnd + 1, cFunction.Length, "substring");
				}
				else {
					ConverterUtility.ReplaceAt(ref line, varEnd + 1, cFunction.Length, "Substring");
				}
			}
				break;
		}
		// The CString name is swapped for its std::string name in the line, and cFunction follows
		// it so the second switch sees the new name.
		if (addToEnd.Length > 0) {
			ConverterUtility.ReplaceAt(ref line, varEnd + 1, cFunction.Length, addToEnd);
			cFunction = addToEnd;
		}
		// Second switch: std::string members, including the ones produced above.
		switch (cFunction)
		{
			case "at":
				TranslateStringAt(ref line, currPos);
				break;
			case "compare":
				TranslateStringCompare(ref line, currPos, varName, ref varStart, ref varEnd);
				break;
			case "empty":
				TranslateStringEmpty(ref line, currPos, varName, ref varStart, ref varEnd);
				break;
			case "erase":
				// erase gives back a new string in the targets. So a statement s.erase(...) gets
				// "s = " in front, and the indices move to the new position before the rename to
				// Remove.
				if (line.TrimStart(null).StartsWith(varName + ".erase(", StringComparison.Ordinal)) {
					line = ConverterUtility.GetLeadingWhitespace(line) + varName + " = " + line.TrimStart(null);
					varStart = line.IndexOf(varName, StringComparison.Ordinal);
					varEnd = varStart + varName.Length;
					currPos = varEnd + 1;
				}
				if (LanguageDifferences.Language == CodeType.JavaCode) break;
				FunctionReplacer.ReplaceMethodAt(ref line, varEnd, cFunction, "Remove", 2);
				break;
			case "find":
				// find with one or two arguments becomes IndexOf; each argument count is passed
				// separately so both forms are matched.
				if (LanguageDifferences.Language == CodeType.JavaCode) {
					FunctionReplacer.ReplaceMethodAt(ref line, varEnd, cFunction, "indexOf", 1);
					FunctionReplacer.ReplaceMethodAt(ref line, varEnd, cFunction, "indexOf", 2);
				}
				else {
					FunctionReplacer.ReplaceMethodAt(ref line, varEnd, cFunction, "IndexOf", 1);
					FunctionReplacer.ReplaceMethodAt(ref line, varEnd, cFunction, "IndexOf", 2);
				}
				break;
			case "find_first_of":
				if (LanguageDifferences.Language == CodeType.JavaCode) break;
				TranslateCharArrayMethod(ref line, currPos, "find_first_of", "IndexOfAny");
				break;
			case "find_last_of":
				if (LanguageDifferences.Language == CodeType.JavaCode) break;
				TranslateCharArrayMethod(ref line, currPos, "find_last_of", "LastIndexOfAny");
				break;
			case "insert":
				if (LanguageDifferences.Language == CodeType.JavaCode) break;
				FunctionReplacer.ReplaceMethodAt(ref line, varEnd, cFunction, "Insert", 2);
				if (!line.TrimStart(null).StartsWith(varName + ".Insert(", StringComparison.Ordinal)) {
					break;
				}
				line = ConverterUtility.GetLeadingWhitespace(line) + varName + " = " + line.TrimStart(null);
				varStart = line.IndexOf(varName, StringComparison.Ordinal);
				varEnd = varStart + varName.Length;
				currPos = varEnd + 1;
				break;
			case "length":
			case "size":
				// length() and size() become the Length property in .NET and length() in Java.
				if (LanguageDifferences.Language == CodeType.JavaCode) {
					FunctionReplacer.ReplaceMethodAt(ref line, varEnd, cFunction, "length", 0);
				}
				else {
					FunctionReplacer.ReplaceMemberAt(ref line, varEnd, cFunction + "()", "Length");
				}
				break;
			case "rfind":
				if (LanguageDifferences.Language == CodeType.JavaCode) {
					FunctionReplacer.ReplaceMethodAt(ref line, varEnd, cFunction, "lastIndexOf", 1);
					FunctionReplacer.ReplaceMethodAt(ref line, varEnd, cFunction, "lastIndexOf", 2);
				}
				else {
					FunctionReplacer.ReplaceMethodAt(ref line, varEnd, cFunction, "LastIndexOf", 1);
					FunctionReplacer.ReplaceMethodAt(ref line, varEnd, cFunction, "LastIndexOf", 2);
				}
				break;
			case "substr":
				if (LanguageDifferences.Language == CodeType.JavaCode) {
					FunctionReplacer.ReplaceMethodAt(ref line, varEnd, cFunction, "substring", 1);
					FunctionReplacer.ReplaceMethodAt(ref line, varEnd, cFunction, "substring", 2);
				}
				else {
					FunctionReplacer.ReplaceMethodAt(ref line, varEnd, cFunction, "Substring", 1);
					FunctionReplacer.ReplaceMethodAt(ref line, varEnd, cFunction, "Substring", 2);
				}
				break;
			case "begin":
				if (LanguageDifferences.Language == CodeType.JavaCode) {
					FunctionReplacer.ReplaceMethodAt(ref line, varEnd, cFunction, "iterator", 0);
				}
				else {
					FunctionReplacer.ReplaceMethodAt(ref line, varEnd, cFunction, "GetEnumerator", 0);
				}
				break;
			case "end":
				break;
			case "c_str":
				// c_str() is dropped, since the variable already is a string: s.c_str() becomes s.
				if (line.Substring(varEnd).StartsWith(".c_str()")) {
					int end = line.IndexOf(')', varEnd);
					line = line.Remove(varEnd, 1 + end - varEnd);
				}
				break;
		}
	}

	// Translates calls to std::complex functions taking the given variable
	// as their only argument.
	internal static void TranslateComplexFunctions(ref string line, string varName, ref int varStart, ref int varEnd) {
		// Handles a complex variable that is the only thing inside a function call's brackets,
		// such as sqrt(z).
		if (varStart > 0 && ConverterUtility.PreviousCharInLine(line, varStart - 1) == '(' && varEnd < line.Length && ConverterUtility.NextCharInLine(line, varEnd) == ')') {
			int openParen = line.LastIndexOf('(', varStart);
			// funcName is the word right before the '(', and funcStart is where that word begins.
			string funcName = ConverterUtility.GetLastWord(line.Substring(0, openParen));
			if (funcName.Length > 0) {
				int funcStart = line.LastIndexOf(funcName, openParen - 1);
				// imag, real and arg become properties: imag(z) gives z.Imaginary, real(z) gives
				// z.Real and arg(z) gives z.Phase. The method returns after these three whether or
				// not a replacement was made.
				bool isImag = funcName == "imag" || funcName == "std.imag";
				bool isReal = !isImag && (funcName == "real" || funcName == "std.real");
				bool isArg = !isImag && !isReal && (funcName == "arg" || funcName == "std.arg");
				if (isImag || isReal || isArg) {
					int closeParen = ConverterUtility.IndexOfClosingBracket(line, openParen, ArgumentGrouping.Round);
					if (closeParen > -1) {
						string arg = ConverterUtility.ContentInsideBrackets(line, openParen, closeParen).Trim();
						if (arg.Length > 0 && ConverterUtility.SplitCommaDelimited(arg, ',').Length == 1) {
							if (isImag) {
								ConverterUtility.ReplaceAt(ref line, funcStart, 1 + closeParen - funcStart, arg + ".Imaginary");
							}
							else if (isReal) {
								ConverterUtility.ReplaceAt(ref line, funcStart, 1 + closeParen - funcStart, arg + ".Real");
							}
							else if (isArg) {
								ConverterUtility.ReplaceAt(ref line, funcStart, 1 + closeParen - funcStart, arg + ".Phase");
							}
							// The replacement text starts with the argument, so the variable now
							// begins at funcStart.
							varStart = funcStart;
							varEnd = varStart + varName.Length;
						}
					}
					return;
				}
				string netName;
				// Other functions keep their call form but are renamed to System.Numerics.Complex
				// members. The Math names are listed too, because TranslateMathFunctions renames
				// sqrt and the others to them: Math.Sqrt(z) becomes
				// System.Numerics.Complex.Sqrt(z).
				switch (funcName) {
					case "abs":
					case "std.abs":
					case "Math.Abs":
						netName = "System.Numerics.Complex.Abs";
						break;
					case "conj":
					case "std.conj":
						netName = "System.Numerics.Complex.Conjugate";
						break;
					case "cos":
					case "std.cos":
					case "Math.Cos":
						netName = "System.Numerics.Complex.Cos";
						break;
					case "cosh":
					case "std.cosh":
					case "Math.Cosh":
						netName = "System.Numerics.Complex.Cosh";
						break;
					case "exp":
					case "std.exp":
					case "Math.Exp":
						netName = "System.Numerics.Complex.Exp";
						break;
					case "log":
					case "std.log":
					case "Math.Log":
						netName = "System.Numerics.Complex.Log";
						break;
					case "log10":
					case "std.log10":
					case "Math.Log10":
						netName = "System.Numerics.Complex.Log10";
						break;
					case "pow":
					case "std.pow":
					case "Math.Pow":
						netName = "System.Numerics.Complex.Pow";
						break;
					case "sin":
					case "std.sin":
					case "Math.Sin":
						netName = "System.Numerics.Complex.Sin";
						break;
					case "sinh":
					case "std.sinh":
					case "Math.Sinh":
						netName = "System.Numerics.Complex.Sinh";
						break;
					case "sqrt":
					case "std.sqrt":
					case "Math.Sqrt":
						netName = "System.Numerics.Complex.Sqrt";
						break;
					case "tan":
					case "std.tan":
					case "Math.Tan":
						netName = "System.Numerics.Complex.Tan";
						break;
					case "tanh":
					case "std.tanh":
					case "Math.Tanh":
						netName = "System.Numerics.Complex.Tanh";
						break;
					default:
						netName = "";
						break;
				}
				if (netName.Length > 0) {
					ConverterUtility.ReplaceAt(ref line, funcStart, funcName.Length, netName);
					// Only text before the variable changed length, so both indices shift by the
					// length difference.
					int shift = netName.Length - funcName.Length;
					varStart = varStart + shift;
					varEnd = varEnd + shift;
				}
			}
		}
	}

	// Translates the string 'compare' method.
	private static void TranslateStringCompare(ref string line, int position, string varName, ref int varStart, ref int varEnd) {
		// position is the index of "compare" after the dot.
		if (ConverterUtility.NextCharInLine(line, position + "compare".Length) == '(') {
			int lParen2 = line.IndexOf('(', position);
			string s3 = ConverterUtility.ContentInsideBrackets(line, lParen2, ArgumentGrouping.Round).Trim();
			if (s3.Length == 0) return;
			int end = ConverterUtility.IndexOfClosingBracket(line, lParen2, ArgumentGrouping.Round);
			if (end == - 1) return;
			string[] args = ConverterUtility.SplitCommaDelimited(s3, ',');
			string arg1, arg1pos, len1, arg2;
			string newFunc;
			// Java handles only s.compare(t), which becomes s.compareTo(t).
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				int len = args.Length;
				if (len != 1) {
					return;
				}
				FunctionReplacer.ReplaceMethodAt(ref line, varEnd, "compare", "compareTo", 1);
				return;
			}
			arg1 = "";
			arg1pos = "";
			len1 = "";
			// For .NET the arguments are read as (pos, len, other...): arg1 holds the start
			// position, arg1pos the length and len1 the other string.
			if (args.Length > 1) {
				arg1 = args[0].Trim();
				arg1pos = args[1].Trim();
				len1 = args[2].Trim();
			}
			string typeNameString = TypeUtility.FilterTypeName(equivalenttype.String);
			bool replaced = false;
			// s.compare(pos, len, t) becomes string.Compare(s, pos, t, 0, len). With four
			// arguments the length is Math.Min of the two lengths unless they are the same text.
			// With five, s.compare(p1, n1, t, p2, n2) becomes string.Compare(s, p1, t, p2,
			// Math.Min(n1, n2)).
			switch (args.Length) {
				case 1:
					FunctionReplacer.ReplaceMethodAt(ref line, varEnd, "compare", "CompareTo", 1);
					break;
				case 3:
					arg2 = "0";
					newFunc = typeNameString + ".Compare(" + varName + ", "
						+ arg1 + ", " + len1 + ", " + arg2 + ", " + arg1pos + ')';
					// The replaced span runs from the variable to the closing bracket, because the
					// variable moves inside the new call.
					ConverterUtility.ReplaceAt(ref line, varStart, 1 + end - varStart, newFunc);
					replaced = true;
					break;
				case 4:
					arg2 = "0";
					string arg3 = args[3].Trim();
					if (arg1pos == arg3) {
						newFunc = typeNameString + ".Compare(" + varName + ", "
							+ arg1 + ", " + len1 + ", " + arg2 + ", " + arg1pos + ')';
					}
					else {
						newFunc = typeNameString + ".Compare(" + varName + ", "
							+ arg1 + ", " + len1 + ", " + arg2 + ", " + "Math.Min("
							+ arg1pos + ", " + arg3 + "))";
					}
					ConverterUtility.ReplaceAt(ref line, varStart, 1 + end - varStart, newFunc);
					replaced = true;
					break;
				case 5:
					string arg2Pos = args[3].Trim();
					string len2a = args[4].Trim();
					if (arg1pos == len2a) {
						newFunc = typeNameString + ".Compare(" + varName + ", "
							+ arg1 + ", " + len1 + ", " + arg2Pos + ", " + arg1pos + ')';
					}
					else {
						newFunc = typeNameString + ".Compare(" + varName + ", "
							+ arg1 + ", " + len1 + ", " + arg2Pos + ", " + "Math.Min("
							+ arg1pos + ", " + len2a + "))";
					}
					ConverterUtility.ReplaceAt(ref line, varStart, 1 + end - varStart, newFunc);
					replaced = true;
					break;
			}
			// The variable is found again from its old start, so the caller's indices point into
			// the new call.
			if (replaced) {
				varStart = line.IndexOf(varName, varStart, StringComparison.Ordinal);
				varEnd = varStart + varName.Length;
			}
		}
	}

	// Translates the string 'empty' method.
	private static void TranslateStringEmpty(ref string argString, int position, string varName, ref int varStart, ref int varEnd) {
		// Only an empty argument list is handled. s.empty() becomes string.IsNullOrEmpty(s) in
		// .NET and s.length() == 0 in Java, replacing the span from the variable to the ')'.
		if (ConverterUtility.NextCharInLine(argString, position + "empty".Length) == '(') {
			int lBracket = argString.IndexOf('(', position);
			string funcArgs = ConverterUtility.ContentInsideBrackets(argString, lBracket, ArgumentGrouping.Round).Trim();
			if (funcArgs.Length != 0) return;
			int rBracket = ConverterUtility.IndexOfClosingBracket(argString, lBracket, ArgumentGrouping.Round);
			if (rBracket == - 1) return;
			string s4;
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				s4 = varName + ".length() == 0";
			}
			else if (LanguageDifferences.Language == CodeType.VBCode) {
				s4 = "String.IsNullOrEmpty(" + varName + ')';
			}
			else {
				s4 = "string.IsNullOrEmpty(" + varName + ')';
			}
			ConverterUtility.ReplaceAt(ref argString, varStart, 1 + rBracket - varStart, s4);
			varStart = argString.IndexOf(varName, varStart, StringComparison.Ordinal);
			varEnd = varStart + varName.Length;
			// For Java the comparison just produced goes to SimplifyBoolOperations, which receives
			// the indices so it can keep them in step.
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				ExpressionSimplifier.SimplifyBoolOperations(ref argString, ref varStart, ref varEnd);
			}
		}
	}

	// Changes queue methods to their equivalents in the target language.
	internal static void TranslateQueueMethods(ref string transLine, ref int transLineStart, ref int transLineEnd) {
		// back has no queue counterpart here, so it is only logged.
		if (transLineEnd < transLine.Length && transLine.Substring(transLineEnd).StartsWith(".back", StringComparison.Ordinal))
		{
			ErrorLog.Add(MessageTypes.ToDo, "There is no direct equivalent to the STL queue 'back' method in " + LanguageDifferences.OutputLanguageName + ":");
			return;
		}
		// The first member that matches is rewritten, and then the method returns. push becomes
		// Enqueue or offer, pop() becomes Dequeue() or poll(), and front() becomes Peek() or
		// peek().
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref transLine, transLineEnd, "push", "offer"))
				return;
		}
		else if (FunctionReplacer.ReplaceMemberAt(ref transLine, transLineEnd, "push", "Enqueue")) {
			return;
		}
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref transLine, transLineEnd, "pop()", "poll()"))
				return;
		}
		else if (FunctionReplacer.ReplaceMemberAt(ref transLine, transLineEnd, "pop()", "Dequeue()")) {
			return;
		}
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref transLine, transLineEnd, "front()", "peek()"))
				return;
		}
		else if (FunctionReplacer.ReplaceMemberAt(ref transLine, transLineEnd, "front()", "Peek()")) {
			return;
		}
		// size() becomes Count only for .NET; Java keeps size().
		if (LanguageDifferences.Language != CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref transLine, transLineEnd, "size()", "Count"))
				return;
		}
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref transLine, transLineEnd, "empty()", "isEmpty()"))
				return;
		}
		else if (FunctionReplacer.ReplaceMemberAt(ref transLine, transLineEnd, "empty()", "Count == 0")) {
			ExpressionSimplifier.SimplifyBoolOperations(ref transLine, ref transLineStart, ref transLineEnd);
		}
	}

	// Changes stack methods to their equivalents in the target language.
	internal static void TranslateStackMethods(ref string line, ref int varStart, ref int varEnd) {
		// Java keeps push, pop, size and empty, so only top() is renamed for it. .NET gets Push,
		// Pop, Peek, Count and Count == 0.
		if (LanguageDifferences.Language != CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "push", "Push"))
				return;
		}
		if (LanguageDifferences.Language != CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "pop()", "Pop()"))
				return;
		}
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "top()", "peek()"))
				return;
		}
		else if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "top()", "Peek()")) {
			return;
		}
		if (LanguageDifferences.Language != CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "size()", "Count"))
				return;
		}
		if (LanguageDifferences.Language != CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "empty()", "Count == 0")) {
				ExpressionSimplifier.SimplifyBoolOperations(ref line, ref varStart, ref varEnd);
			}
		}
	}

	// Changes the 'what' method of standard exceptions to the exception message.
	internal static void TranslateExceptionMethods(ref string line, int varEnd) {
		// e.what() becomes the exception message: getMessage() in Java and the Message property in
		// .NET.
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "what()", "getMessage()"))
				return;
		}
		else {
			FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "what()", "Message");
		}
	}

	// Changes std::list methods to their equivalents in the target language.
	internal static void TranslateListMethods(ref string line, ref int varStart, ref int varEnd) {
		// erase and insert take iterator positions in C++, so they are only logged.
		if (varEnd < line.Length && line.Substring(varEnd).StartsWith(".erase", StringComparison.Ordinal)) {
			ErrorLog.Add(MessageTypes.ToDo, "There is no direct equivalent to the STL list 'erase' method in " + LanguageDifferences.OutputLanguageName + ":");
			return;
		}
		if (varEnd < line.Length && line.Substring(varEnd).StartsWith(".insert", StringComparison.Ordinal)) {
			ErrorLog.Add(MessageTypes.ToDo, "There is no direct equivalent to the STL list 'insert' method in " + LanguageDifferences.OutputLanguageName + ":");
			return;
		}
		// The first matching member is rewritten and the method returns. The .NET names are
		// LinkedList members such as AddLast, RemoveFirst and First.Value.
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "push_back", "addLast"))
				return;
		}
		else if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "push_back", "AddLast")) {
			return;
		}
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "push_front", "addFirst"))
				return;
		}
		else if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "push_front", "AddFirst")) {
			return;
		}
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "pop_back()", "removeLast()"))
				return;
		}
		else if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "pop_back()", "RemoveLast()")) {
			return;
		}
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "pop_front()", "removeFirst()"))
				return;
		}
		else if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "pop_front()", "RemoveFirst()")) {
			return;
		}
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "back()", "getLast()"))
				return;
		}
		else if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "back()", "Last.Value")) {
			return;
		}
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "front()", "getFirst()"))
				return;
		}
		else if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "front()", "First.Value")) {
			return;
		}
		if (LanguageDifferences.Language != CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "remove", "Remove"))
				return;
		}
		if (LanguageDifferences.Language != CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "size()", "Count"))
				return;
		}
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "empty()", "isEmpty()"))
				return;
		}
		else if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "empty()", "Count == 0")) {
			ExpressionSimplifier.SimplifyBoolOperations(ref line, ref varStart, ref varEnd);
			return;
		}
		if (LanguageDifferences.Language != CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "clear()", "Clear()"))
				return;
		}
		// begin() becomes an enumerator in .NET or an iterator in Java.
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "begin()", "iterator()"))
				return;
		}
		else
		{
			FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "begin()", "GetEnumerator()");
		}
	}

	// Changes std::set methods and algorithms applied to sets.
	internal static void TranslateSetMethods(ref string line, string varName, string typeArguments, ref int varStart, ref int varEnd) {
		// Simple members come first, and each one returns once it has rewritten the line.
		// insert(x) with one argument becomes Add(x) or add(x).
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "empty()", "isEmpty()")) return;
		}
		else {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "empty()", "Count == 0")) {
				ExpressionSimplifier.SimplifyBoolOperations(ref line, ref varStart, ref varEnd);
				return;
			}
		}
		if (LanguageDifferences.Language != CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "clear()", "Clear()")) return;
		}
		if (LanguageDifferences.Language != CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "size()", "Count")) return;
		}
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMethodAt(ref line, varEnd, "insert", "add", 1)) return;
		}
		else {
			if (FunctionReplacer.ReplaceMethodAt(ref line, varEnd, "insert", "Add", 1)) return;
		}
		// begin() as the first argument of an algorithm call, as in std.find(s.begin(), s.end(),
		// v), is matched against several idioms. subIndex9 is the '(' before the variable, and
		// rParen93 is its partner.
		if (varEnd < line.Length && line.Substring(varEnd).StartsWith(".begin()", StringComparison.Ordinal)) {
			if (varStart - 1 > 0 && ConverterUtility.PreviousCharInLine(line, varStart - 1) == '(') {
				int subIndex9 = line.LastIndexOf('(', varStart);
				int rParen93 = ConverterUtility.IndexOfClosingBracket(line, subIndex9, ArgumentGrouping.Round);
				if (rParen93 > - 1) {
					int currPos2 = varEnd + ".begin()".Length;
					if (ConverterUtility.NextCharInLine(line, currPos2) == ',') {
						int commaIndex = line.IndexOf(',', currPos2);
						string firstPartName = line.Substring(0, subIndex9).Trim();
						// std.find(s.begin(), s.end(), v) != s.end() becomes s.Contains(v). The
						// replaced span runs from "std" to the end of the compared ".end()".
						if (ConverterUtility.EndsWithIdentifier(firstPartName, "std.find", false, true)) {
							if (line.Substring(rParen93 + 1).TrimStart(null).StartsWith("!=")) {
								int indexOfNEq = line.IndexOf("!=", rParen93 + 1);
								int currPos3 = indexOfNEq + "!=".Length;
								if (line.Substring(currPos3).TrimStart(null).StartsWith(varName + ".end()")) {
									string args9 = ConverterUtility.ContentInsideBrackets(line, subIndex9, rParen93).Trim();
									string[] args2 = ConverterUtility.SplitCommaDelimited(args9, ',');
									if (args2.Length == 3 && args2[1].Trim() == varName + ".end()") {
										string valToFind = args2[2].Trim();
										int tempStart = line.LastIndexOf("std", subIndex9);
										int tempEnd = line.IndexOf(".end()", currPos3) + ".end()".Length;
										ConverterUtility.ReplaceAt(ref line, tempStart, tempEnd - tempStart, varName + ".Contains(" + valToFind + ')');
										varStart = ConverterUtility.IndexOfTextOutsideStrings(line, varName, 0, false, true);
										varEnd = varStart + varName.Length;
										return;
									}
								}
							}
						}
						else if (firstPartName == "std.reverse" && line.TrimStart(null).StartsWith("std.reverse")) {
							if (rParen93 == line.TrimEnd(';', ' ').Length - 1) {
								string arg2_17 = line.Substring(commaIndex + 1, rParen93 - commaIndex - 1).Trim();
								if (arg2_17 == varName + ".end()") {
									line = ConverterUtility.GetLeadingWhitespace(line) + varName + ".Reverse();";
									varStart = ConverterUtility.IndexOfTextOutsideStrings(line, varName, 0, false, true);
									varEnd = varStart + varName.Length;
									return;
								}
							}
						}
						else if (ConverterUtility.EndsWithIdentifier(firstPartName, "std.for_each", false, true)) {
							string args9 = ConverterUtility.ContentInsideBrackets(line, subIndex9, rParen93).Trim();
							string[] args2 = ConverterUtility.SplitCommaDelimited(args9, ',');
							if (args2.Length == 3 && args2[1].Trim() == varName + ".end()") {
								string funcName = args2[2].Trim();
								int tempStart = line.LastIndexOf("std", subIndex9);
								ConverterUtility.ReplaceAt(ref line, tempStart, 1 + rParen93 - tempStart, varName + ".ForEach(" + funcName + ')');
								varStart = ConverterUtility.IndexOfTextOutsideStrings(line, varName, 0, false, true);
								varEnd = varStart + varName.Length;
								return;
							}
						}
						else if (ConverterUtility.EndsWithIdentifier(firstPartName, "std.min_element", false, true)) {
							string arg2_17 = line.Substring(commaIndex + 1, rParen93 - commaIndex - 1).Trim();
							if (arg2_17 == varName + ".end()") {
								int tempStart = line.LastIndexOf("std.min_element", subIndex9);
								ConverterUtility.ReplaceAt(ref line, tempStart, 1 + rParen93 - tempStart, varName + ".Min()");
								if (tempStart > 0 && line[tempStart - 1] == '*') {
									line = line.Remove(tempStart - 1, 1);
									tempStart--;
								}
								varStart = ConverterUtility.IndexOfTextOutsideStrings(line, varName, tempStart, false, true);
								varEnd = varStart + varName.Length;
								return;
							}
						}
						else if (ConverterUtility.EndsWithIdentifier(firstPartName, "std.max_element", false, true)) {
							string arg2_17 = line.Substring(commaIndex + 1, rParen93 - commaIndex - 1).Trim();
							if (arg2_17 == varName + ".end()") {
								int tempStart = line.LastIndexOf("std.max_element", subIndex9);
								ConverterUtility.ReplaceAt(ref line, tempStart, 1 + rParen93 - tempStart, varName + ".Max()");
								if (tempStart > 0 && line[tempStart - 1] == '*') {
									line = line.Remove(tempStart - 1, 1);
									tempStart--;
								}
								varStart = ConverterUtility.IndexOfTextOutsideStrings(line, varName, tempStart, false, true);
								varEnd = varStart + varName.Length;
								return;
							}
						}
					}
				}
			}
			// Any other use of begin() becomes GetEnumerator() or iterator().
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "begin()", "iterator()")) return;
			}
			else {
				FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "begin()", "GetEnumerator()");
			}
		}
	}

	// Changes std::map methods to their equivalents in the target language.
	internal static void TranslateMapMethods(ref string line, string varName, string typeArguments, ref int varStart, ref int varEnd) {
		// An assignment from an initializer list is handled first and ends the translation,
		// whether or not anything was rewritten.
		if (TranslateCollectionInitializer(ref line, varName, typeArguments, varEnd, "ClassicMap")) return;
		// at(k) becomes indexing. VB drops ".at", so m.at(k) reads m(k). C# and Java use
		// ReplaceMethodWithIndexer, and Java then turns the indexer into get or put.
		if (LanguageDifferences.Language == CodeType.VBCode) {
			if (varEnd < line.Length && line.Substring(varEnd).StartsWith(".at(", StringComparison.Ordinal)) {
				line = line.Remove(varEnd, ".at".Length);
			}
		}
		else if (FunctionReplacer.ReplaceMethodWithIndexer(ref line, varName, varStart, "at")) {
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				FunctionReplacer.ReplaceIndexerAt(ref line, varEnd, 1, "get", "put");
			}
			return;
		}
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "empty()", "isEmpty()"))
				return;
			FunctionReplacer.ReplaceIndexerAt(ref line, varEnd, 1, "get", "put");
		}
		else {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "empty()", "Count == 0")) {
				ExpressionSimplifier.SimplifyBoolOperations(ref line, ref varStart, ref varEnd);
				return;
			}
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "clear()", "Clear()"))
				return;
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "size()", "Count"))
				return;
		}
		// The block below is skipped only for .NET statements that begin with m[ at the variable's
		// position. && binds tighter than ||, so the last two tests form one term.
		if (LanguageDifferences.Language == CodeType.JavaCode
				|| line.Substring(0, varStart).Trim().Length != 0
				|| !line.TrimStart(null).StartsWith(varName + "[", StringComparison.Ordinal)
				&& !line.TrimStart(null).StartsWith(varName + " [", StringComparison.Ordinal))
		{
			// insert(pair<K, V>(k, v)) and insert(make_pair(k, v)) become Add(k, v), or put(k, v)
			// for Java. The whole argument is replaced by the pair's own arguments.
			if (varEnd < line.Length && line.Substring(varEnd).StartsWith(".insert(", StringComparison.Ordinal)) {
				int sPos = line.IndexOf('(', varEnd);
				int rParen93 = ConverterUtility.IndexOfClosingBracket(line, sPos, ArgumentGrouping.Round);
				if (rParen93 == - 1) return;
				string pairDecl = ConverterUtility.ContentInsideBrackets(line, sPos, ArgumentGrouping.Round).Trim();
				bool isPair;
				if (LanguageDifferences.Language == CodeType.VBCode) {
					// VB writes generic arguments as (Of ...), so the pair type is found by "(Of "
					// and a round closing bracket instead of angle brackets.
					isPair = pairDecl.StartsWith("pair(Of ", StringComparison.Ordinal) || pairDecl.StartsWith("pair (Of ", StringComparison.Ordinal);
				}
				else {
					isPair = pairDecl.StartsWith("pair<", StringComparison.Ordinal) || pairDecl.StartsWith("pair <", StringComparison.Ordinal);
				}
				if (isPair) {
					int s1;
					int e1;
					if (LanguageDifferences.Language == CodeType.VBCode) {
						s1 = line.IndexOf("(Of ", sPos + 1);
						e1 = ConverterUtility.IndexOfClosingBracket(line, s1, ArgumentGrouping.Round);
					}
					else {
						s1 = line.IndexOf('<', sPos + 1);
						e1 = ConverterUtility.IndexOfClosingAngleBracket(line, s1);
					}
					if (e1 > - 1 && ConverterUtility.NextCharInLine(line, e1 + 1) == '(') {
						int s2 = line.IndexOf('(', e1);
						string s3 = ConverterUtility.ContentInsideBrackets(line, s2, ArgumentGrouping.Round).Trim();
						ConverterUtility.ReplaceAt(ref line, sPos + 1, rParen93 - sPos - 1, s3);
						if (LanguageDifferences.Language == CodeType.JavaCode) {
							FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "insert", "put");
							return;
						}
						else {
							FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "insert", "Add");
							return;
						}
					}
				}
				else if (pairDecl.StartsWith("make_pair(", StringComparison.Ordinal)) {
					int s2 = line.IndexOf('(', sPos + 1);
					string s3 = ConverterUtility.ContentInsideBrackets(line, s2, ArgumentGrouping.Round).Trim();
					ConverterUtility.ReplaceAt(ref line, sPos + 1, rParen93 - sPos - 1, s3);
					if (LanguageDifferences.Language == CodeType.JavaCode) {
						FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "insert", "put");
						return;
					}
					else {
						FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "insert", "Add");
						return;
					}
				}
				return;
			}
			// find(k) followed by a member or a comparison turns into direct key access.
			// m.find(k).second becomes m[k] (m.get(k) in Java), m.find(k) != m.end() becomes
			// m.ContainsKey(k), and == m.end() becomes " ! m.ContainsKey(k)".
			if (varEnd < line.Length && line.Substring(varEnd).StartsWith(".find(", StringComparison.Ordinal)) {
				int startBracket5 = line.IndexOf('(', varEnd);
				int endBracket9 = ConverterUtility.IndexOfClosingBracket(line, startBracket5, ArgumentGrouping.Round);
				if (endBracket9 == -1) return;

				if (endBracket9 + 1 < line.Length) {
					// These two match the text TranslateIteratorUsage writes for .second and for a
					// != end() test, and are mapped the same way.
					if (line.Substring(endBracket9 + 1).StartsWith(".Current.Value")) {
						string key = ConverterUtility.ContentInsideBrackets(line, startBracket5,
							ArgumentGrouping.Round).Trim();
						int theOtherEnd = endBracket9 + 1 + ".Current.Value".Length;
						ConverterUtility.ReplaceAt(ref line, varStart, theOtherEnd - varStart, varName + '[' + key + ']');
						return;
					}
					if (line.Substring(endBracket9 + 1).StartsWith(".MoveNext()")) {
						string key = ConverterUtility.ContentInsideBrackets(line, startBracket5,
							ArgumentGrouping.Round).Trim();
						int theOtherEnd = endBracket9 + 1 + ".MoveNext()".Length;
						ConverterUtility.ReplaceAt(ref line, varStart, theOtherEnd - varStart, varName + ".ContainsKey(" + key + ')');
						return;
					}
					if (line.Substring(endBracket9 + 1).StartsWith(".second", StringComparison.Ordinal)) {
						string key = ConverterUtility.ContentInsideBrackets(line, startBracket5,
							ArgumentGrouping.Round).Trim();
						int theOtherEnd = endBracket9 + 1 + ".second".Length;
						if (LanguageDifferences.Language == CodeType.JavaCode) {
							ConverterUtility.ReplaceAt(ref line, varStart, theOtherEnd - varStart, varName + ".get(" + key + ')');
							return;
						}
						ConverterUtility.ReplaceAt(ref line, varStart, theOtherEnd - varStart, varName + '[' + key + ']');
						return;
					}
					if (line.Substring(endBracket9 + 1).TrimStart(null).StartsWith("== " + varName + ".end()", StringComparison.Ordinal) ||
					    line.Substring(endBracket9 + 1).TrimStart(null).StartsWith("==" + varName + ".end()", StringComparison.Ordinal)) {
						string key = ConverterUtility.ContentInsideBrackets(line, startBracket5,
							ArgumentGrouping.Round).Trim();
						int theOtherEnd = line.IndexOf(".end()", endBracket9) + ".end()".Length;
						if (LanguageDifferences.Language == CodeType.JavaCode) {
							ConverterUtility.ReplaceAt(ref line, varStart, theOtherEnd - varStart, " ! " + varName + ".containsKey(" + key + ')');
						}
						else {
							ConverterUtility.ReplaceAt(ref line, varStart, theOtherEnd - varStart, " ! " + varName + ".ContainsKey(" + key + ')');
						}
						// The inserted " ! " shifts the variable three characters to the right.
						varStart = varStart + " ! ".Length;
						varEnd = varEnd + " ! ".Length;
						return;
					}
					if (line.Substring(endBracket9 + 1).TrimStart(null).StartsWith("!= " + varName + ".end()", StringComparison.Ordinal) ||
					    line.Substring(endBracket9 + 1).TrimStart(null).StartsWith("!=" + varName + ".end()", StringComparison.Ordinal)) {
						string key = ConverterUtility.ContentInsideBrackets(line, startBracket5,
							ArgumentGrouping.Round).Trim();
						int theOtherEnd = line.IndexOf(".end()", endBracket9) + ".end()".Length;
						if (LanguageDifferences.Language == CodeType.JavaCode) {
							ConverterUtility.ReplaceAt(ref line, varStart, theOtherEnd - varStart, varName + ".containsKey(" + key + ')');
							return;
						}
						ConverterUtility.ReplaceAt(ref line, varStart, theOtherEnd - varStart, varName + ".ContainsKey(" + key + ')');
						return;
					}
				}
			}
			else if (varEnd < line.Length && line.Substring(varEnd).StartsWith(".erase(", StringComparison.Ordinal)) {
				// erase(m.find(k)) becomes Remove(k) when the find call fills the whole argument;
				// any other erase is only renamed.
				int Start = line.IndexOf('(', varEnd);
				int theEnd2 = ConverterUtility.IndexOfClosingBracket(line, Start, ArgumentGrouping.Round);
				if (theEnd2 == -1) return;
				string funcArgs = ConverterUtility.ContentInsideBrackets(line, Start, ArgumentGrouping.Round).Trim();
				if (funcArgs.StartsWith(varName + ".find(", StringComparison.Ordinal)) {
					int findStart = line.IndexOf('(', Start + varName.Length);
					int findEnd = ConverterUtility.IndexOfClosingBracket(line, findStart, ArgumentGrouping.Round);
					if (findEnd > - 1) {
						// realThingEnd is the first ')' after find's own ')'. It must be erase's
						// ')', which means nothing else follows the find call in the argument.
						int realThingEnd = line.IndexOf(')', findEnd + 1);
						if (realThingEnd == theEnd2) {
							string realThing = ConverterUtility.ContentInsideBrackets(line, findStart,
								ArgumentGrouping.Round).Trim();
							if (LanguageDifferences.Language == CodeType.JavaCode) {
								ConverterUtility.ReplaceAt(ref line, varStart, 1 + theEnd2 - varStart, varName + ".remove(" + realThing + ')');
								return;
							}
							ConverterUtility.ReplaceAt(ref line, varStart, 1 + theEnd2 - varStart, varName + ".Remove(" + realThing + ')');
							return;
						}
					}
				}
				else
				{
					if (LanguageDifferences.Language == CodeType.JavaCode) {
						FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "erase", "remove");
						return;
					}
					FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "erase", "Remove");
					return;
				}
			}
		}
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "begin()", "iterator()"))
				return;
		}
		else
		{
			FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "begin()", "GetEnumerator()");
		}
	}

	// Converts an initializer list assigned to a vector or map into a
	// construction of the equivalent collection.
	// Returns true if the variable is being assigned.
	private static bool TranslateCollectionInitializer(ref string line, string varName, string typeArguments, int varEnd, string className) {
		// Returns true for any assignment to the variable (next character '='), rewritten or not,
		// so the caller stops there. Returns false when there is no type argument text or the
		// class is not one of the two handled.
		if (varEnd < line.Length) {
			if (typeArguments.Length == 0) return false;
			string replaceWith;
			switch (className) {
				case "ClassicVector":
					replaceWith = "List";
					break;
				case "ClassicMap":
					replaceWith = "Dictionary";
					break;
				default:
					return false;
			}
			// v = {1, 2}; becomes v = new List<int>() {1, 2};, with typeArguments "<int>" appended
			// directly to the type. v = {}; becomes v = new List<int>();.
			if (ConverterUtility.NextCharInLine(line, varEnd) == '=') {
				int sPos = line.IndexOf('=', varEnd);
				if (line.TrimEnd(';').EndsWith("}")) {
					if (ConverterUtility.NextCharInLine(line, sPos + 1) == '{') {
						int argNum2 = line.IndexOf('{', sPos + 1);
						string s3 = ConverterUtility.ContentInsideBrackets(line, argNum2, ArgumentGrouping.Curly).Trim();
						if (s3.Length == 0) {
							line = line.Substring(0, argNum2).TrimEnd() + " new " + replaceWith + typeArguments + "();";
						} else {
							line = line.Insert(argNum2, "new " + replaceWith + typeArguments + "() ");
						}
					}
				}
				else if (line.Substring(sPos + 1).TrimStart(null).StartsWith(LanguageKeywords.NewKeyword + " " + className + "<"))
				{
					// A constructor given a brace list, v = new ClassicVector<int>({1, 2});,
					// becomes v = new ClassicVector<int>() {1, 2};. The list is cut out of the
					// parentheses and appended after them, and TranslateIteratorTypes renames the
					// Classic type.
					int startIdx = line.IndexOf('<', sPos + 1);
					int argNum2 = ConverterUtility.IndexOfClosingAngleBracket(line, startIdx);
					if (argNum2 > - 1 && argNum2 < line.Length - 1 && ConverterUtility.NextCharInLine(line, argNum2 + 1) == '(') {
						int Start = line.IndexOf('(', argNum2 + 1);
						string arrayInit = ConverterUtility.ContentInsideBrackets(line, Start, ArgumentGrouping.Round).Trim();
						if (arrayInit.StartsWith("{")) {
							string listVals = ConverterUtility.ContentInsideBrackets(arrayInit, 0, ArgumentGrouping.Curly).Trim();
							int listStart = line.IndexOf('{', Start);
							int listEnd = ConverterUtility.IndexOfClosingBracket(line, listStart, ArgumentGrouping.Curly);
							line = line.Remove(listStart, 1 + listEnd - listStart);
							if (listVals.Length != 0) {
								line = line.TrimEnd(';', ' ') + " " + arrayInit + ";";
							}
						}
					}
				}
				return true;
			}
		}
		return false;
	}

	// Changes std::vector methods and algorithms applied to vectors.
	internal static void TranslateVectorMethods(ref string line, string varName, string typeArguments, ref int varStart, ref int varEnd) {
		// Initializer assignments are handled first; erase and insert are only logged.
		if (TranslateCollectionInitializer(ref line, varName, typeArguments, varEnd, "ClassicVector")) return;
		if (varEnd < line.Length && line.Substring(varEnd).StartsWith(".erase", StringComparison.Ordinal)) {
			ErrorLog.Add(MessageTypes.ToDo, "There is no direct equivalent to the STL vector 'erase' method in " + LanguageDifferences.OutputLanguageName + ":");
			return;
		}
		if (varEnd < line.Length && line.Substring(varEnd).StartsWith(".insert", StringComparison.Ordinal)) {
			ErrorLog.Add(MessageTypes.ToDo, "There is no direct equivalent to the STL vector 'insert' method in " + LanguageDifferences.OutputLanguageName + ":");
			return;
		}
		// push_back becomes Add, and pop_back() becomes RemoveAt(v.Count - 1), or remove(v.size()
		// - 1) in Java.
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "push_back", "add"))
				return;
		}
		else if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "push_back", "Add")) {
			return;
		}
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "pop_back()", "remove(" + varName + ".size() - 1)"))
				return;
		}
		else if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "pop_back()", "RemoveAt(" + varName + ".Count - 1)")) {
			return;
		}
		// at(i) is renamed to get in Java, becomes the indexer in C#, and loses ".at" in VB so
		// that v.at(i) becomes v(i).
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "at", "get"))
				return;
		}
		else if (LanguageDifferences.Language == CodeType.CSharpCode) {
			if (FunctionReplacer.ReplaceMethodWithIndexer(ref line, varName, varStart, "at")) return;
		}
		else if (LanguageDifferences.Language == CodeType.VBCode && varEnd < line.Length && line.Substring(varEnd).StartsWith(".at(", StringComparison.Ordinal)) {
			line = line.Remove(varEnd, ".at".Length);
		}
		if (LanguageDifferences.Language != CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "size()", "Count"))
				return;
		}
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			// Java also turns v[i] reads and writes into get and set calls.
			FunctionReplacer.ReplaceIndexerAt(ref line, varEnd, 1, "get", "set");
		}
		// back() and front() become index expressions: v[v.Count - 1] and v[0] in C#, round
		// brackets in VB, and get(...) in Java. The C# and VB branches do not return, so later
		// checks still run on the line.
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "back()", "get(" + varName + ".size() - 1)"))
				return;
		}
		else if (LanguageDifferences.Language == CodeType.CSharpCode) {
			if (varEnd < line.Length && line.Substring(varEnd).StartsWith(".back()", StringComparison.Ordinal)) {
				ConverterUtility.ReplaceAt(ref line, varEnd, ".back()".Length, "[" + varName + ".Count - 1]");
			}
		}
		else if (LanguageDifferences.Language == CodeType.VBCode && varEnd < line.Length && line.Substring(varEnd).StartsWith(".back()", StringComparison.Ordinal)) {
			ConverterUtility.ReplaceAt(ref line, varEnd, ".back()".Length, "(" + varName + ".Count - 1)");
		}
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "front()", "get(0)"))
				return;
		}
		else if (LanguageDifferences.Language == CodeType.CSharpCode) {
			if (varEnd < line.Length && line.Substring(varEnd).StartsWith(".front()", StringComparison.Ordinal)) {
				ConverterUtility.ReplaceAt(ref line, varEnd, ".front()".Length, "[0]");
			}
		}
		else if (LanguageDifferences.Language == CodeType.VBCode && varEnd < line.Length && line.Substring(varEnd).StartsWith(".front()", StringComparison.Ordinal)) {
			ConverterUtility.ReplaceAt(ref line, varEnd, ".front()".Length, "(0)");
		}
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "empty()", "isEmpty()"))
				return;
		}
		else if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "empty()", "Count == 0")) {
			ExpressionSimplifier.SimplifyBoolOperations(ref line, ref varStart, ref varEnd);
			return;
		}
		if (LanguageDifferences.Language != CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "clear()", "Clear()"))
				return;
		}
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "capacity()", "getCapacity()"))
				return;
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "reserve", "ensureCapacity"))
				return;
		}
		else {
			if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "capacity()", "Capacity"))
				return;
			// reserve(n) becomes an assignment to Capacity through
			// ReplaceMethodWithPropertySetter.
			if (FunctionReplacer.ReplaceMethodWithPropertySetter(ref line, varName, "reserve", "Capacity"))
				return;
		}
		// Same algorithm idioms on v.begin() and v.end() as in TranslateSetMethods, plus std.sort
		// as a whole statement, which gives v.Sort();.
		if (varEnd < line.Length && line.Substring(varEnd).StartsWith(".begin()", StringComparison.Ordinal)) {
			if (varStart - 1 > 0 && ConverterUtility.PreviousCharInLine(line, varStart - 1) == '(') {
				int subIndex9 = line.LastIndexOf('(', varStart);
				int rParen93 = ConverterUtility.IndexOfClosingBracket(line, subIndex9, ArgumentGrouping.Round);
				if (rParen93 > - 1) {
					int currPos2 = varEnd + ".begin()".Length;
					if (ConverterUtility.NextCharInLine(line, currPos2) == ',') {
						int commaIndex = line.IndexOf(',', currPos2);
						string firstPartName = line.Substring(0, subIndex9).Trim();
						if (ConverterUtility.EndsWithIdentifier(firstPartName, "std.find", false, true)) {
							if (line.Substring(rParen93 + 1).TrimStart(null).StartsWith("!=")) {
								int indexOfNEq = line.IndexOf("!=", rParen93 + 1);
								int currPos3 = indexOfNEq + "!=".Length;
								if (line.Substring(currPos3).TrimStart(null).StartsWith(varName + ".end()")) {
									string args9 = ConverterUtility.ContentInsideBrackets(line, subIndex9, rParen93).Trim();
									string[] args2 = ConverterUtility.SplitCommaDelimited(args9, ',');
									if (args2.Length == 3 && args2[1].Trim() == varName + ".end()") {
										string valToFind = args2[2].Trim();
										int tempStart = line.LastIndexOf("std", subIndex9);
										int tempEnd = line.IndexOf(".end()", currPos3) + ".end()".Length;
										ConverterUtility.ReplaceAt(ref line, tempStart, tempEnd - tempStart, varName + ".Contains(" + valToFind + ')');
										varStart = ConverterUtility.IndexOfTextOutsideStrings(line, varName, 0, false, true);
										varEnd = varStart + varName.Length;
										return;
									}
								}
							}
						}
						else if (firstPartName == "std.reverse" && line.TrimStart(null).StartsWith("std.reverse")) {
							if (rParen93 == line.TrimEnd(';', ' ').Length - 1) {
								string arg2_17 = line.Substring(commaIndex + 1, rParen93 - commaIndex - 1).Trim();
								if (arg2_17 == varName + ".end()") {
									line = ConverterUtility.GetLeadingWhitespace(line) + varName + ".Reverse();";
									varStart = ConverterUtility.IndexOfTextOutsideStrings(line, varName, 0, false, true);
									varEnd = varStart + varName.Length;
									return;
								}
							}
						}
						else if (firstPartName == "std.sort" && line.TrimStart(null).StartsWith("std.sort")) {
							if (rParen93 == line.TrimEnd(';', ' ').Length - 1) {
								string arg2_17 = line.Substring(commaIndex + 1, rParen93 - commaIndex - 1).Trim();
								if (arg2_17 == varName + ".end()") {
									line = ConverterUtility.GetLeadingWhitespace(line) + varName + ".Sort();";
									varStart = ConverterUtility.IndexOfTextOutsideStrings(line, varName, 0, false, true);
									varEnd = varStart + varName.Length;
									return;
								}
							}
						}
						else if (ConverterUtility.EndsWithIdentifier(firstPartName, "std.for_each", false, true)) {
							string args9 = ConverterUtility.ContentInsideBrackets(line, subIndex9, rParen93).Trim();
							string[] args2 = ConverterUtility.SplitCommaDelimited(args9, ',');
							if (args2.Length == 3 && args2[1].Trim() == varName + ".end()") {
								string funcName = args2[2].Trim();
								int tempStart = line.LastIndexOf("std", subIndex9);
								ConverterUtility.ReplaceAt(ref line, tempStart, 1 + rParen93 - tempStart, varName + ".ForEach(" + funcName + ')');
								varStart = ConverterUtility.IndexOfTextOutsideStrings(line, varName, 0, false, true);
								varEnd = varStart + varName.Length;
								return;
							}
						}
						else if (ConverterUtility.EndsWithIdentifier(firstPartName, "std.find_if", false, true)) {
							// std.find_if(v.begin(), v.end(), pred) != v.end() becomes
							// v.Exists(pred).
							if (line.Substring(rParen93 + 1).TrimStart(null).StartsWith("!=")) {
								int indexOfNEq = line.IndexOf("!=", rParen93 + 1);
								int currPos3 = indexOfNEq + "!=".Length;
								if (line.Substring(currPos3).TrimStart(null).StartsWith(varName + ".end()")) {
									string args9 = ConverterUtility.ContentInsideBrackets(line, subIndex9, rParen93).Trim();
									string[] args2 = ConverterUtility.SplitCommaDelimited(args9, ',');
									if (args2.Length == 3 && args2[1].Trim() == varName + ".end()") {
										string foundIf = args2[2].Trim();
										int tempStart = line.LastIndexOf("std", subIndex9);
										int tempEnd = line.IndexOf(".end()", currPos3) + ".end()".Length;
										ConverterUtility.ReplaceAt(ref line, tempStart, tempEnd - tempStart, varName + ".Exists(" + foundIf + ')');
										varStart = ConverterUtility.IndexOfTextOutsideStrings(line, varName, 0, false, true);
										varEnd = varStart + varName.Length;
										return;
									}
								}
							}
						}
						else if (ConverterUtility.EndsWithIdentifier(firstPartName, "std.count_if", false, true)) {
							// std.count_if(v.begin(), v.end(), pred) == v.size() becomes
							// v.TrueForAll(pred), since every element matched.
							if (line.Substring(rParen93 + 1).TrimStart(null).StartsWith("==")) {
								int indexOfEilEq = line.IndexOf("==", rParen93 + 1);
								int currPos3 = indexOfEilEq + "==".Length;
								if (line.Substring(currPos3).TrimStart(null).StartsWith(varName + ".size()")) {
									string args9 = ConverterUtility.ContentInsideBrackets(line, subIndex9, rParen93).Trim();
									string[] args2 = ConverterUtility.SplitCommaDelimited(args9, ',');
									if (args2.Length == 3 && args2[1].Trim() == varName + ".end()") {
										string allIf = args2[2].Trim();
										int tempStart = line.LastIndexOf("std", subIndex9);
										int tempEnd = line.IndexOf(".size()", currPos3) + ".size()".Length;
										ConverterUtility.ReplaceAt(ref line, tempStart, tempEnd - tempStart, varName + ".TrueForAll(" + allIf + ')');
										varStart = ConverterUtility.IndexOfTextOutsideStrings(line, varName, 0, false, true);
										varEnd = varStart + varName.Length;
										return;
									}
								}
							}
						}
						else if (ConverterUtility.EndsWithIdentifier(firstPartName, "std.min_element", false, true)) {
							string arg2_17 = line.Substring(commaIndex + 1, rParen93 - commaIndex - 1).Trim();
							if (arg2_17 == varName + ".end()") {
								int tempStart = line.LastIndexOf("std.min_element", subIndex9);
								ConverterUtility.ReplaceAt(ref line, tempStart, 1 + rParen93 - tempStart, varName + ".Min()");
								if (tempStart > 0 && line[tempStart - 1] == '*') {
									line = line.Remove(tempStart - 1, 1);
									tempStart--;
								}
								varStart = ConverterUtility.IndexOfTextOutsideStrings(line, varName, tempStart, false, true);
								varEnd = varStart + varName.Length;
								return;
							}
						}
						else if (ConverterUtility.EndsWithIdentifier(firstPartName, "std.max_element", false, true)) {
							string arg2_17 = line.Substring(commaIndex + 1, rParen93 - commaIndex - 1).Trim();
							if (arg2_17 == varName + ".end()") {
								int tempStart = line.LastIndexOf("std.max_element", subIndex9);
								ConverterUtility.ReplaceAt(ref line, tempStart, 1 + rParen93 - tempStart, varName + ".Max()");
								if (tempStart > 0 && line[tempStart - 1] == '*') {
									line = line.Remove(tempStart - 1, 1);
									tempStart--;
								}
								varStart = ConverterUtility.IndexOfTextOutsideStrings(line, varName, tempStart, false, true);
								varEnd = varStart + varName.Length;
								return;
							}
						}
					}
				}
			}
			if (LanguageDifferences.Language == CodeType.JavaCode) {
				if (FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "begin()", "iterator()")) return;
			}
			else {
				FunctionReplacer.ReplaceMemberAt(ref line, varEnd, "begin()", "GetEnumerator()");
			}
		}
	}

	// Translates uses of an iterator variable: dereferencing, first/second,
	// incrementing and comparison with end().
	internal static void TranslateIteratorUsage(ref string line, string varName, bool isDereferenceHandled, bool isMapIterator, ref int varStart, ref int varEnd) {
		// A leading '*' is removed and both indices move one place left. Unless the caller has
		// already handled the dereference, *it becomes it.Current, or it.next() in Java.
		if (varStart > 0 && line[varStart - 1] == '*') {
			line = line.Remove(varStart - 1, 1);
			varStart = varStart - 1;
			varEnd = varEnd - 1;
			if (!isDereferenceHandled) {
				if (LanguageDifferences.Language == CodeType.JavaCode) {
					line = line.Insert(varEnd, ".next()");
				}
				else
				{
					line = line.Insert(varEnd, ".Current");
				}
			}
		}
		// For map iterators, it.first and it.second become it.Current.Key and it.Current.Value, or
		// next().getKey() and next().getValue() in Java.
		if (isMapIterator && varEnd < line.Length && line.Substring(varEnd).TrimStart(null).StartsWith(".", StringComparison.Ordinal))
		{
			string cFunction = ConverterUtility.GetFirstWord(line.Substring(varEnd + 1));
			if (cFunction == "first") {
				if (LanguageDifferences.Language == CodeType.JavaCode) {
					ConverterUtility.ReplaceAt(ref line, varEnd + 1, "first".Length, "next().getKey()");
					return;
				}
				ConverterUtility.ReplaceAt(ref line, varEnd + 1, "first".Length, "Current.Key");
				return;
			}
			if (cFunction == "second") {
				if (LanguageDifferences.Language == CodeType.JavaCode) {
					ConverterUtility.ReplaceAt(ref line, varEnd + 1, "second".Length, "next().getValue()");
					return;
				}
				ConverterUtility.ReplaceAt(ref line, varEnd + 1, "second".Length, "Current.Value");
				return;
			}
		}
		// A statement that only advances the iterator, such as it++; or it = it + 1;, is replaced
		// by the text "ignore". In .NET the enumerator advances in the MoveNext test instead.
		string argLine = line.Trim().Replace(" ", "");
		if (LanguageDifferences.Language == CodeType.VBCode) {
			if (argLine == varName + "+=1" || argLine == varName + '=' + varName + "+1") {
				line = "ignore";
				return;
			}
		}
		else if (argLine == varName + "++;" || argLine == "++" + varName + ';' || argLine == varName + "+=1;" ||
		         argLine == varName + '=' + varName + "+1;") {
			line = "ignore";
			return;
		}
		// VB writes the comparison with IsNot, so it IsNot v.end() becomes it.MoveNext().
		if (LanguageDifferences.Language == CodeType.VBCode && varEnd < line.Length && line.Substring(varEnd).TrimStart(null).StartsWith("IsNot", StringComparison.Ordinal)) {
			int neqIndex = line.IndexOf("IsNot", varEnd, StringComparison.Ordinal);
			string typeName = ConverterUtility.GetNextMainToken(line, neqIndex + "IsNot".Length, true, false);
			if (typeName.EndsWith(".end()", StringComparison.Ordinal)) {
				int typeNameStart = line.IndexOf(typeName, neqIndex + "IsNot".Length);
				int typeNameEnd = typeNameStart + typeName.Length;
				ConverterUtility.ReplaceAt(ref line, varEnd, typeNameEnd - varEnd, ".MoveNext()");
			}
		}
		// it != v.end() becomes it.MoveNext() in .NET and it.hasNext() in Java, replacing the span
		// from the variable to the end of the .end() token.
		if (varEnd < line.Length && line.Substring(varEnd).TrimStart(null).StartsWith("!=", StringComparison.Ordinal)) {
			int bCIndex = line.IndexOf("!=", varEnd);
			string typeName = ConverterUtility.GetNextMainToken(line, bCIndex + 1, true, false);
			if (typeName.EndsWith(".end()", StringComparison.Ordinal)) {
				int typeNameStart = line.IndexOf(typeName, bCIndex + 1);
				int typeNameEnd = typeNameStart + typeName.Length;
				if (LanguageDifferences.Language == CodeType.JavaCode) {
					ConverterUtility.ReplaceAt(ref line, varEnd, typeNameEnd - varEnd, ".hasNext()");
				}
				else {
					ConverterUtility.ReplaceAt(ref line, varEnd, typeNameEnd - varEnd, ".MoveNext()");
				}
				// In a for header whose last clause only advances the iterator, that clause is
				// dropped: for (...; it.MoveNext(); it++) becomes for (...; it.MoveNext();).
				if (LanguageDifferences.Language != CodeType.VBCode && (line.Replace(" ", "").EndsWith(";" + varName.Replace(" ", "") + "++)", StringComparison.Ordinal)
				                          || line.Replace(" ", "").EndsWith(";" + varName.Replace(" ", "") + "+=1)", StringComparison.Ordinal)
				                          || line.Replace(" ", "").EndsWith(";++" + varName.Replace(" ", "") + ')', StringComparison.Ordinal)
								)) {
					int lastSemicolonIndex = line.LastIndexOf(';');
					line = line.Substring(0, lastSemicolonIndex) + ";)";
				}
			}
		}
	}

	// Translates the container and iterator type names.
	internal static void TranslateIteratorTypes(ref string line) {
		// The Classic container names become their .NET collection names.
		ConverterUtility.ReplaceIdentifier(ref line, "ClassicVector", "List", true, false, true);
		ConverterUtility.ReplaceIdentifier(ref line, "ClassicLinkedList", "LinkedList", true, false, true);
		ConverterUtility.ReplaceIdentifier(ref line, "ClassicQueue", "Queue", true, false, true);
		ConverterUtility.ReplaceIdentifier(ref line, "ClassicStack", "Stack", true, false, true);
		ConverterUtility.ReplaceIdentifier(ref line, "ClassicMap", "Dictionary", true, false, true);
		ConverterUtility.ReplaceIdentifier(ref line, "ClassicSet", "HashSet", true, false, true);
		// Each Classic iterator name followed by type arguments becomes the collection's nested
		// Enumerator type, so ClassicVectorIterator<int> gives List<int>.Enumerator.
		foreach (string classicName in IteratorTypes.Keys) {
			int classic1 = - 1;
			while ((classic1 = ConverterUtility.IndexOfTextOutsideStrings(line, classicName, classic1 + 1,
				false, true)) > -1) {
				// A name without '<' is left alone, and the search continues one past it.
				if (ConverterUtility.NextCharInLine(line, classic1 + classicName.Length) == '<') {
					int classic2 = line.IndexOf('<', classic1);
					int classic3 = ConverterUtility.IndexOfClosingAngleBracket(line, classic2);
					string classic4 = line.Substring(classic2, 1 + classic3 - classic2);
					string toSubst = IteratorTypes[classicName];
					ConverterUtility.ReplaceAt(ref line, classic1, 1 + classic3 - classic1, toSubst + classic4 + ".Enumerator");
				}
			}
		}
	}

	// Translates Win32 MessageBox calls and their constants to
	// MessageBox.Show or JOptionPane.showConfirmDialog.
	internal static void TranslateMessageBox(ref string line, out bool converted) {
		converted = false;
		// Which constants have no equivalent depends on the UI library. With Windows Forms fewer
		// are missing, since its result and button types include Abort, Retry and Ignore.
		List<string> unsupportedConstants = new List<string>();
		unsupportedConstants.Add("MB_APPLMODAL");
		unsupportedConstants.Add("MB_SYSTEMMODAL");
		unsupportedConstants.Add("MB_TASKMODAL");
		unsupportedConstants.Add("MB_SETFOREGROUND");
		unsupportedConstants.Add("MB_TOPMOST");
		unsupportedConstants.Add("MB_DEFBUTTON4");
		if (ProjectSettings.UseWindowsForms) {
			unsupportedConstants.Add("IDCONTINUE");
			unsupportedConstants.Add("IDTRYAGAIN");
			unsupportedConstants.Add("MB_CANCELTRYCONTINUE");
			unsupportedConstants.Add("MB_HELP");
		}
		else {
			unsupportedConstants.Add("IDABORT");
			unsupportedConstants.Add("IDCONTINUE");
			unsupportedConstants.Add("IDIGNORE");
			unsupportedConstants.Add("IDRETRY");
			unsupportedConstants.Add("IDTRYAGAIN");
			unsupportedConstants.Add("MB_ABORTRETRYIGNORE");
			unsupportedConstants.Add("MB_CANCELTRYCONTINUE");
			unsupportedConstants.Add("MB_HELP");
			unsupportedConstants.Add("MB_RETRYCANCEL");
		}
		List<string> unsupportedMessageBoxConstants = new List<string>();
		foreach (string errorKey in unsupportedConstants)
		{
			if (ConverterUtility.IndexOfTextOutsideStrings(line, errorKey, 0, false, true) > -1) {
				unsupportedMessageBoxConstants.Add(errorKey);
			}
		}
		if (unsupportedMessageBoxConstants.Count > 0) {
			string con2x = "";
			for (int i = 0; i < unsupportedMessageBoxConstants.Count; i++)
			{
				if (i == unsupportedMessageBoxConstants.Count - 1 && unsupportedMessageBoxConstants.Count > 1) {
					con2x += " & ";
				}
				else if (i > 0) {
					con2x += ", ";
				}
				con2x += unsupportedMessageBoxConstants[i];
			}
			ErrorLog.Add(MessageTypes.ToDo, "There is no equivalent in " + LanguageDifferences.OutputLanguageName + " to the Win32 value" +
				(unsupportedMessageBoxConstants.Count > 1 ? "s" : "") + " " + con2x + ":");
			return;
		}
		// Return types ...
		Dictionary<string, string> dictReturns = new Dictionary<string, string>();
		// Button types ...
		Dictionary<string, string> dictButtons = new Dictionary<string, string>();
		// Icon types ...
		Dictionary<string, string> dictIcons = new Dictionary<string, string>();
		// Option types ...
		Dictionary<string, string> dictOptions = new Dictionary<string, string>();
		if (ProjectSettings.UseWindowsForms) {
			dictReturns.Add("IDABORT", "DialogResult.Abort");
			dictReturns.Add("IDCANCEL", "DialogResult.Cancel");
			dictReturns.Add("IDIGNORE", "DialogResult.Ignore");
			dictReturns.Add("IDNO", "DialogResult.No");
			dictReturns.Add("IDOK", "DialogResult.OK");
			dictReturns.Add("IDRETRY", "DialogResult.Retry");
			dictReturns.Add("IDYES", "DialogResult.Yes");
			dictButtons.Add("MB_ABORTRETRYIGNORE", "MessageBoxButtons.AbortRetryIgnore");
			dictButtons.Add("MB_OK", "MessageBoxButtons.OK");
			dictButtons.Add("MB_OKCANCEL", "MessageBoxButtons.OKCancel");
			dictButtons.Add("MB_RETRYCANCEL", "MessageBoxButtons.RetryCancel");
			dictButtons.Add("MB_YESNO", "MessageBoxButtons.YesNo");
			dictButtons.Add("MB_YESNOCANCEL", "MessageBoxButtons.YesNoCancel");
			dictIcons.Add("MB_ICONHAND", "MessageBoxIcon.Hand");
			dictIcons.Add("MB_ICONSTOP", "MessageBoxIcon.Stop");
			dictIcons.Add("MB_ICONERROR", "MessageBoxIcon.Error");
			dictIcons.Add("MB_ICONQUESTION", "MessageBoxIcon.Question");
			dictIcons.Add("MB_ICONEXCLAMATION", "MessageBoxIcon.Exclamation");
			dictIcons.Add("MB_ICONWARNING", "MessageBoxIcon.Warning");
			dictIcons.Add("MB_ICONASTERISK", "MessageBoxIcon.Asterisk");
			dictIcons.Add("MB_ICONINFORMATION", "MessageBoxIcon.Information");
			dictOptions.Add("MB_DEFAULT_DESKTOP_ONLY", "MessageBoxOptions.DefaultDesktopOnly");
			dictOptions.Add("MB_RIGHT", "MessageBoxOptions.RightAlign");
			dictOptions.Add("MB_RTLREADING", "MessageBoxOptions.RtlReading");
			dictOptions.Add("MB_SERVICE_NOTIFICATION", "MessageBoxOptions.ServiceNotification");
		}
		else {
			dictReturns.Add("IDCANCEL", "MessageBoxResult.Cancel");
			dictReturns.Add("IDNO", "MessageBoxResult.No");
			dictReturns.Add("IDOK", "MessageBoxResult.OK");
			dictReturns.Add("IDYES", "MessageBoxResult.Yes");
			dictButtons.Add("MB_OK", "MessageBoxButton.OK");
			dictButtons.Add("MB_OKCANCEL", "MessageBoxButton.OKCancel");
			dictButtons.Add("MB_YESNO", "MessageBoxButton.YesNo");
			dictButtons.Add("MB_YESNOCANCEL", "MessageBoxButton.YesNoCancel");
			dictIcons.Add("MB_ICONHAND", "MessageBoxImage.Hand");
			dictIcons.Add("MB_ICONSTOP", "MessageBoxImage.Stop");
			dictIcons.Add("MB_ICONERROR", "MessageBoxImage.Error");
			dictIcons.Add("MB_ICONQUESTION", "MessageBoxImage.Question");
			dictIcons.Add("MB_ICONEXCLAMATION", "MessageBoxImage.Exclamation");
			dictIcons.Add("MB_ICONWARNING", "MessageBoxImage.Warning");
			dictIcons.Add("MB_ICONASTERISK", "MessageBoxImage.Asterisk");
			dictIcons.Add("MB_ICONINFORMATION", "MessageBoxImage.Information");
			dictOptions.Add("MB_DEFAULT_DESKTOP_ONLY", "MessageBoxOptions.DefaultDesktopOnly");
			dictOptions.Add("MB_RIGHT", "MessageBoxOptions.RightAlign");
			dictOptions.Add("MB_RTLREADING", "MessageBoxOptions.RtlReading");
			dictOptions.Add("MB_SERVICE_NOTIFICATION", "MessageBoxOptions.ServiceNotification");
		}
		// Result constants are replaced anywhere on the line, so a comparison such as r == IDYES
		// is converted even when the call is on another line; converted is set for that as well.
		foreach (string s1c in dictReturns.Keys) {
			if (ConverterUtility.IndexOfTextOutsideStrings(line, s1c, 0, false, true) > -1) {
				ConverterUtility.ReplaceIdentifier(ref line, s1c, dictReturns[s1c], true, false, true);
				converted = true;
			}
		}
		// The call may be spelled MessageBox, MessageBoxA or MessageBoxW. The first one found is
		// used, and only calls with four arguments are converted.
		int Start = ConverterUtility.IndexOfTextOutsideStrings(line, "MessageBox(", 0, false, true);
		if (Start == -1) {
			Start = ConverterUtility.IndexOfTextOutsideStrings(line, "MessageBoxA(", 0, false, true);
			if (Start == -1) {
				Start = ConverterUtility.IndexOfTextOutsideStrings(line, "MessageBoxW(", 0, false, true);
			}
		}
		if (Start == -1) return;
		int lParen2 = line.IndexOf('(', Start);
		string tmpStr = ConverterUtility.ContentInsideBrackets(line, lParen2, ArgumentGrouping.Round).Trim();
		if (tmpStr.Length == 0) return;
		string[] args = ConverterUtility.SplitCommaDelimited(tmpStr, ',');
		if (args.Length != 4) return;
		converted = true;
		// The owner window argument has no place in the new call; anything other than null or 0 is
		// logged.
		if (args[0].Trim() != LanguageKeywords.NullKeyword && args[0].Trim() != "0") {
			ErrorLog.Add(MessageTypes.ToDo, "The HWND argument or the MessageBox call is ignored:");
			ErrorLog.PrintLine();
		}
		string newCall;
		if (LanguageDifferences.Language == CodeType.JavaCode) {
			// Java's showConfirmDialog takes the parent component first, so null is added in
			// front.
			newCall = "null, ";
		}
		else {
			newCall = "";
		}
		newCall += args[1].Trim();
		// A null caption is given the text "Error".
		if (args[2].Trim() == LanguageKeywords.NullKeyword) {
			args[2] = "\"Error\"";
		}
		newCall += ", " + args[2].Trim();
		// The style flags are sorted by category and added as positional arguments: buttons, icon,
		// default button, then options. A later category is added only when every earlier one was,
		// so MB_OK | MB_RIGHT yields the buttons but no options.
		string options = args[3].Trim();
		string str2;
		string str3;
		string str4;
		// Each further argument is only added if all the previous ones were.
		bool hasAtLeastOneOption = true;
		str2 = "";
		foreach (string button in dictButtons.Keys) {
			if (ConverterUtility.IndexOfTextOutsideStrings(options, button, 0, false, true) > - 1) {
				if (str2.Length > 0) str2 += " | ";
				str2 += dictButtons[button];
			}
		}
		if (str2.Length > 0) {
			newCall = newCall + ", " + str2;
		}
		else
		{
			hasAtLeastOneOption = false;
		}
		str3 = "";
		if (hasAtLeastOneOption) {
			foreach (string icon in dictIcons.Keys) {
				if (ConverterUtility.IndexOfTextOutsideStrings(options, icon, 0, false, true) > - 1) {
					if (str3.Length > 0) str3 += " | ";
					str3 += dictIcons[icon];
				}
			}
			if (str3.Length > 0) {
				newCall = newCall + ", " + str3;
			}
			else {
				hasAtLeastOneOption = false;
			}
		}
		if (hasAtLeastOneOption) {
			str4 = "";
			if (ProjectSettings.UseWindowsForms)
			{
				if (ConverterUtility.IndexOfTextOutsideStrings(options, "MB_DEFBUTTON1", 0, false, true) > -1) {
					str4 = "MessageBoxDefaultButton.Button1";
				}
				else if (ConverterUtility.IndexOfTextOutsideStrings(options, "MB_DEFBUTTON2", 0, false, true) > -1)
				{
					str4 = "MessageBoxDefaultButton.Button2";
				}
				else if (ConverterUtility.IndexOfTextOutsideStrings(options, "MB_DEFBUTTON3", 0, false, true) > -1)
				{
					str4 = "MessageBoxDefaultButton.Button3";
				}
			}
			else
			{
				// Outside Windows Forms the default button is given as a result value, chosen by
				// the button set: MB_YESNO | MB_DEFBUTTON2 gives MessageBoxResult.No.
				if (ConverterUtility.IndexOfTextOutsideStrings(options, "MB_DEFBUTTON1", 0, false, true) > -1)
				{
					if (str2.Contains("MessageBoxButton.OKCancel") || str2.Contains("MessageBoxButton.OK"))
					{
						str4 = "MessageBoxResult.OK";
					}
					else if (str2.Contains("MessageBoxButton.YesNoCancel") || str2.Contains("MessageBoxButton.YesNo"))
					{
						str4 = "MessageBoxResult.Yes";
					}
				}
				else if (ConverterUtility.IndexOfTextOutsideStrings(options, "MB_DEFBUTTON2", 0, false, true) > -1)
				{
					if (str2.Contains("MessageBoxButton.OKCancel"))
					{
						str4 = "MessageBoxResult.Cancel";
					}
					else if (str2.Contains("MessageBoxButton.YesNoCancel") || str2.Contains("MessageBoxButton.YesNo"))
					{
						str4 = "MessageBoxResult.No";
					}
				}
				else if (ConverterUtility.IndexOfTextOutsideStrings(options, "MB_DEFBUTTON3", 0, false, true) > -1)
				{
					if (str2.Contains("MessageBoxButton.YesNoCancel")) {
						str4 = "MessageBoxResult.Cancel";
					}
				}
			}

			if (str4.Length > 0) {
				newCall = newCall + ", " + str4;
			} else {
				hasAtLeastOneOption = false;
			}

			if (hasAtLeastOneOption) {
				string str5 = "";
				foreach (string option in dictOptions.Keys) {
					if (ConverterUtility.IndexOfTextOutsideStrings(options, option, 0, false, true) > - 1) {
						if (str5.Length > 0) str5 += " | ";
						str5 += dictOptions[option];
					}
				}
				if (str5.Length > 0) {
					newCall = newCall + ", " + str5;
				}
			}
		}
		// The argument list is replaced before the name so lParen2 stays valid.
		int rParen2 = ConverterUtility.IndexOfClosingBracket(line, lParen2, ArgumentGrouping.Round);
		ConverterUtility.ReplaceAt(ref line, lParen2 + 1, rParen2 - lParen2 - 1, newCall);
		if (LanguageDifferences.Language == CodeType.JavaCode)
		{
			ConverterUtility.ReplaceAt(ref line, Start, lParen2 - Start, "JOptionPane.showConfirmDialog");
		}
		else
		{
			ConverterUtility.ReplaceAt(ref line, Start, lParen2 - Start, "MessageBox.Show");
		}
		// A variable declared as int, or As Integer in VB, for the result is retyped to the dialog
		// result type. With Windows Forms, int r = MessageBox(0, "Hi", "T", MB_YESNO |
		// MB_ICONQUESTION); becomes DialogResult r = MessageBox.Show("Hi", "T",
		// MessageBoxButtons.YesNo, MessageBoxIcon.Question);.
		if (LanguageDifferences.Language == CodeType.CSharpCode) {
			if (line.TrimStart(null).StartsWith("int ", StringComparison.Ordinal)) {
				if (ProjectSettings.UseWindowsForms) {
					ConverterUtility.ReplaceText(ref line, "int", "DialogResult", false, false, true);
					return;
				}
				ConverterUtility.ReplaceText(ref line, "int", "MessageBoxResult", false, false, true);
				return;
			}
		}
		else if (LanguageDifferences.Language == CodeType.VBCode && line.TrimStart(null).StartsWith("Dim ", StringComparison.Ordinal) && line.Contains(" As Integer")) {
			if (ProjectSettings.UseWindowsForms)
			{
				ConverterUtility.ReplaceText(ref line, " As Integer", " As DialogResult", false, false, true);
				return;
			}
			ConverterUtility.ReplaceText(ref line, " As Integer", " As MessageBoxResult", false, false, true);
		}
	}

	// Maps the iterator type names to the collection types they belong to.
	private static readonly Dictionary<string, string> IteratorTypes = new Dictionary<string, string>() {
		{ "ClassicVectorIterator", "List" },
		{ "ClassicMapIterator", "Dictionary" },
		{ "ClassicQueueIterator", "Queue" },
		{ "ClassicLinkedListIterator", "LinkedList" },
		{ "ClassicStackIterator", "Stack" },
		{ "ClassicSetIterator", "HashSet" } };

	// Formatting settings made on cout.
	private class FormatState {
		/// <summary>
		/// True once any cout formatting has been applied; only then are operands printed with a
		/// format string.
		/// </summary>
		internal bool IsSet;
		/// <summary>
		/// Field width, where 0 means none. A width from setw is reset to 0 after one operand.
		/// </summary>
		internal int Width;
		/// <summary>
		/// Number of digits after the point, where 0 means none.
		/// </summary>
		internal int Precision;
		/// <summary>
		/// Hex, Scientific, Decimal, Fixed, BoolAlpha and Octal form one group that ClearBaseFlags
		/// clears together.
		/// </summary>
		internal bool Hex;
		/// <summary>
		/// Set by left and cleared by right; it adds '-' before the width.
		/// </summary>
		internal bool LeftAlign;
		internal bool Scientific;
		/// <summary>
		/// Chooses X over x for hex output and, in Java, E over e.
		/// </summary>
		internal bool Uppercase;
		/// <summary>
		/// BoolAlpha and Octal are set only for Java output.
		/// </summary>
		internal bool BoolAlpha;
		internal bool Octal;
		/// <summary>
		/// Decimal and Fixed both start true. Because Decimal is checked first, output with no base
		/// manipulator gets no type letter in .NET and d in Java.
		/// </summary>
		internal bool Decimal = true;
		internal bool Fixed = true;
	}
}
