using System;
using System.Collections.Generic;
using System.Windows.Forms;

/// <summary>
/// The recently used folders and the conversion histories of the project and folder tabs, kept
/// in the registry (RegistryStore) between runs.
/// </summary>
internal class RecentHistory
{
	private const string AppName = "Instant VB";
	private const string FolderSection = "Recent Folders";
	private const string ProjectHistory = "Recently Converted Projects";
	private const string FolderHistory = "Recently Converted Folders";
	private const int MaxEntries = 20;
	private const char FieldSeparator = '\u001f';

	private RecentHistory()
	{
	}

	private static string Get(string sName)
	{
		return RegistryStore.GetSetting(AppName, FolderSection, sName, "");
	}

	private static void Set(string sName, string sValue)
	{
		RegistryStore.SetSetting(AppName, FolderSection, sName, sValue);
	}

	internal static string RecentlyOpenedVBFolder { get { return Get("Snippet Files"); } set { Set("Snippet Files", value); } }
	internal static string RecentlyOpenedASPFolder { get { return Get("ASP.NET Files"); } set { Set("ASP.NET Files", value); } }
	internal static string SourceFolder { get { return Get("Source Folder"); } set { Set("Source Folder", value); } }
	internal static string TargetFolder { get { return Get("Target Folder"); } set { Set("Target Folder", value); } }

	/// <summary>
	/// Folder of the last saved snippet.
	/// </summary>
	internal static string SavedSnippetsFolder { get { return Get("Saved Snippets"); } set { Set("Saved Snippets", value); } }

	/// <summary>
	/// Folder the last unresolved assembly reference was found in.
	/// </summary>
	internal static string ReferencedAssembliesFolder { get { return Get("Referenced Assemblies"); } set { Set("Referenced Assemblies", value); } }

	/// <summary>
	/// The entries of a history, newest first: path and three counts each.
	/// </summary>
	private static List<string[]> ReadHistory(string sSection)
	{
		List<string[]> entries = new List<string[]>();
		for (int i = 0; i < MaxEntries; i++)
		{
			string sEntry = RegistryStore.GetSetting(AppName, sSection, i.ToString(), "");
			if (sEntry.Length == 0)
			{
				break;
			}
			string[] fields = sEntry.Split(FieldSeparator);
			Array.Resize(ref fields, 4);
			entries.Add(fields);
		}
		return entries;
	}

	private static void WriteHistory(string sSection, List<string[]> entries)
	{
		RegistryStore.DeleteSection(AppName, sSection);
		for (int i = 0; i < entries.Count && i < MaxEntries; i++)
		{
			RegistryStore.SetSetting(AppName, sSection, i.ToString(), string.Join(FieldSeparator.ToString(), entries[i]));
		}
	}

	/// <summary>
	/// Puts the path at the top of a history. Counts given as null keep those stored for it.
	/// </summary>
	private static void AddToHistory(string sSection, string sPath, string[] counts)
	{
		List<string[]> entries = ReadHistory(sSection);
		string[] entry = new string[] { sPath, "", "", "" };
		for (int i = 0; i < entries.Count; i++)
		{
			if (string.Equals(entries[i][0], sPath, StringComparison.OrdinalIgnoreCase))
			{
				entry = entries[i];
				entries.RemoveAt(i);
				break;
			}
		}
		if (counts != null)
		{
			Array.Copy(counts, 0, entry, 1, 3);
		}
		entries.Insert(0, entry);
		WriteHistory(sSection, entries);
	}

	private static void LoadHistory(string sSection, ListView list)
	{
		list.Items.Clear();
		foreach (string[] entry in ReadHistory(sSection))
		{
			list.Items.Add(new ListViewItem(new string[] { entry[0], entry[1] ?? "", entry[2] ?? "", entry[3] ?? "" }));
		}
	}

	internal static void AddRecentlyConvertedProjectToList(string sProjectFile)
	{
		AddToHistory(ProjectHistory, sProjectFile, null);
	}

