using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Text;
using System.Windows.Forms;

/// <summary>
/// Converts the C/C++ files of a folder tree into C# files of a target folder, and keeps the
/// history of converted folders.
/// </summary>
internal static class FolderConvert
{
	/// <summary>
	/// Name of the folder history file in the settings folder.
	/// </summary>
	internal const string HistoryName = "Folder History.txt";

	/// <summary>
	/// The extensions of a semicolon-delimited list, each with its leading dot.
	/// </summary>
	internal static List<string> ParseExtensions(string extensions)
	{
		List<string> result = new List<string>();
		foreach (string part in extensions.Split(';'))
		{
			string extension = part.Trim().TrimStart('*');
			if (extension.Length == 0)
				continue;
			if (!extension.StartsWith("."))
				extension = "." + extension;
			if (!result.Contains(extension.ToLower()))
				result.Add(extension.ToLower());
		}
		return result;
	}

	/// <summary>
	/// Every source file under sourceFolder with one of the extensions, paired with the C# file
	/// it becomes under targetFolder: same relative path, extension ".cs". Where two sources would
	/// give the same file (a.h and a.cpp), the later one keeps its extension in the name (a.h.cs).
	/// </summary>
	internal static List<KeyValuePair<string, string>> GetFilePairs(string sourceFolder, string targetFolder, List<string> extensions)
	{
		List<KeyValuePair<string, string>> pairs = new List<KeyValuePair<string, string>>();
		HashSet<string> targets = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
		string[] files = Directory.GetFiles(sourceFolder, "*", SearchOption.AllDirectories);
		Array.Sort(files, StringComparer.OrdinalIgnoreCase);
		string sourceRoot = Path.GetFullPath(sourceFolder).TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar;
		string fullTarget = Path.GetFullPath(targetFolder).TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar;
		foreach (string file in files)
		{
			string fullFile = Path.GetFullPath(file);
			// A target folder inside the source folder is not converted again.
			if (fullFile.StartsWith(fullTarget, StringComparison.OrdinalIgnoreCase) && fullTarget != sourceRoot)
				continue;
			if (!extensions.Contains(Path.GetExtension(file).ToLower()))
				continue;
			string relative = fullFile.Substring(sourceRoot.Length);
			string target = Path.Combine(targetFolder, Path.ChangeExtension(relative, ".cs"));
			if (targets.Contains(target))
				target = Path.Combine(targetFolder, relative + ".cs");
			targets.Add(target);
			pairs.Add(new KeyValuePair<string, string>(file, target));
		}
		return pairs;
	}

	/// <summary>
	/// Converts one file; the C# text keeps the source file's encoding. Returns that encoding.
	/// </summary>
	internal static Encoding ConvertFile(string sourceFile, string targetFile)
	{
		string code;
		Encoding encoding;
		using (StreamReader reader = new StreamReader(sourceFile, Encoding.Default, true))
		{
			code = reader.ReadToEnd();
			encoding = reader.CurrentEncoding;
		}
		_g823.Notice = "";
		bool hasErrors;
		// The file's own folder, then the include folders of the options, hold its #include files.
		string converted = Dorbevo.Engine.ConvertCode(code, true, false, sourceFile, DorbevoSettings.GetOptionValue("Header Include Folders", ""), out hasErrors);
		// A refusal (the demo limit) leaves nothing: the file is not written and the notice is the error.
		if (converted.Length == 0 && _g823.Notice.Length > 0)
			throw new System.ComponentModel.WarningException(_g823.Notice);
		Directory.CreateDirectory(Path.GetDirectoryName(targetFile));
		File.WriteAllText(targetFile, converted, encoding);
		return encoding;
	}

	/// <summary>
	/// Opens the target folder of the last conversion (the status the links carry).
	/// </summary>
	internal static void OpenFolderFile(string fileStatus)
	{
		if (string.IsNullOrEmpty(fileStatus) || !Directory.Exists(fileStatus))
		{
			MessageBox.Show("The folder '" + fileStatus + "' was not found.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			return;
		}
		try
		{
			// Mono hands only programs to the shell: on Unix the folder goes to xdg-open.
			if (Environment.OSVersion.Platform == PlatformID.Unix)
				Process.Start("xdg-open", "\"" + fileStatus + "\"");
			else
				Process.Start(fileStatus);
		}
		catch (System.ComponentModel.Win32Exception ex)
		{
			MessageBox.Show("The folder '" + fileStatus + "' could not be opened: " + ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
		}
	}

	internal static string HistoryFile(string historyName)
	{
		return Path.Combine(DorbevoSettings.SettingsFolder, historyName);
	}

	/// <summary>
	/// The entries of the history file, oldest first.
	/// </summary>
	internal static List<string> ReadHistory(string historyName)
	{
		string path = HistoryFile(historyName);
		List<string> entries = new List<string>();
		if (File.Exists(path))
		{
			foreach (string line in File.ReadAllLines(path))
			{
				if (line.Trim().Length > 0)
					entries.Add(line);
			}
		}
		return entries;
	}

	/// <summary>
	/// Moves an entry that the history file already has to its end, or adds it there.
	/// </summary>
	internal static void FindTransferredItemsOrCreateNew(string entry, string historyName, Encoding encoding)
	{
		List<string> entries = ReadHistory(historyName);
		ListHelper.RemoveIfExist(ref entry, entries);
		entries.Add(entry);
		Directory.CreateDirectory(DorbevoSettings.SettingsFolder);
		File.WriteAllLines(HistoryFile(historyName), entries.ToArray(), encoding);
	}
}

/// <summary>
/// One folder history entry is a line "source|target|encoding".
/// </summary>
internal static class FolderConvertHistoryFile
{
	internal const char Separator = '|';

	/// <summary>
	/// Builds an entry. Folders are written with their trailing separators trimmed when trimFolders
	/// is set; the encoding is left out unless withEncoding is set; targetFirst swaps the folders.
	/// </summary>
	internal static string ParseHistoryListItem(string targetFolder, string sourceFolder, string encodingName, bool targetFirst, bool withEncoding, bool trimFolders)
	{
		if (trimFolders)
		{
			targetFolder = targetFolder.Trim().TrimEnd('\\', '/');
			sourceFolder = sourceFolder.Trim().TrimEnd('\\', '/');
		}
		string entry = targetFirst ? targetFolder + Separator + sourceFolder : sourceFolder + Separator + targetFolder;
		if (withEncoding)
			entry += Separator + encodingName;
		return entry;
	}

	/// <summary>
	/// Source and target folder of an entry built with targetFirst off.
	/// </summary>
	internal static string[] SplitEntry(string entry)
	{
		string[] parts = entry.Split(Separator);
		return new string[] { parts[0], parts.Length > 1 ? parts[1] : "", parts.Length > 2 ? parts[2] : "" };
	}
}

internal static class ListHelper
{
	/// <summary>
	/// Removes the entries equal to item (case ignored) from the list.
	/// </summary>
	internal static void RemoveIfExist(ref string item, List<string> list)
	{
		for (int i = list.Count - 1; i >= 0; i--)
		{
			if (string.Equals(list[i], item, StringComparison.OrdinalIgnoreCase))
			{
				list.RemoveAt(i);
			}
		}
	}
}
