/*
 * Lets the user manage named project groups and the C# project to VB folder pairs in each, working
 * on the ProjectGroups store. The constructor loads the group names and shows the form modally.
 * Only after the form closes does it call ProjectGroups.SaveAll, so all edits made while it was
 * open are written in one go. Each group action reads the combo box selection through
 * SelectedGroup, changes the store, then reloads the combo box or the project list. Changing the
 * selection reloads the list for the new group.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

class frmVBProjectGroups : System.Windows.Forms.Form
{
    private System.Windows.Forms.Label label2;
    private System.Windows.Forms.Button cmdClose;
    private System.Windows.Forms.ColumnHeader colCSharpProject;
    private System.Windows.Forms.ColumnHeader colVBFolder;
    private System.Windows.Forms.ComboBox cboGroups;
    private System.Windows.Forms.Label label1;
    private System.Windows.Forms.Button cmdAddProject;
    private System.Windows.Forms.ListView lsvProjects;
    private System.Windows.Forms.Button cmdDeleteProject;
    private System.Windows.Forms.Button cmdDeleteGroup;
    private System.Windows.Forms.Button cmdRenameGroup;
    private System.Windows.Forms.Button cmdAddGroup;
    private System.Windows.Forms.LinkLabel linkHelp;
    /// <summary>
    /// Required designer variable.
    /// </summary>
    private System.ComponentModel.Container components;

    internal frmVBProjectGroups(System.Windows.Forms.Form owner)
        : base()
    {
        InitializeComponent();
        LoadGroups();
        cboGroups.Focus();
        ShowDialog(owner);
        ProjectGroups.SaveAll();
    }

    /// <summary>
    /// Clean up any resources being used.
    /// </summary>
    protected override void Dispose(bool disposing)
    {
        if (disposing && components != null)
        {
            components.Dispose();
        }
        base.Dispose(disposing);
    }

    /// <summary>
    /// Required method for Designer support - do not modify
    /// the contents of this method with the code editor.
    /// </summary>
    private void InitializeComponent()
    {
        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmVBProjectGroups));
        label2 = new System.Windows.Forms.Label();
        lsvProjects = new System.Windows.Forms.ListView();
        colCSharpProject = new System.Windows.Forms.ColumnHeader();
        colVBFolder = new System.Windows.Forms.ColumnHeader();
        cmdClose = new System.Windows.Forms.Button();
        cmdAddProject = new System.Windows.Forms.Button();
        cmdDeleteProject = new System.Windows.Forms.Button();
        cboGroups = new System.Windows.Forms.ComboBox();
        label1 = new System.Windows.Forms.Label();
        cmdDeleteGroup = new System.Windows.Forms.Button();
        cmdRenameGroup = new System.Windows.Forms.Button();
        cmdAddGroup = new System.Windows.Forms.Button();
        linkHelp = new System.Windows.Forms.LinkLabel();
        SuspendLayout();
        // 
        // label2
        // 
        label2.Location = new System.Drawing.Point(8, 84);
        label2.Name = "label2";
        label2.Size = new System.Drawing.Size(196, 16);
        label2.TabIndex = 5;
        label2.Text = "Projects in &group:";
        // 
        // lsvProjects
        // 
        lsvProjects.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] { colCSharpProject, colVBFolder });
        lsvProjects.FullRowSelect = true;
        lsvProjects.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
        lsvProjects.Location = new System.Drawing.Point(8, 100);
        lsvProjects.MultiSelect = false;
        lsvProjects.Name = "lsvProjects";
        lsvProjects.Size = new System.Drawing.Size(492, 160);
        lsvProjects.Sorting = System.Windows.Forms.SortOrder.Ascending;
        lsvProjects.TabIndex = 6;
        lsvProjects.UseCompatibleStateImageBehavior = false;
        lsvProjects.View = System.Windows.Forms.View.Details;
        // 
        // colCSharpProject
        // 
        colCSharpProject.Text = "C# Project";
        colCSharpProject.Width = 242;
        // 
        // colVBFolder
        // 
        colVBFolder.Text = "Converted VB Project Folder";
        colVBFolder.Width = 246;
        // 
        // cmdClose
        // 
        cmdClose.DialogResult = System.Windows.Forms.DialogResult.OK;
        cmdClose.Location = new System.Drawing.Point(508, 236);
        cmdClose.Name = "cmdClose";
        cmdClose.Size = new System.Drawing.Size(84, 23);
        cmdClose.TabIndex = 9;
        cmdClose.Text = "Close";
        cmdClose.Click += new System.EventHandler(cmdClose_Click);
        // 
        // cmdAddProject
        // 
        cmdAddProject.Location = new System.Drawing.Point(508, 100);
        cmdAddProject.Name = "cmdAddProject";
        cmdAddProject.Size = new System.Drawing.Size(84, 23);
        cmdAddProject.TabIndex = 7;
        cmdAddProject.Text = "&Add Project";
        cmdAddProject.Click += new System.EventHandler(cmdAddProject_Click);
        // 
        // cmdDeleteProject
        // 
        cmdDeleteProject.Location = new System.Drawing.Point(508, 128);
        cmdDeleteProject.Name = "cmdDeleteProject";
        cmdDeleteProject.Size = new System.Drawing.Size(84, 23);
        cmdDeleteProject.TabIndex = 8;
        cmdDeleteProject.Text = "&Delete Project";
        cmdDeleteProject.Click += new System.EventHandler(cmdDeleteProject_Click);
        // 
        // cboGroups
        // 
        cboGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        cboGroups.Location = new System.Drawing.Point(8, 24);
        cboGroups.Name = "cboGroups";
        cboGroups.Size = new System.Drawing.Size(288, 21);
        cboGroups.Sorted = true;
        cboGroups.TabIndex = 1;
        cboGroups.SelectedIndexChanged += new System.EventHandler(cboGroups_SelectedIndexChanged);
        // 
        // label1
        // 
        label1.Location = new System.Drawing.Point(8, 8);
        label1.Name = "label1";
        label1.Size = new System.Drawing.Size(196, 16);
        label1.TabIndex = 0;
        label1.Text = "&Project groups:";
        // 
        // cmdDeleteGroup
        // 
        cmdDeleteGroup.Location = new System.Drawing.Point(104, 52);
        cmdDeleteGroup.Name = "cmdDeleteGroup";
        cmdDeleteGroup.Size = new System.Drawing.Size(88, 23);
        cmdDeleteGroup.TabIndex = 3;
        cmdDeleteGroup.Text = "Delete Group";
        cmdDeleteGroup.Click += new System.EventHandler(cmdDeleteGroup_Click);
        // 
        // cmdRenameGroup
        // 
        cmdRenameGroup.Location = new System.Drawing.Point(200, 52);
        cmdRenameGroup.Name = "cmdRenameGroup";
        cmdRenameGroup.Size = new System.Drawing.Size(96, 23);
        cmdRenameGroup.TabIndex = 4;
        cmdRenameGroup.Text = "Rename Group";
        cmdRenameGroup.Click += new System.EventHandler(cmdRenameGroup_Click);
        // 
        // cmdAddGroup
        // 
        cmdAddGroup.Location = new System.Drawing.Point(8, 52);
        cmdAddGroup.Name = "cmdAddGroup";
        cmdAddGroup.Size = new System.Drawing.Size(88, 23);
        cmdAddGroup.TabIndex = 2;
        cmdAddGroup.Text = "Add Group";
        cmdAddGroup.Click += new System.EventHandler(cmdAddGroup_Click);
        // 
        // linkHelp
        // 
        linkHelp.Image = (System.Drawing.Image)resources.GetObject("linkHelp.Image");
        linkHelp.Location = new System.Drawing.Point(576, 8);
        linkHelp.Name = "linkHelp";
        linkHelp.Size = new System.Drawing.Size(16, 16);
        linkHelp.TabIndex = 27;
        linkHelp.Click += new System.EventHandler(linkHelp_Click);
        // 
        // frmVBProjectGroups
        // 
        AutoScaleBaseSize = new System.Drawing.Size(5, 13);
        CancelButton = cmdClose;
        ClientSize = new System.Drawing.Size(598, 268);
        Controls.Add(linkHelp);
        Controls.Add(cmdAddGroup);
        Controls.Add(cmdRenameGroup);
        Controls.Add(cmdDeleteGroup);
        Controls.Add(label1);
        Controls.Add(cboGroups);
        Controls.Add(cmdDeleteProject);
        Controls.Add(cmdAddProject);
        Controls.Add(cmdClose);
        Controls.Add(label2);
        Controls.Add(lsvProjects);
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
        MaximizeBox = false;
        MinimizeBox = false;
        Name = "frmVBProjectGroups";
        ShowInTaskbar = false;
        StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
        Text = "Project Conversion Groups";
        ResumeLayout(false);
    }

    private void cmdClose_Click(object sender, System.EventArgs e)
    {
        Close();
    }

    private void cmdAddProject_Click(object sender, System.EventArgs e)
    {
        string groupName = SelectedGroup;
        if (groupName.Length == 0)
        {
            PromptForGroup();
            return;
        }
        // The project is stored and the list reloaded only when the dialog reports it was added.
        // The dialog's own checks have already rejected a project that is duplicated in this
        // group.
        frmVBAddProjectToGroup addProjectForm = new frmVBAddProjectToGroup(this, groupName, out bool added, out string csharpProjectFile, out string vbFolder);
        if (added)
        {
            ProjectGroups.AddProjectToGroup(groupName, csharpProjectFile, vbFolder);
            LoadGroupProjects();
        }
    }

    private void LoadGroups()
    {
        cboGroups.Items.Clear();
        // Rebuilding the combo box drops the current selection, so callers clear or reload the
        // project list themselves.
        foreach (object group in ProjectGroups.SavedGroups)
        {
            cboGroups.Items.Add(group.ToString());
        }
    }

    /// <summary>
    /// An empty string means no group is selected. Every project and group handler except Add Group
    /// checks for it first and prompts instead.
    /// </summary>
    private string SelectedGroup
    {
        get
        {
            if (cboGroups.SelectedIndex > -1)
            {
                return cboGroups.SelectedItem.ToString().Trim();
            }
            return "";
        }
    }

    private void cboGroups_SelectedIndexChanged(object sender, System.EventArgs e)
    {
        LoadGroupProjects();
    }

    private void LoadGroupProjects()
    {
        lsvProjects.Items.Clear();
        string groupName = SelectedGroup;
        // The result carries two lists read by the same index, so C# file i pairs with VB folder i
        // to make one two-column row.
        ProjectGroups.ProjectPaths paths = ProjectGroups.GroupProjects(groupName);
        for (int i = 0; i < paths.oCSharpProjectFiles.Count; i++)
        {
            string[] columns = new string[] { paths.oCSharpProjectFiles[i], paths.oVBFolders[i] };
            System.Windows.Forms.ListViewItem item = new System.Windows.Forms.ListViewItem(columns);
            lsvProjects.Items.Add(item);
        }
    }

    private void PromptForGroup()
    {
        MessageBox.Show(this, "Select a group.", Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
        cboGroups.Focus();
    }

    private void cmdDeleteGroup_Click(object sender, System.EventArgs e)
    {
        string groupName = SelectedGroup;
        if (groupName.Length == 0)
        {
            PromptForGroup();
            return;
        }
        // The loaded list view stands for the group's contents, so a non-empty list asks for
        // confirmation first; answering No leaves everything as it is.
        int projectCount = lsvProjects.Items.Count;
        if (projectCount > 0)
        {
            if (MessageBox.Show(this, "There are projects in the " + groupName + " group. Are you sure you want to delete this group?", Application.ProductName, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Exclamation) == System.Windows.Forms.DialogResult.Yes)
            {
                ProjectGroups.DeleteGroup(groupName);
                lsvProjects.Items.Clear();
            }
            else
            {
                return;
            }
        }
        else
        {
            ProjectGroups.DeleteGroup(groupName);
        }
        // After a deletion the group list is rebuilt, which leaves nothing selected.
        LoadGroups();
    }

    private void cmdDeleteProject_Click(object sender, System.EventArgs e)
    {
        string groupName = SelectedGroup;
        if (groupName.Length == 0)
        {
            PromptForGroup();
            return;
        }
        if (lsvProjects.Items.Count == 0)
        {
            MessageBox.Show(this, "There are no projects to delete.", Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
            lsvProjects.Focus();
            return;
        }
        if (lsvProjects.SelectedItems.Count == 0)
        {
            MessageBox.Show(this, "Select a project to delete.", Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
            lsvProjects.Focus();
            return;
        }
        // The list allows only one selection. The C# file in the first column identifies the
        // project to remove from the store, and that row is removed from the list directly rather
        // than by reloading it.
        if (lsvProjects.SelectedItems.Count == 1)
        {
            string csharpProjectFile = lsvProjects.SelectedItems[0].Text;
            ProjectGroups.DeleteProjectFromGroup(groupName, csharpProjectFile);
            lsvProjects.Items.RemoveAt(lsvProjects.SelectedIndices[0]);
        }
    }

    private void cmdRenameGroup_Click(object sender, System.EventArgs e)
    {
        string groupName = SelectedGroup;
        if (groupName.Length == 0)
        {
            PromptForGroup();
            return;
        }
        frmGroupName groupNameForm = new frmGroupName(this, out bool accepted, groupName, out string newGroupName);
        // An unchanged name is ignored. Otherwise the store is renamed and the list is emptied,
        // because reloading the groups clears the selection.
        if (accepted && newGroupName != groupName)
        {
            ProjectGroups.RenameGroup(groupName, newGroupName);
            lsvProjects.Items.Clear();
            LoadGroups();
        }
    }

    private void cmdAddGroup_Click(object sender, System.EventArgs e)
    {
        frmGroupName groupNameForm = new frmGroupName(this, out bool accepted, "", out string newGroupName);
        if (accepted)
        {
            // The new group is added but not selected, so the project list is emptied to match.
            ProjectGroups.AddGroup(newGroupName);
            lsvProjects.Items.Clear();
            LoadGroups();
        }
    }

    private void linkHelp_Click(object sender, System.EventArgs e)
    {
        TextHelper.ShowHelpTopic("html\\hs110.htm");
    }
}
