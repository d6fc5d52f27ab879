/*
 * Options panels for four replacement tables, plus the code that applies the string replacements.
 * Three of the tables keep their rows through ReplacementGrid, which stores each row as a line of
 * tab-separated cells. The header folders are kept one per line. ctlCustomStringReplacements.Apply
 * reads the saved string replacements again on every call and runs the active ones for one timing
 * over the code. Matches inside comments or literals are left alone unless a row allows them.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Text.RegularExpressions;
using System.Windows.Forms;

/// <summary>
/// Replacements of global C++ functions by C# code (options window).
/// </summary>
internal class ctlCPlusFunctionReplacements : UserControl
{
	private const string Setting = "Function Replacements";
	private DataGridView grid = ReplacementGrid.Create("C++ function", "C# replacement");

	internal ctlCPlusFunctionReplacements()
	{
		Controls.Add(grid);
	}

	internal void Initialize(Form form)
	{
		ReplacementGrid.Load(grid, Setting);
	}

	internal void SaveSettings()
	{
		ReplacementGrid.Save(grid, Setting);
	}

	/// <summary>
	/// Ends an edit left open in the grid.
	/// </summary>
	internal void Cleanup()
	{
		grid.EndEdit();
	}
}

/// <summary>
/// Replacements of C++ types and members by C# ones (options window).
/// </summary>
internal class ctlTypeAndMemberReplacements : UserControl
{
	private const string Setting = "Type And Member Replacements";
	private DataGridView grid = ReplacementGrid.Create("C++ type or member", "C# replacement");

	internal ctlTypeAndMemberReplacements()
	{
		Controls.Add(grid);
	}

	internal void LoadSettings(Form form)
	{
		ReplacementGrid.Load(grid, Setting);
	}

	internal void SaveSettings()
	{
		// Ends an open cell edit first, so a value still being typed is saved too.
		grid.EndEdit();
		ReplacementGrid.Save(grid, Setting);
	}
}

/// <summary>
/// Folders searched for the header files that #include names (options window).
/// </summary>
internal class ctlHeaderFileOptions : UserControl
{
	private const string Setting = "Header Include Folders";
	private TextBox txtFolders = new TextBox();

	internal ctlHeaderFileOptions()
	{
		Label caption = new Label();
		caption.Text = "Folders searched for #include files (one a line):";
		caption.Dock = DockStyle.Top;
		txtFolders.Multiline = true;
		txtFolders.ScrollBars = ScrollBars.Both;
		txtFolders.WordWrap = false;
		txtFolders.Dock = DockStyle.Fill;
		Controls.Add(txtFolders);
		Controls.Add(caption);
	}

	internal void Initialize(Form form)
	{
		// Folders are stored separated by line feeds; the box shows them one per line.
		txtFolders.Text = DorbevoSettings.GetOptionValue(Setting, "").Replace("\n", Environment.NewLine);
	}

	internal void SaveSettings()
	{
		List<string> folders = new List<string>();
		foreach (string line in txtFolders.Lines)
		{
			// Lines are trimmed and blank ones dropped, so stray spaces and empty lines are not
			// stored.
			if (line.Trim().Length > 0)
				folders.Add(line.Trim());
		}
		DorbevoSettings.SetOptionValue(Setting, string.Join("\n", folders.ToArray()));
	}
}

/// <summary>
/// Find/replace pairs applied to the code, with the columns of ColumnName (options window).
/// </summary>
internal class ctlCustomStringReplacements : UserControl
{
	private const string Setting = "String Replacements";
	private DataGridView grid = new DataGridView();

	internal ctlCustomStringReplacements()
	{
		grid.Dock = DockStyle.Fill;
		grid.Name = "grdStringReplacements";
		grid.AllowUserToAddRows = true;
		// Columns are added in Enum.GetValues order, which sorts by value. The later
		// Cells[(int)ColumnName...] lookups find a column by that position.
		foreach (ColumnName column in Enum.GetValues(typeof(ColumnName)))
		{
			DataGridViewColumn gridColumn;
			// The header is the member name without Column, so FindTextColumn gives FindText.
			string header = column.ToString().Replace("Column", "");
			if (column == ColumnName.FindTextColumn || column == ColumnName.ReplacementTextColumn)
				gridColumn = new DataGridViewTextBoxColumn();
			else if (column == ColumnName.TimingColumn)
			{
				DataGridViewComboBoxColumn timing = new DataGridViewComboBoxColumn();
				timing.Items.AddRange("Before", "After");
				gridColumn = timing;
				header = "Before/After Conversion";
			}
			else
				gridColumn = new DataGridViewCheckBoxColumn();
			gridColumn.Name = column.ToString();
			gridColumn.HeaderText = header;
			grid.Columns.Add(gridColumn);
		}
		Controls.Add(grid);
	}

	internal void LoadSettings()
	{
		grid.Rows.Clear();
		foreach (string[] cells in ReplacementGrid.ReadRows(Setting))
		{
			object[] values = new object[grid.Columns.Count];
			for (int i = 0; i < values.Length && i < cells.Length; i++)
				values[i] = grid.Columns[i] is DataGridViewCheckBoxColumn ? (object)(cells[i] == "true") : cells[i];
			grid.Rows.Add(values);
		}
	}

	/// <summary>
	/// Each active entry needs a find text, and a regular expression entry one that parses.
	/// When all entries are valid they are kept; otherwise the first fault is shown and false
	/// returned.
	/// </summary>
	internal bool ValidateEntries()
	{
		// Commits an edit in progress so that its value is checked and saved.
		grid.EndEdit();
		foreach (DataGridViewRow row in grid.Rows)
		{
			// The blank row for new entries and every inactive row are skipped.
			if (row.IsNewRow || !IsChecked(row, ColumnName.ActiveColumn))
				continue;
			// Convert.ToString turns an empty cell into an empty string, so such a row fails the
			// find-text check.
			string find = Convert.ToString(row.Cells[(int)ColumnName.FindTextColumn].Value);
			string fault = null;
			if (find.Length == 0)
				fault = "An active string replacement has no find text.";
			else if (IsChecked(row, ColumnName.RegexColumn))
			{
				try
				{
					// The Regex constructor throws ArgumentException for a pattern that does not
					// parse; the object is built only to test that.
					new Regex(find);
				}
				catch (ArgumentException ex)
				{
					fault = "'" + find + "' is not a valid regular expression: " + ex.Message;
				}
			}
			if (fault != null)
			{
				// Moves the grid to the faulty row's find cell before the message is shown.
				grid.CurrentCell = row.Cells[(int)ColumnName.FindTextColumn];
				MessageBox.Show(fault, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				return false;
			}
		}
		// Nothing is saved unless every active row passes.
		ReplacementGrid.Save(grid, Setting);
		return true;
	}

	internal void Cleanup()
	{
		grid.EndEdit();
	}

	/// <summary>
	/// The active replacements saved for the timing ("Before" or "After" the conversion; a row
	/// with none is done before), applied to the code in the order of the rows.
	/// </summary>
	internal static string Apply(string code, string timing)
	{
		foreach (string[] cells in ReplacementGrid.ReadRows(Setting))
		{
			// Skips short rows, inactive rows, rows with no find text and rows for the other
			// timing. The timing test only asks "is it After": with timing Before, rows marked
			// Before or left blank run and After rows are skipped.
			if (cells.Length < 9 || cells[(int)ColumnName.ActiveColumn] != "true" || cells[(int)ColumnName.FindTextColumn].Length == 0 || (cells[(int)ColumnName.TimingColumn] == "After") != (timing == "After"))
				continue;
			bool regex = cells[(int)ColumnName.RegexColumn] == "true";
			// Plain text is escaped so that its characters match literally; a+b becomes a\+b.
			string pattern = regex ? cells[(int)ColumnName.FindTextColumn] : Regex.Escape(cells[(int)ColumnName.FindTextColumn]);
			if (cells[(int)ColumnName.MatchWholeWordColumn] == "true")
				pattern = @"(?<!\w)(?:" + pattern + @")(?!\w)";
			// Multiline makes ^ and $ work per line; without Match case the search ignores case.
			RegexOptions options = cells[(int)ColumnName.MatchCaseColumn] == "true" ? RegexOptions.Multiline : RegexOptions.Multiline | RegexOptions.IgnoreCase;
			// Each character of the code: 0 code, 1 comment, 2 string or character literal.
			byte[] kinds = new byte[code.Length + 1];
			for (int i = 0; i < code.Length; i++)
			{
				int end;
				if (code[i] == '/' && i + 1 < code.Length && code[i + 1] == '/')
					end = code.IndexOf('\n', i) - 1;
				else if (code[i] == '/' && i + 1 < code.Length && code[i + 1] == '*')
					end = code.IndexOf("*/", i + 2) < 0 ? -1 : code.IndexOf("*/", i + 2) + 1;
				else if (code[i] == '"' || code[i] == '\'')
					for (end = i + 1; end < code.Length && code[end] != code[i] && code[end] != '\n'; end++)
						end += code[end] == '\\' ? 1 : 0;
				else
					continue;
				end = end < 0 ? code.Length - 1 : Math.Min(end, code.Length - 1);
				// Marks the span with 1 for a comment or 2 for a literal, and leaves i one past
				// the span.
				for (byte kind = (byte)(code[i] == '/' ? 1 : 2); i <= end; i++)
					kinds[i] = kind;
				// The outer i++ then lands on the first character after the span. For example, in
				// a "x" b the quote at 2 marks 2 to 4, and scanning goes on at 5.
				i--;
			}
			string replacement = cells[(int)ColumnName.ReplacementTextColumn];
			// A match that starts in a comment or literal is kept as it is unless its row allows
			// that place. Otherwise, regex rows expand the replacement through match.Result, so $1
			// inserts a group, and plain rows insert the text unchanged.
			code = Regex.Replace(code, pattern, match => kinds[match.Index] == 1 && cells[(int)ColumnName.MatchInCommentsColumn] != "true" ||
				kinds[match.Index] == 2 && cells[(int)ColumnName.MatchInStringLiteralsColumn] != "true" ? match.Value : regex ? match.Result(replacement) : replacement, options);
		}
		return code;
	}

	private static bool IsChecked(DataGridViewRow row, ColumnName column)
	{
		// Only a true bool counts; an empty cell is unchecked.
		object value = row.Cells[(int)column].Value;
		return value is bool && (bool)value;
	}
}

