/*
 * Fills a list view from the folder history file. When a row is activated, its two folders are
 * copied into the browse control given by SetTargetForm. SetTargetForm must be called before any
 * row is activated, since activation writes to the browse control it stores.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

/// <summary>
/// The folders converted before, newest first; picking one fills the source and target folders.
/// </summary>
internal class ctlFolderHistoryList : UserControl
{
	private ListView list = new ListView();
	private frmMain targetForm;
	private ctlBrowseConvertProgress browse;

	internal ctlFolderHistoryList()
	{
		Size = new System.Drawing.Size(725, 221);
		Label caption = new Label();
		caption.Text = "Folder history (double-click to use):";
		caption.SetBounds(0, 0, 300, 18);
		list.SetBounds(0, 20, Width, Height - 20);
		list.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
		list.Name = "lstFolderHistory";
		list.View = View.Details;
		list.FullRowSelect = true;
		list.HideSelection = false;
		list.MultiSelect = false;
		list.Columns.Add("Source folder", 340);
		list.Columns.Add("Target folder", 340);
		list.ItemActivate += delegate { UseSelectedEntry(); };
		Controls.Add(list);
		Controls.Add(caption);
	}

	internal void SetTargetForm(frmMain form, ctlBrowseConvertProgress browseControl)
	{
		targetForm = form;
		browse = browseControl;
		RefreshFolderHistoryList();
	}

	/// <summary>
	/// Reads the history file again.
	/// </summary>
	internal void RefreshFolderHistoryList()
	{
		// BeginUpdate holds off repainting while every row is rebuilt.
		list.BeginUpdate();
		list.Items.Clear();
		// Entries are walked from last to first, so the last entry read becomes the top row.
		List<string> entries = FolderConvert.ReadHistory(FolderConvert.HistoryName);
		for (int i = entries.Count - 1; i >= 0; i--)
		{
			// Each entry is split into source and target, which fill the two columns.
			string[] parts = FolderConvertHistoryFile.SplitEntry(entries[i]);
			list.Items.Add(new ListViewItem(new string[] { parts[0], parts[1] }));
		}
		list.EndUpdate();
	}

	private void UseSelectedEntry()
	{
		// With no row selected there is nothing to copy.
		if (list.SelectedItems.Count == 0)
			return;
		browse.SourceFolder = list.SelectedItems[0].SubItems[0].Text;
		browse.TargetFolder = list.SelectedItems[0].SubItems[1].Text;
	}
}
