/*
 * Lists the references that could not be resolved and lets the user pick a DLL for each one. A
 * pick that loads moves its item to the resolved list, and its path is stored in the settings. The
 * constructor fills the unresolved list, shows the form modally, and when the form closes copies
 * continueConversion into the caller's ref flag. BrowseForAssembly is reached from the "..."
 * button or a double-click on the unresolved list. Each item's Tag carries the reference's COM
 * flag through to the loader, and Form_Closing sets the flag that goes back to the caller.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// Dialog where the user picks a DLL for each unresolved reference; each pick is saved under the
/// project's path.
/// </summary>
internal class frmAssemblyResolution : Form
{
	/// <summary>
	/// The source path given to the constructor, used only to build the per-project settings key in
	/// BrowseForAssembly.
	/// </summary>
	private string projectPath;
	/// <summary>
	/// Starts true and is set again in Form_Closing before ShowDialog returns, so the constructor
	/// always reads the answer from the last close.
	/// </summary>
	private bool continueConversion = true;
	private ListView resolvedList;
	private ListView unresolvedList;
	private TextBox assemblyPathText;
	private Button assemblyPathButton;
	private Button closeButton;
	private Label instructionsLabel;
	private Label assemblyPathLabel;
	private ColumnHeader unresolvedColumn;
	private ColumnHeader resolvedColumn;
	private LinkLabel helpLink;
	private Container components;

	/// <summary>
	/// Shows modally. After it closes, shouldContinue holds the choice made in Form_Closing.
	/// </summary>
	internal frmAssemblyResolution(Form owner, string sourcePath, string projectName, List<AssemblyReferenceList.AssemblyReference> references, ref bool shouldContinue)
	{
		// Must run first: the list views are created here, and the loop below fills
		// unresolvedList.
		this.InitializeComponent();
		this.Text = this.Text + " in " + projectName;
		this.projectPath = sourcePath;
		foreach (AssemblyReferenceList.AssemblyReference reference in references)
		{
			ListViewItem item = new ListViewItem();
			// The display text falls back from Name to ProjectName; if both are empty, the item text
			// stays empty.
			if (reference.Name.Length > 0)
			{
				item.Text = reference.Name;
			}
			else if (reference.ProjectName.Length > 0)
			{
				item.Text = reference.ProjectName;
			}
			// BrowseForAssembly casts Tag to bool, so IsCom must be a bool.
			item.Tag = reference.IsCom;
			this.unresolvedList.Items.Add(item);
		}
		// A lone item is preselected so browsing works without clicking it first.
		if (this.unresolvedList.Items.Count == 1)
		{
			this.unresolvedList.Items[0].Selected = true;
		}
		// ShowDialog blocks until the form has closed, by which time Form_Closing has already set
		// continueConversion.
		this.ShowDialog(owner);
		shouldContinue = this.continueConversion;
	}

	protected override void Dispose(bool disposing)
	{
		if (disposing && components != null)
		{
			components.Dispose();
		}
		base.Dispose(disposing);
	}

	private void InitializeComponent()
	{
		ComponentResourceManager resources = new ComponentResourceManager(typeof(frmAssemblyResolution));
		this.resolvedList = new ListView();
		this.resolvedColumn = new ColumnHeader();
		this.unresolvedList = new ListView();
		this.unresolvedColumn = new ColumnHeader();
		this.assemblyPathText = new TextBox();
		this.assemblyPathLabel = new Label();
		this.assemblyPathButton = new Button();
		this.closeButton = new Button();
		this.instructionsLabel = new Label();
		this.helpLink = new LinkLabel();
		this.SuspendLayout();
		this.resolvedList.Anchor = (AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right);
		this.resolvedList.Columns.AddRange(new ColumnHeader[] { this.resolvedColumn });
		this.resolvedList.HeaderStyle = ColumnHeaderStyle.Nonclickable;
		this.resolvedList.Location = new Point(8, 197);
		this.resolvedList.MultiSelect = false;
		this.resolvedList.Name = "lsvResolved";
		this.resolvedList.Size = new Size(553, 106);
		this.resolvedList.TabIndex = 8;
		this.resolvedList.UseCompatibleStateImageBehavior = false;
		this.resolvedList.View = View.Details;
		this.resolvedColumn.Text = "Resolved Assembly References";
		this.resolvedColumn.Width = 545;
		this.unresolvedList.Anchor = (AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right);
		this.unresolvedList.Columns.AddRange(new ColumnHeader[] { this.unresolvedColumn });
		this.unresolvedList.HeaderStyle = ColumnHeaderStyle.Nonclickable;
		this.unresolvedList.HideSelection = false;
		this.unresolvedList.Location = new Point(8, 59);
		this.unresolvedList.MultiSelect = false;
		this.unresolvedList.Name = "lsvUnresolved";
		this.unresolvedList.Size = new Size(553, 103);
		this.unresolvedList.TabIndex = 3;
		this.unresolvedList.UseCompatibleStateImageBehavior = false;
		this.unresolvedList.View = View.Details;
		this.unresolvedList.DoubleClick += new EventHandler(this.UnresolvedList_DoubleClick);
		this.unresolvedColumn.Text = "Unresolved Assembly References";
		this.unresolvedColumn.Width = 545;
		this.assemblyPathText.Anchor = (AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right);
		this.assemblyPathText.Location = new Point(99, 169);
		this.assemblyPathText.Name = "txtAssemblyPath";
		this.assemblyPathText.ReadOnly = true;
		this.assemblyPathText.Size = new Size(435, 20);
		this.assemblyPathText.TabIndex = 5;
		this.assemblyPathLabel.Location = new Point(8, 173);
		this.assemblyPathLabel.Name = "lblAssemblyPath";
		this.assemblyPathLabel.Size = new Size(88, 16);
		this.assemblyPathLabel.TabIndex = 4;
		this.assemblyPathLabel.Text = "Assembly path:";
		this.assemblyPathButton.Anchor = AnchorStyles.Top | AnchorStyles.Right;
		this.assemblyPathButton.Font = new Font("Microsoft Sans Serif", 8.25f, FontStyle.Regular, GraphicsUnit.Point, 0);
		this.assemblyPathButton.Location = new Point(537, 167);
		this.assemblyPathButton.Name = "cmdAssemblyPath";
		this.assemblyPathButton.Size = new Size(24, 22);
		this.assemblyPathButton.TabIndex = 6;
		this.assemblyPathButton.Text = "...";
		this.assemblyPathButton.Click += new EventHandler(this.AssemblyPathButton_Click);
		this.closeButton.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
		this.closeButton.DialogResult = DialogResult.OK;
		this.closeButton.Location = new Point(486, 309);
		this.closeButton.Name = "cmdClose";
		this.closeButton.Size = new Size(75, 23);
		this.closeButton.TabIndex = 9;
		this.closeButton.Text = "Close";
		this.closeButton.Click += new EventHandler(this.CloseButton_Click);
		this.instructionsLabel.Font = new Font("Microsoft Sans Serif", 8.25f, FontStyle.Bold, GraphicsUnit.Point, 0);
		this.instructionsLabel.Location = new Point(8, 8);
		this.instructionsLabel.Name = "label4";
		this.instructionsLabel.Size = new Size(388, 48);
		this.instructionsLabel.TabIndex = 0;
		this.instructionsLabel.Text = resources.GetString("label4.Text");
		this.helpLink.Anchor = AnchorStyles.Top | AnchorStyles.Right;
		this.helpLink.Image = (Image)resources.GetObject("linkHelp.Image");
		this.helpLink.Location = new Point(548, 8);
		this.helpLink.Name = "linkHelp";
		this.helpLink.Size = new Size(16, 16);
		this.helpLink.TabIndex = 1;
		this.helpLink.Click += new EventHandler(this.HelpLink_Click);
		this.AutoScaleBaseSize = new Size(5, 13);
		this.CancelButton = this.closeButton;
		this.ClientSize = new Size(570, 339);
		this.Controls.Add(this.helpLink);
		this.Controls.Add(this.instructionsLabel);
		this.Controls.Add(this.closeButton);
		this.Controls.Add(this.assemblyPathButton);
		this.Controls.Add(this.assemblyPathLabel);
		this.Controls.Add(this.assemblyPathText);
		this.Controls.Add(this.resolvedList);
		this.Controls.Add(this.unresolvedList);
		this.MaximizeBox = false;
		this.MinimizeBox = false;
		this.Name = "frmAssemblyResolution";
		this.ShowInTaskbar = false;
		this.StartPosition = FormStartPosition.CenterScreen;
		this.Text = "Resolution of Assemblies Referenced";
		this.Closing += new CancelEventHandler(this.Form_Closing);
		this.ResumeLayout(false);
		this.PerformLayout();
	}

	private void CloseButton_Click(object sender, EventArgs e)
	{
		this.Close();
	}

	private void AssemblyPathButton_Click(object sender, EventArgs e)
	{
		this.BrowseForAssembly();
	}

	/// <summary>
	/// Runs on every way of closing, including Escape. With items still unresolved, answering No
	/// stops the conversion.
	/// </summary>
	private void Form_Closing(object sender, CancelEventArgs e)
	{
		// The event is never cancelled here (e.Cancel is left alone), so the dialog closes
		// whichever answer is given; the answer only decides whether the conversion goes on.
		if (this.unresolvedList.Items.Count > 0)
		{
			if (MessageBox.Show(this, "Some assemblies have not been resolved. Continue with the conversion anyway?", Application.ProductName, MessageBoxButtons.YesNo) == DialogResult.Yes)
			{
				this.continueConversion = true;
				return;
			}
			this.continueConversion = false;
			return;
		}
		else
		{
			// Every reference was resolved, so the dialog closes without asking.
			this.continueConversion = true;
		}
	}

	private void UnresolvedList_DoubleClick(object sender, EventArgs e)
	{
		this.BrowseForAssembly();
	}

	private void BrowseForAssembly()
	{
		// MultiSelect is off, so the count here is 0 or 1.
		if (this.unresolvedList.SelectedItems.Count != 1)
		{
			MessageBox.Show(this, "Select an unresolved assembly.", Application.ProductName);
			this.unresolvedList.Focus();
			return;
		}
		// The dialog accepts only an existing file; Cancel leaves both lists and the settings
		// unchanged.
		OpenFileDialog dialog = new OpenFileDialog();
		dialog.DefaultExt = ".dll";
		dialog.Filter = "Assemblies (*.dll)|*.dll";
		dialog.RestoreDirectory = true;
		dialog.Title = "Select the dll for the assembly: " + this.unresolvedList.SelectedItems[0].Text;
		dialog.CheckFileExists = true;
		dialog.CheckPathExists = true;
		dialog.AddExtension = true;
		if (dialog.ShowDialog(this) == DialogResult.OK)
		{
			try
			{
				// Every path below, including the catch, calls BusyCursor.Remove to pair with this Add.
				BusyCursor.Add();
				ListViewItem item = this.unresolvedList.SelectedItems[0];
				// A false result and an exception give the same outcome: the item stays unresolved
				// and the same message is shown.
				if (Conversion.ReferenceData.LoadAssembly(dialog.FileName, (bool)item.Tag))
				{
					this.assemblyPathText.Text = dialog.FileName;
					// The same ListViewItem object is moved, so it must leave unresolvedList
					// before it is added to resolvedList, because WinForms lets an item belong to
					// only one ListView.
					this.unresolvedList.Items.Remove(item);
					this.resolvedList.Items.Add(item);
					// Backslashes in the path become slashes, keeping it one segment:
					// "C:\Proj\App.csproj" gives "Resolved Assembly Files\C:/Proj/App.csproj".
					string settingsKey = "Resolved Assembly Files\\" + this.projectPath.Replace("\\", "/");
					// The value name is the item's display text and the value is the chosen path,
					// so picking a file again for the same reference overwrites the earlier entry.
					RegistryStore.SetSetting("Instant VB", settingsKey, item.Text, this.assemblyPathText.Text);
					System.IO.FileInfo fileInfo = new System.IO.FileInfo(dialog.FileName);
					RecentHistory.ReferencedAssembliesFolder = fileInfo.DirectoryName;
					BusyCursor.Remove();
					if (this.unresolvedList.Items.Count == 0)
					{
						MessageBox.Show(this, "All assemblies have been resolved.", Application.ProductName);
						// Double-clicking the list still calls BrowseForAssembly, which then asks
						// for a selection.
						this.assemblyPathButton.Enabled = false;
						return;
					}
				}
				else
				{
					BusyCursor.Remove();
					MessageBox.Show(this, "The file selected could not be loaded as an assembly.", Application.ProductName);
				}
				// Some references are still unresolved, so the browse button stays enabled for the
				// next pick.
				return;
			}
			catch
			{
				BusyCursor.Remove();
				MessageBox.Show(this, "The file selected could not be loaded as an assembly.", Application.ProductName);
			}
		}
	}

	private void HelpLink_Click(object sender, EventArgs e)
	{
		TextHelper.ShowHelpTopic("html\\hs100.htm");
	}
}
