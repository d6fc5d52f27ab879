/*
 * Four option panels for the Formatting tab. Each reads its stored setting in its constructor and
 * writes it back in SaveSettings, keeping booleans as lowercase true or false. OptionsLayout gives
 * each panel a group box that fills it, with rows 24 pixels apart. ctlSpacingOptions.IsSet also
 * serves the conversion, reading one spacing option together with its default.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// Placement of braces in the converted code (options window, Formatting tab).
/// </summary>
internal class ctlBraces : UserControl
{
	private RadioButton optNewLine = new RadioButton();
	private RadioButton optSameLine = new RadioButton();

	internal ctlBraces()
	{
		GroupBox group = OptionsLayout.Group(this, "Braces");
		optNewLine.Text = "Opening brace on a new line";
		optSameLine.Text = "Opening brace at the end of the line";
		OptionsLayout.Stack(group, optNewLine, optSameLine);
		// Only the stored text SameLine chooses the same-line style; any other value, or none,
		// gives a new line.
		bool sameLine = DorbevoSettings.GetOptionValue("Brace Style", "NewLine") == "SameLine";
		optSameLine.Checked = sameLine;
		// The two radio buttons share the group box and so act as one choice; both are set so that
		// exactly one starts checked.
		optNewLine.Checked = !sameLine;
	}

	internal void SaveSettings()
	{
		DorbevoSettings.SetOptionValue("Brace Style", optSameLine.Checked ? "SameLine" : "NewLine");
	}
}

/// <summary>
/// Indentation of the converted code: tabs or a number of spaces.
/// </summary>
internal class ctlIndentation : UserControl
{
	private RadioButton optTabs = new RadioButton();
	private RadioButton optSpaces = new RadioButton();
	private NumericUpDown numSize = new NumericUpDown();

	internal ctlIndentation()
	{
		GroupBox group = OptionsLayout.Group(this, "Indentation");
		optTabs.Text = "Tabs";
		optSpaces.Text = "Spaces:";
		OptionsLayout.Stack(group, optTabs, optSpaces);
		optSpaces.Width = 120;
		// The number box sits to the right of the Spaces button, on the same row.
		numSize.SetBounds(140, optSpaces.Top, 50, 20);
		numSize.Minimum = 1;
		numSize.Maximum = 16;
		group.Controls.Add(numSize);
		bool tabs = Convert.ToBoolean(DorbevoSettings.GetOptionValue("Indent With Tabs", "false"));
		optTabs.Checked = tabs;
		optSpaces.Checked = !tabs;
		int size;
		// NumericUpDown rejects a value outside 1 to 16, so a stored size that does not parse or
		// is out of range falls back to 4; a stored 20 shows 4.
		numSize.Value = int.TryParse(DorbevoSettings.GetOptionValue("Indent Size", "4"), out size) && size >= 1 && size <= 16 ? size : 4;
	}

	internal void SaveSettings()
	{
		// Stored in lowercase, matching the "false" default read in the constructor.
		DorbevoSettings.SetOptionValue("Indent With Tabs", optTabs.Checked.ToString().ToLower());
		// The size is kept even when tabs are chosen.
		DorbevoSettings.SetOptionValue("Indent Size", ((int)numSize.Value).ToString());
	}
}

/// <summary>
/// Spaces the converted code gets around keywords, operators and commas.
/// </summary>
internal class ctlSpacingOptions : UserControl
{
	/// <summary>
	/// Options, Texts and Defaults are parallel arrays: one index gives a setting name, its check
	/// box text and its default.
	/// </summary>
	private static readonly string[] Options = { "Space After Keywords", "Spaces Around Operators", "Space After Commas", "Space After Semicolons In For", "Space Before Call Parentheses" };
	private static readonly string[] Texts = { "Space after keywords (if, for, while ...)", "Spaces around binary operators", "Space after commas", "Space after semicolons in 'for' headers", "Space before parentheses of calls" };
	private static readonly bool[] Defaults = { true, true, true, true, false };
	private CheckBox[] boxes = new CheckBox[Options.Length];

	internal ctlSpacingOptions()
	{
		GroupBox group = OptionsLayout.Group(this, "Spacing");
		for (int i = 0; i < Options.Length; i++)
		{
			boxes[i] = new CheckBox();
			boxes[i].Text = Texts[i];
			boxes[i].Checked = IsSet(Options[i]);
		}
		OptionsLayout.Stack(group, boxes);
	}

	// The stored value of one spacing option, or its default: the conversion reads it here.
	internal static bool IsSet(string option)
	{
		// The option must be one of the Options names, because its index picks the default. For
		// example, Space Before Call Parentheses is index 4, so its default is false.
		return Convert.ToBoolean(DorbevoSettings.GetOptionValue(option, Defaults[Array.IndexOf(Options, option)].ToString().ToLower()));
	}

	internal void SaveSettings()
	{
		for (int i = 0; i < Options.Length; i++)
			DorbevoSettings.SetOptionValue(Options[i], boxes[i].Checked.ToString().ToLower());
	}
}

/// <summary>
/// What a Win32 MessageBox call becomes: the Windows Forms or the WPF message box.
/// </summary>
internal class ctlConversionOfWin32MessageBox : UserControl
{
	private RadioButton optWindowsForms = new RadioButton();
	private RadioButton optWpf = new RadioButton();

	internal ctlConversionOfWin32MessageBox()
	{
		GroupBox group = OptionsLayout.Group(this, "Conversion of Win32 MessageBox");
		optWindowsForms.Text = "Windows Forms";
		optWpf.Text = "WPF";
		// These two are placed side by side on one row rather than stacked.
		optWindowsForms.SetBounds(15, 19, 130, 18);
		optWpf.SetBounds(150, 19, 130, 18);
		group.Controls.Add(optWindowsForms);
		group.Controls.Add(optWpf);
		bool windowsForms = Convert.ToBoolean(DorbevoSettings.GetOptionValue("Use Windows Forms", "true"));
		optWindowsForms.Checked = windowsForms;
		optWpf.Checked = !windowsForms;
	}

	internal void SaveSettings()
	{
		DorbevoSettings.SetOptionValue("Use Windows Forms", optWindowsForms.Checked.ToString().ToLower());
	}
}

/// <summary>
/// Layout shared by the option controls: a group box filling the control, options one under
/// another.
/// </summary>
internal static class OptionsLayout
{
	internal static GroupBox Group(UserControl control, string text)
	{
		GroupBox group = new GroupBox();
		group.Text = text;
		group.Dock = DockStyle.Fill;
		// The group box fills the panel it is added to.
		control.Controls.Add(group);
		return group;
	}

	internal static void Stack(GroupBox group, params Control[] controls)
	{
		for (int i = 0; i < controls.Length; i++)
		{
			// Each control goes 24 pixels below the one before, starting at 20, so the third one
			// (i = 2) gets a top of 68.
			controls[i].SetBounds(15, 20 + i * 24, 260, 20);
			group.Controls.Add(controls[i]);
		}
	}
}
