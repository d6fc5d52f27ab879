/*
 * DrawMenu builds a menu bar and a toolbar, and each command only raises one of the events.
 * Several commands share an event: Convert from the Edit menu, from F5 and from the toolbar button
 * all raise MainConvert. DrawMenu must run before SetConvertText or SetCopyEnabled, because the
 * items those change are created there. SamplesMenu stays empty here and is filled by the snippet
 * converter.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// The main window's menu and toolbar; each command raises its event.
/// </summary>
internal class ctlMenuAndToolbar : UserControl
{
	internal event MenuAndToolbarEvent MainHelpAbout;
	internal event MenuAndToolbarEvent MainCopy;
	internal event MenuAndToolbarEvent MainConvertFolder;
	internal event MenuAndToolbarEvent MainConvertSnippetOrFile;
	internal event MenuAndToolbarEvent MainConvert;
	internal event MenuAndToolbarEvent MainExit;
	internal event MenuAndToolbarEvent MainHelp;
	internal event MenuAndToolbarEvent MainHelpTopic;
	internal event MenuAndToolbarEvent MainHelpUpdate;
	internal event MenuAndToolbarEvent OpenSettingsBackupFile;
	internal event MenuAndToolbarEvent MainConvertFolderAndShowReport;
	internal event MenuAndToolbarEvent MainShowOptions;

	private MenuStrip menuStrip;
	private ToolStrip toolStrip;
	private ToolStripMenuItem copyMenuItem;
	private ToolStripMenuItem convertMenuItem;
	private ToolStripButton convertButton;
	private ToolStripButton copyButton;

	/// <summary>
	/// The Samples menu; the snippet converter fills it.
	/// </summary>
	internal ToolStripMenuItem SamplesMenu;

	/// <summary>
	/// Builds the menus and the toolbar.
	/// </summary>
	internal void DrawMenu()
	{
		menuStrip = new MenuStrip();
		toolStrip = new ToolStrip();
		toolStrip.GripStyle = ToolStripGripStyle.Hidden;

		ToolStripMenuItem file = new ToolStripMenuItem("&File");
		file.DropDownItems.Add(Item("Convert &Folder", Keys.None, delegate { Raise(MainConvertFolder); }));
		file.DropDownItems.Add(Item("Convert Folder and Show &Report", Keys.None, delegate { Raise(MainConvertFolderAndShowReport); }));
		file.DropDownItems.Add(Item("Convert &Snippet or File", Keys.None, delegate { Raise(MainConvertSnippetOrFile); }));
		file.DropDownItems.Add(new ToolStripSeparator());
		file.DropDownItems.Add(Item("Open Settings &Backup File...", Keys.None, delegate { Raise(OpenSettingsBackupFile); }));
		file.DropDownItems.Add(new ToolStripSeparator());
		file.DropDownItems.Add(Item("E&xit", Keys.None, delegate { Raise(MainExit); }));

		ToolStripMenuItem edit = new ToolStripMenuItem("&Edit");
		// F5 is the shortcut for Convert; the toolbar button below raises the same event.
		convertMenuItem = Item("&Convert", Keys.F5, delegate { Raise(MainConvert); });
		copyMenuItem = Item("C&opy", Keys.None, delegate { Raise(MainCopy); });
		edit.DropDownItems.Add(convertMenuItem);
		edit.DropDownItems.Add(copyMenuItem);

		// Left empty here; samples are added to it from outside.
		SamplesMenu = new ToolStripMenuItem("&Samples");

		ToolStripMenuItem tools = new ToolStripMenuItem("&Tools");
		tools.DropDownItems.Add(Item("&Options...", Keys.None, delegate { Raise(MainShowOptions); }));

		ToolStripMenuItem help = new ToolStripMenuItem("&Help");
		help.DropDownItems.Add(Item("&Contents", Keys.None, delegate { Raise(MainHelp); }));
		// F1 opens help on the current window, as the toolbar Help button does.
		help.DropDownItems.Add(Item("Help on This &Window", Keys.F1, delegate { Raise(MainHelpTopic); }));
		help.DropDownItems.Add(Item("Check for &Updates", Keys.None, delegate { Raise(MainHelpUpdate); }));
		help.DropDownItems.Add(new ToolStripSeparator());
		help.DropDownItems.Add(Item("&About", Keys.None, delegate { Raise(MainHelpAbout); }));

		menuStrip.Items.AddRange(new ToolStripItem[] { file, edit, SamplesMenu, tools, help });

		convertButton = new ToolStripButton("Convert", null, delegate { Raise(MainConvert); });
		copyButton = new ToolStripButton("Copy", null, delegate { Raise(MainCopy); });
		toolStrip.Items.Add(convertButton);
		toolStrip.Items.Add(copyButton);
		toolStrip.Items.Add(new ToolStripSeparator());
		toolStrip.Items.Add(new ToolStripButton("Options", null, delegate { Raise(MainShowOptions); }));
		toolStrip.Items.Add(new ToolStripButton("Help", null, delegate { Raise(MainHelpTopic); }));

		// Both strips take the control's font so that they match their surroundings.
		menuStrip.Font = toolStrip.Font = Font;
		// Menu and toolbar share the control's height.
		menuStrip.AutoSize = toolStrip.AutoSize = false;
		// On odd heights the menu gets the smaller half: a height of 51 gives a menu of 25 and a
		// toolbar of 26.
		menuStrip.Height = Height / 2;
		toolStrip.Height = Height - menuStrip.Height;
		toolStrip.Dock = DockStyle.Top;
		menuStrip.Dock = DockStyle.Top;
		// With both docked at the top, the control added last is docked first, so the menu lies
		// above the toolbar.
		Controls.Add(toolStrip);
		Controls.Add(menuStrip);
	}

	/// <summary>
	/// Text of the Convert command for the tab shown.
	/// </summary>
	internal void SetConvertText(string text)
	{
		convertMenuItem.Text = text;
		// An ampersand only marks the access key in menu text, so it is dropped from the tool tip:
		// &Convert becomes Convert.
		convertButton.ToolTipText = text.Replace("&", "");
	}

	internal void SetCopyEnabled(bool enabled)
	{
		copyMenuItem.Enabled = enabled;
		copyButton.Enabled = enabled;
	}

	private static ToolStripMenuItem Item(string text, Keys shortcut, EventHandler click)
	{
		ToolStripMenuItem item = new ToolStripMenuItem(text, null, click);
		// Keys.None means no shortcut, so ShortcutKeys is left unset.
		if (shortcut != Keys.None)
			item.ShortcutKeys = shortcut;
		return item;
	}

	private static void Raise(MenuAndToolbarEvent handler)
	{
		// An event with no subscriber is null, so a command nobody handles does nothing.
		if (handler != null)
			handler();
	}
}