	internal static void AddRecentlyConvertedProjectToList(string sProjectFile, int iNotes, int iWarnings, int iToDo)
	{
		AddToHistory(ProjectHistory, sProjectFile, new string[] { iNotes.ToString(), iWarnings.ToString(), iToDo.ToString() });
	}

	/// <summary>
	/// The row shows the folder's notes, warnings and to-do tasks, as the history's columns say;
	/// the file and line counts are not shown. (comment_tag.WarningCount counts the notes.)
	/// </summary>
	internal static void AddRecentlyConvertedFolderToList(string sFolder, int iFiles, int iLines, int iWarnings)
	{
		AddToHistory(FolderHistory, sFolder, new string[] { comment_tag.WarningCount.ToString(), iWarnings.ToString(), comment_tag.ToDoCount.ToString() });
	}

	internal static void LoadRecentlyConvertedListFromRegistry(ListView list)
	{
		LoadHistory(ProjectHistory, list);
	}

	internal static void LoadRecentlyConvertedFoldersFromRegistry(ListView list)
	{
		LoadHistory(FolderHistory, list);
	}

	/// <summary>
	/// Selects the newest entry of a history list, the quick link to the last conversion.
	/// </summary>
	internal static void LoadQuickLinksFromRegistry(ListView list)
	{
		list.SelectedItems.Clear();
		if (list.Items.Count > 0)
		{
			list.Items[0].Selected = true;
			list.Items[0].EnsureVisible();
		}
	}

	/// <summary>
	/// Removes a path from the histories.
	/// </summary>
	internal static void RemoveFromHistory(string sPath)
	{
		foreach (string sSection in new string[] { ProjectHistory, FolderHistory })
		{
			List<string[]> entries = ReadHistory(sSection);
			int iRemoved = entries.RemoveAll(entry => string.Equals(entry[0], sPath, StringComparison.OrdinalIgnoreCase));
			if (iRemoved > 0)
			{
				WriteHistory(sSection, entries);
			}
		}
	}
}

/// <summary>
/// Folders last used in the project boxes and the groups dialog.
/// </summary>
internal class RecentFolders
{
	private RecentFolders()
	{
	}

	internal static string CSharpProjectFolder
	{
		get { return RegistryStore.GetSetting("Instant VB", "Recent Folders", "C# Projects", ""); }
		set { RegistryStore.SetSetting("Instant VB", "Recent Folders", "C# Projects", value); }
	}

	internal static string VBProjectFolder
	{
		get { return RegistryStore.GetSetting("Instant VB", "Recent Folders", "VB Projects", ""); }
		set { RegistryStore.SetSetting("Instant VB", "Recent Folders", "VB Projects", value); }
	}
}

/// <summary>
/// The project being converted; its result goes into the project history.
/// </summary>
internal class ConversionSession
{
	internal static string SourceFolder = "";
	internal static string DestinationFolder = "";

	private ConversionSession()
	{
	}

	/// <summary>
	/// Where referenced assemblies that the project doesn't locate are looked for.
	/// </summary>
	internal static string ReferenceFolder
	{
		get { return RecentHistory.ReferencedAssembliesFolder; }
	}

	internal static void logProjectConversion(string sProjectFile, int iLines, int iWarnings, int iNotes)
	{
		RecentHistory.AddRecentlyConvertedProjectToList(sProjectFile, iNotes, iWarnings, comment_tag.ToDoCount);
	}
}

/// <summary>
/// Column widths of the two history lists: the path column takes what the count columns leave.
/// </summary>
internal class ProjectsLvi
{
	private const int CountColumnWidth = 70;

	private ProjectsLvi()
	{
	}

	private static void SetWidths(ListView list)
	{
		for (int i = 1; i < list.Columns.Count; i++)
		{
			list.Columns[i].Width = CountColumnWidth;
		}
		list.Columns[0].Width = Math.Max(CountColumnWidth, list.ClientSize.Width - CountColumnWidth * (list.Columns.Count - 1) - 4);
	}

	internal static void SetProjectColWidth(ListView list)
	{
		SetWidths(list);
	}

	internal static void SetRepColWidth(ListView list)
	{
		SetWidths(list);
	}
}
