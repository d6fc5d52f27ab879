using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

/// <summary>
/// The converter's settings store: named text values kept in a plain file, one "name=value" line
/// each, in the user's application data folder. A copy of the file can be written as a backup and
/// read back from it.
/// </summary>
internal static class DorbevoSettings
{
	private static Dictionary<string, string> values;
	private static DateTime loadedTime;

	/// <summary>
	/// Folder of the settings file and its backup.
	/// </summary>
	internal static string SettingsFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "CppToCSharpConverter");

	internal static string SettingsFile
	{
		get { return Path.Combine(SettingsFolder, "Settings.txt"); }
	}

	internal static string BackupFile
	{
		get { return Path.Combine(SettingsFolder, "Settings Backup.txt"); }
	}

	/// <summary>
	/// Years of the copyright notice written into the helper classes of converted code.
	/// </summary>
	internal static string CopyrightYearRange
	{
		get { return DateTime.Now.Year.ToString(); }
	}

	/// <summary>
	/// Loads the store, so the first setting read later doesn't wait for the file.
	/// </summary>
	internal static void Ping()
	{
		Load();
	}

	internal static string GetOptionValue(string name, string defaultValue)
	{
		Load();
		string value;
		return values.TryGetValue(name, out value) ? value : defaultValue;
	}

	internal static void SetOptionValue(string name, string value)
	{
		Load();
		values[name] = value;
	}

	internal static void SaveSettings()
	{
		Load();
		WriteFile(SettingsFile, values);
		loadedTime = File.GetLastWriteTimeUtc(SettingsFile);
	}

	/// <summary>
	/// Writes the current settings to the backup file.
	/// </summary>
	internal static void SaveBackupFile()
	{
		Load();
		WriteFile(BackupFile, values);
		// A backup written from the store holds nothing newer to import.
		loadedTime = File.GetLastWriteTimeUtc(BackupFile);
	}

	/// <summary>
	/// Takes the backup file's values into the store when the backup was written after the store
	/// was last read or saved (a backup put in place by hand, or one chosen to restore).
	/// </summary>
	internal static void ImportFromBackupFile()
	{
		Load();
		if (File.Exists(BackupFile) && File.GetLastWriteTimeUtc(BackupFile) > loadedTime)
		{
			RestoreFromBackupFile();
		}
	}

	/// <summary>
	/// Replaces the store's values by the backup file's values and saves them.
	/// </summary>
	internal static void RestoreFromBackupFile()
	{
		Load();
		values = ReadFile(BackupFile);
		SaveSettings();
	}

	/// <summary>
	/// Drops the values in memory; the next read loads the file again.
	/// </summary>
	internal static void Reset()
	{
		values = null;
	}

	private static void Load()
	{
		if (values != null)
			return;
		values = ReadFile(SettingsFile);
		loadedTime = File.Exists(SettingsFile) ? File.GetLastWriteTimeUtc(SettingsFile) : DateTime.MinValue;
	}

	internal static Dictionary<string, string> ReadFile(string path)
	{
		Dictionary<string, string> result = new Dictionary<string, string>();
		if (!File.Exists(path))
			return result;
		foreach (string line in File.ReadAllLines(path, Encoding.UTF8))
		{
			int separator = line.IndexOf('=');
			if (separator > 0)
				result[Unescape(line.Substring(0, separator))] = Unescape(line.Substring(separator + 1));
		}
		return result;
	}

	private static void WriteFile(string path, Dictionary<string, string> fileValues)
	{
		Directory.CreateDirectory(Path.GetDirectoryName(path));
		StringBuilder text = new StringBuilder();
		foreach (KeyValuePair<string, string> pair in fileValues)
			text.Append(Escape(pair.Key)).Append('=').Append(Escape(pair.Value)).Append('\n');
		File.WriteAllText(path, text.ToString(), Encoding.UTF8);
	}

	// Backslashes, line breaks and '=' in names are written as escapes so a value stays on its line.
	private static string Escape(string text)
	{
		return text.Replace("\\", "\\\\").Replace("\r", "\\r").Replace("\n", "\\n").Replace("=", "\\e");
	}

	private static string Unescape(string text)
	{
		StringBuilder result = new StringBuilder();
		for (int i = 0; i < text.Length; i++)
		{
			if (text[i] == '\\' && i + 1 < text.Length)
			{
				i++;
				switch (text[i])
				{
					case 'r': result.Append('\r'); break;
					case 'n': result.Append('\n'); break;
					case 'e': result.Append('='); break;
					default: result.Append(text[i]); break;
				}
			}
			else
				result.Append(text[i]);
		}
		return result.ToString();
	}
}

/// <summary>
/// Conversion options of the options window's Misc tab, kept in the settings store.
/// </summary>
internal static class ConversionOptions
{
	internal static bool ExpandMacrosInline
	{
		get { return Convert.ToBoolean(DorbevoSettings.GetOptionValue("Expand Macros Inline", "true")); }
		set { DorbevoSettings.SetOptionValue("Expand Macros Inline", value.ToString().ToLower()); }
	}

	internal static bool DetectCopyAssignment
	{
		get { return Convert.ToBoolean(DorbevoSettings.GetOptionValue("Detect Copy Assignment", "false")); }
		set { DorbevoSettings.SetOptionValue("Detect Copy Assignment", value.ToString().ToLower()); }
	}

	internal static string DefaultNamespace
	{
		get { return DorbevoSettings.GetOptionValue("Default Namespace", ""); }
		set { DorbevoSettings.SetOptionValue("Default Namespace", value); }
	}

	/// <summary>
	/// Semicolon-delimited extensions of the files a folder conversion takes.
	/// </summary>
	internal static string FileExtensions
	{
		get { return DorbevoSettings.GetOptionValue("File Extensions", ".c;.cpp;.cxx;.cc;.h;.hpp;.hxx"); }
		set { DorbevoSettings.SetOptionValue("File Extensions", value); }
	}
}

/// <summary>
/// General options of the options window's Misc tab, kept in the settings store.
/// </summary>
internal static class GeneralOptions
{
	internal static bool SuppressNotesAndWarnings
	{
		get { return Convert.ToBoolean(DorbevoSettings.GetOptionValue("Suppress Notes And Warnings", "false")); }
		set { DorbevoSettings.SetOptionValue("Suppress Notes And Warnings", value.ToString().ToLower()); }
	}

	internal static string CodeInCommentsTag
	{
		get { return DorbevoSettings.GetOptionValue("Code In Comments Tag", ""); }
		set { DorbevoSettings.SetOptionValue("Code In Comments Tag", value); }
	}

	internal static string OmitFromConversionTokens
	{
		get { return DorbevoSettings.GetOptionValue("Omit From Conversion Tokens", ""); }
		set { DorbevoSettings.SetOptionValue("Omit From Conversion Tokens", value); }
	}

	internal static string CopyUnconvertedTokens
	{
		get { return DorbevoSettings.GetOptionValue("Copy Unconverted Tokens", ""); }
		set { DorbevoSettings.SetOptionValue("Copy Unconverted Tokens", value); }
	}
}
