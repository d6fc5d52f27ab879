using System;

/// <summary>
/// The settings the engine reads, from the store the options window writes (DorbevoSettings,
/// ConversionOptions, GeneralOptions). UserSettings, ProjectSettings and ConversionSettings
/// are the same settings under the names their callers use.
/// </summary>
internal static class Options
{
	internal static string DefaultNamespace { get { return ConversionOptions.DefaultNamespace; } }
	// MessageBox calls become System.Windows.Forms.MessageBox.Show (else Console output).
	internal static bool UseWindowsForms { get { return Convert.ToBoolean(DorbevoSettings.GetOptionValue("Use Windows Forms", "true")); } }
	// A define met again under another value gets a numbered name.
	internal static bool RenameDuplicateDefines { get { return true; } }
}

internal static class UserSettings
{
	internal static bool SuppressNotesAndWarnings { get { return GeneralOptions.SuppressNotesAndWarnings; } }
	// Optional parameters take the place of the overloads (and their note).
	internal static bool OmitOverloadNotes { get { return DorbevoCompilerSetting.UseOptionalParameters; } }
}

internal static class ProjectSettings
{
	internal static bool UseWindowsForms { get { return Options.UseWindowsForms; } }
}

internal static class ConversionSettings
{
	// Class objects passed by value are copied (copy construction detection).
	internal static bool CopyObjectArguments { get { return ConversionOptions.DetectCopyAssignment; } }
}
