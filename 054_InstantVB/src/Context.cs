using System;

/// <summary>
/// The state the statement converter runs in, for the scans that convert single lines: what kind
/// of pass is running and which namespace the line is in.
/// </summary>
internal class Context
{
	internal enum StatusType
	{
		ConversionContext,
		UserListContext
	}

	internal static StatusType Status = StatusType.ConversionContext;

	/// <summary>
	/// The namespace of the code being scanned: the scope key of the members tables.
	/// </summary>
	internal static string currentNamespace = "";

	internal static void SetStatus(StatusType status)
	{
		Status = status;
	}

	/// <summary>
	/// Converts one C# declaration or statement line into its VB line. A header (method, delegate,
	/// type) is converted without a body.
	/// </summary>
	internal static string ConvertLine(string line, bool isHeader, bool statementsOnly, bool hasConditionals, bool isAspNet)
	{
		string code = line.Trim();
		if (!code.EndsWith(";") && !code.EndsWith("}"))
			code += ";";
		Status = StatusType.ConversionContext;
		return StylizeCode.BeautifyAndStylizeSourceCode(code, !statementsOnly, statementsOnly, hasConditionals, isAspNet).Trim();
	}
}