/// <summary>
/// The replacement tables of the options window: grid rows kept in the settings store as
/// lines of tab-separated cells.
/// </summary>
internal static class ReplacementGrid
{
	internal static DataGridView Create(string findHeader, string replaceHeader)
	{
		DataGridView grid = new DataGridView();
		grid.Dock = DockStyle.Fill;
		grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill;
		grid.Columns.Add("Find", findHeader);
		grid.Columns.Add("Replace", replaceHeader);
		return grid;
	}

	internal static List<string[]> ReadRows(string setting)
	{
		List<string[]> rows = new List<string[]>();
		// An empty setting splits into one empty line, which is skipped, so the result is an empty
		// list.
		foreach (string line in DorbevoSettings.GetOptionValue(setting, "").Split('\n'))
		{
			if (line.Length > 0)
				rows.Add(line.Split('\t'));
		}
		return rows;
	}

	internal static void Load(DataGridView grid, string setting)
	{
		grid.Rows.Clear();
		foreach (string[] cells in ReadRows(setting))
			grid.Rows.Add(cells);
	}

	internal static void Save(DataGridView grid, string setting)
	{
		List<string> lines = new List<string>();
		foreach (DataGridViewRow row in grid.Rows)
		{
			if (row.IsNewRow)
				continue;
			string[] cells = new string[row.Cells.Count];
			for (int i = 0; i < cells.Length; i++)
			{
				object value = row.Cells[i].Value;
				// Bools become true or false. Other values, with null read as an empty string,
				// have tabs and line feeds turned into spaces so they cannot split a cell or a
				// row.
				cells[i] = value is bool ? value.ToString().ToLower() : Convert.ToString(value).Replace("\t", " ").Replace("\n", " ");
			}
			// A row whose cells are all empty or false is not stored.
			if (string.Join("", cells).Replace("false", "").Length > 0)
				lines.Add(string.Join("\t", cells));
		}
		DorbevoSettings.SetOptionValue(setting, string.Join("\n", lines.ToArray()));
	}
}
