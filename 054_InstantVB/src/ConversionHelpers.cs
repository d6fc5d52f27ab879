using System;
using System.Text.RegularExpressions;

/// <summary>
/// Line rewrites the members scan applies to references of the members it found.
/// </summary>
internal class ConversionHelpers
{
	/// <summary>
	/// Marks a line the scan inserted, so a later look at the next line can step over it.
	/// </summary>
	internal const string InsertedLinePrefix = "InstantVBInsertedLine_";

	/// <summary>
	/// "name / x" where name holds an integer becomes an integer division ("name \ x"), and
	/// "x / name" too when checkLeftSide is set. An indexer or a call of name is stepped over. A
	/// literal with a decimal point or a real suffix (100m, 2.5) on the other side is no integer.
	/// </summary>
	internal static void ConvertIntegerDivision(ref string line, string name, bool checkLeftSide, bool requireQualifier, bool hasArguments, bool hasIndexer)
	{
		// A name cast before it ("(double)n / 3") is no integer.
		string prefix = requireQualifier ? @"(?<=\.)" : @"(?<![\w.)])";
		string operand = Regex.Escape(name) + (hasArguments || hasIndexer ? @"\s*(\([^()]*\)|\[[^\[\]]*\])?" : "");
		line = Regex.Replace(line, prefix + "(" + operand + @")\s*/(?![/=*]|\s*(?:\d*\.\d|\d+[mMdDfFrR]\b))\s*", m => m.Groups[1].Value + " \\ ");
		if (checkLeftSide)
			line = Regex.Replace(line, @"(?<![/*]|(?:\.\d+|\b\d+[mMdDfFrR])\s*)/(?![/=*])\s*(" + Regex.Escape(name) + @")\b", m => "\\ " + m.Groups[1].Value);
	}

	/// <summary>
	/// A C# cast of name to an interface ("(IFoo)name") becomes a VB DirectCast.
	/// </summary>
	internal static void ConvertInterfaceCast(ref string line, string name)
	{
		line = Regex.Replace(line, @"\(\s*(I[A-Z][\w.]*)\s*\)\s*" + Regex.Escape(name) + @"\b", m => "DirectCast(" + name + ", " + m.Groups[1].Value + ")");
	}

	/// <summary>
	/// A method used without arguments ("x = GetValue;") is called with empty parentheses.
	/// </summary>
	internal static void AddCallParentheses(ref string line, string name)
	{
		line = Regex.Replace(line, @"(?<![\w.""])(" + Regex.Escape(name) + @")\b(?!\s*[(\[.=<])(?=\s*[;),+\-*/]|\s*$)", "$1()");
	}

	/// <summary>
	/// True when the name at index already has a qualifier ("x.name").
	/// </summary>
	internal static bool IsQualifiedAt(string line, string name, int index)
	{
		return index > 0 && strings_CS.RevLastChar(line, index - 1) == '.';
	}

	/// <summary>
	/// An arithmetic expression of numbers only ("60 * 1000").
	/// </summary>
	internal static bool IsNumericExpression(string value)
	{
		return Regex.IsMatch(value.Trim(), @"^[-+]?\(?\s*\d+(\.\d+)?[A-Za-z]?\s*\)?(\s*[-+*/%]\s*\(?\s*\d+(\.\d+)?[A-Za-z]?\s*\)?)*$");
	}

	/// <summary>
	/// Splits "int[][]" into "int" and "[][]".
	/// </summary>
	internal static bool IsArrayType(string typeName, out string elementType, out string arraySuffix)
	{
		int bracket = typeName.IndexOf('[');
		if (bracket < 0)
		{
			elementType = typeName;
			arraySuffix = "";
			return false;
		}
		elementType = typeName.Substring(0, bracket).Trim();
		arraySuffix = typeName.Substring(bracket).Replace(" ", "");
		return true;
	}
}
