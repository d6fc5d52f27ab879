/*
 * Collects a C# project file and a target folder for its VB conversion, to be added to a named
 * project group. The constructor shows the form modally and, once it closes, copies the accepted
 * paths into its out parameters, or empty strings if OK never succeeded. Only cmdOK_Click sets
 * okClicked and the stored paths. It first checks that a file was given, is not already in the
 * group and exists, and that the VB folder was given, exists or can be created, and differs from
 * the project's own folder. The two browse buttons seed their dialogs from the text boxes, then
 * the wizard defaults, then the recent folders, and they record what the user picks.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.IO;

class frmVBAddProjectToGroup : System.Windows.Forms.Form
{
    /// <summary>
    /// Set only after every check in cmdOK_Click passes; closing the form any other way leaves it
    /// false.
    /// </summary>
    private bool okClicked = false;
    /// <summary>
    /// The group the project is being added to, used for the duplicate check.
    /// </summary>
    private string groupName = "";
    private string csharpProjectFile = "";
    private string vbProjectFolder = "";

    private System.Windows.Forms.Button cmdCancel;
    private System.Windows.Forms.Button cmdOK;
    private System.Windows.Forms.Label lblVBTargetProjects;
    private System.Windows.Forms.TextBox txtVBProjectDirectory;
    private System.Windows.Forms.Label lblCSharpSourceProjects;
    private System.Windows.Forms.Button cmdCSharpProjectFile;
    private System.Windows.Forms.TextBox txtCSharpProjectFile;
    private System.Windows.Forms.Button cmdVBTargetDirectory;
    /// <summary>
    /// Required designer variable.
    /// </summary>
    private System.ComponentModel.Container components;

    internal frmVBAddProjectToGroup(System.Windows.Forms.Form owner, string group, out bool added, out string projectFile, out string vbFolder)
        : base()
    {
        InitializeComponent();
        groupName = group;
        // Blocks until the form closes, so the fields read below hold the final outcome.
        ShowDialog(owner);
        added = okClicked;
        if (okClicked)
        {
            projectFile = csharpProjectFile;
            vbFolder = vbProjectFolder;
        }
        else
        {
            projectFile = "";
            vbFolder = "";
        }
        txtCSharpProjectFile.Focus();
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
        cmdCancel = new System.Windows.Forms.Button();
        cmdOK = new System.Windows.Forms.Button();
        cmdCSharpProjectFile = new System.Windows.Forms.Button();
        cmdVBTargetDirectory = new System.Windows.Forms.Button();
        lblVBTargetProjects = new System.Windows.Forms.Label();
        txtVBProjectDirectory = new System.Windows.Forms.TextBox();
        txtCSharpProjectFile = new System.Windows.Forms.TextBox();
        lblCSharpSourceProjects = new System.Windows.Forms.Label();
        SuspendLayout();
        // 
        // cmdCancel
        // 
        cmdCancel.DialogResult = System.Windows.Forms.DialogResult.OK;
        cmdCancel.Location = new System.Drawing.Point(508, 104);
        cmdCancel.Name = "cmdCancel";
        cmdCancel.Size = new System.Drawing.Size(75, 23);
        cmdCancel.TabIndex = 7;
        cmdCancel.Text = "Cancel";
        cmdCancel.Click += new System.EventHandler(cmdCancel_Click);
        // 
        // cmdOK
        // 
        cmdOK.Location = new System.Drawing.Point(428, 104);
        cmdOK.Name = "cmdOK";
        cmdOK.Size = new System.Drawing.Size(75, 23);
        cmdOK.TabIndex = 6;
        cmdOK.Text = "OK";
        cmdOK.Click += new System.EventHandler(cmdOK_Click);
        // 
        // cmdCSharpProjectFile
        // 
        cmdCSharpProjectFile.Anchor = System.Windows.Forms.AnchorStyles.Top;
        cmdCSharpProjectFile.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)0);
        cmdCSharpProjectFile.Location = new System.Drawing.Point(557, 24);
        cmdCSharpProjectFile.Name = "cmdCSharpProjectFile";
        cmdCSharpProjectFile.Size = new System.Drawing.Size(24, 22);
        cmdCSharpProjectFile.TabIndex = 2;
        cmdCSharpProjectFile.Text = "...";
        cmdCSharpProjectFile.Click += new System.EventHandler(cmdCSharpProjectFile_Click);
        // 
        // cmdVBTargetDirectory
        // 
        cmdVBTargetDirectory.Anchor = System.Windows.Forms.AnchorStyles.Top;
        cmdVBTargetDirectory.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)0);
        cmdVBTargetDirectory.Location = new System.Drawing.Point(557, 68);
        cmdVBTargetDirectory.Name = "cmdVBTargetDirectory";
        cmdVBTargetDirectory.Size = new System.Drawing.Size(24, 22);
        cmdVBTargetDirectory.TabIndex = 5;
        cmdVBTargetDirectory.Text = "...";
        cmdVBTargetDirectory.Click += new System.EventHandler(cmdVBTargetDirectory_Click);
        // 
        // lblVBTargetProjects
        // 
        lblVBTargetProjects.Location = new System.Drawing.Point(9, 52);
        lblVBTargetProjects.Name = "lblVBTargetProjects";
        lblVBTargetProjects.Size = new System.Drawing.Size(512, 16);
        lblVBTargetProjects.TabIndex = 3;
        lblVBTargetProjects.Text = "Converted &VB.NET project folder:";
        // 
        // txtVBProjectDirectory
        // 
        txtVBProjectDirectory.Location = new System.Drawing.Point(9, 68);
        txtVBProjectDirectory.Name = "txtVBProjectDirectory";
        txtVBProjectDirectory.Size = new System.Drawing.Size(540, 20);
        txtVBProjectDirectory.TabIndex = 4;
        txtVBProjectDirectory.Enter += new System.EventHandler(txtVBProjectDirectory_Enter);
        // 
        // txtCSharpProjectFile
        // 
        txtCSharpProjectFile.Location = new System.Drawing.Point(9, 24);
        txtCSharpProjectFile.Name = "txtCSharpProjectFile";
        txtCSharpProjectFile.Size = new System.Drawing.Size(540, 20);
        txtCSharpProjectFile.TabIndex = 1;
        txtCSharpProjectFile.Enter += new System.EventHandler(txtCSharpProjectFile_Enter);
        // 
        // lblCSharpSourceProjects
        // 
        lblCSharpSourceProjects.Location = new System.Drawing.Point(9, 8);
        lblCSharpSourceProjects.Name = "lblCSharpSourceProjects";
        lblCSharpSourceProjects.Size = new System.Drawing.Size(432, 16);
        lblCSharpSourceProjects.TabIndex = 0;
        lblCSharpSourceProjects.Text = "&C# project file:";
        // 
        // frmVBAddProjectToGroup
        // 
        AcceptButton = cmdOK;
        AutoScaleBaseSize = new System.Drawing.Size(5, 13);
        CancelButton = cmdCancel;
        ClientSize = new System.Drawing.Size(590, 136);
        Controls.Add(cmdCSharpProjectFile);
        Controls.Add(cmdVBTargetDirectory);
        Controls.Add(lblVBTargetProjects);
        Controls.Add(txtVBProjectDirectory);
        Controls.Add(txtCSharpProjectFile);
        Controls.Add(lblCSharpSourceProjects);
        Controls.Add(cmdOK);
        Controls.Add(cmdCancel);
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
        MaximizeBox = false;
        MinimizeBox = false;
        Name = "frmVBAddProjectToGroup";
        ShowInTaskbar = false;
        StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
        Text = "Add Project";
        ResumeLayout(false);
        PerformLayout();
    }

    private void cmdCancel_Click(object sender, System.EventArgs e)
    {
        Close();
    }

    private void cmdOK_Click(object sender, System.EventArgs e)
    {
        // The checks run in order. Each failure shows a message, moves focus to the related browse
        // button where one applies, and keeps the form open.
        string projectFile = txtCSharpProjectFile.Text.Trim();
        if (projectFile.Length == 0)
        {
            MessageBox.Show(this, "Select a C# project.", Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
            cmdCSharpProjectFile.Focus();
        }
        else if (ProjectGroups.GroupContainsProjectFile(groupName, projectFile))
        {
            MessageBox.Show(this, "This C# project is already in the project group " + groupName, Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
            cmdCSharpProjectFile.Focus();
        }
        else
        {
            if (!File.Exists(projectFile))
            {
                MessageBox.Show(this, "The C# project specified does not exist.", Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation);
                cmdCSharpProjectFile.Focus();
                return;
            }
            string vbFolder = txtVBProjectDirectory.Text.Trim();
            if (vbFolder.Length == 0)
            {
                MessageBox.Show(this, "Select a folder for the converted VB project.", Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
                cmdVBTargetDirectory.Focus();
                return;
            }
            // A missing folder is created here; any exception is swallowed, and success is judged
            // by checking that the folder exists again.
            if (!Directory.Exists(vbFolder))
            {
                try
                {
                    Directory.CreateDirectory(vbFolder);
                }
                catch
                {
                }
                if (!Directory.Exists(vbFolder))
                {
                    MessageBox.Show(this, "The VB project directory specified could not be created.", Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation);
                    cmdVBTargetDirectory.Focus();
                    return;
                }
            }
            // Both folders are compared in full form, ignoring case and any trailing separator.
            FileInfo projectFileInfo = new FileInfo(projectFile);
            string projectFolder = projectFileInfo.DirectoryName;
            // Example: a VB folder of C:\Src\App\ for the project C:\src\app\App.csproj compares
            // equal to the project folder and is rejected.
            if (string.Equals(Path.GetFullPath(vbFolder).TrimEnd('\\', '/'), projectFolder.TrimEnd('\\', '/'), StringComparison.OrdinalIgnoreCase))
            {
                MessageBox.Show(this, "The VB project path cannot be the same as the C# project path.", Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
                return;
            }
            okClicked = true;
            // The trimmed strings are stored, not the raw text box contents.
            csharpProjectFile = projectFile;
            vbProjectFolder = vbFolder;
            Close();
        }
    }

    private void cmdCSharpProjectFile_Click(object sender, System.EventArgs e)
    {
        System.Windows.Forms.OpenFileDialog openDialog = new System.Windows.Forms.OpenFileDialog();
        string currentPath = txtCSharpProjectFile.Text.Trim();
        // The dialog starts at the typed file if it exists. Otherwise it starts at the typed
        // folder, then the wizard's default C# folder, then the recent C# folder, and failing all
        // of these no folder is set.
        if (currentPath.Length > 0 && File.Exists(currentPath))
        {
            openDialog.FileName = currentPath;
        }
        else if (currentPath.Length > 0 && Directory.Exists(currentPath))
        {
            openDialog.InitialDirectory = currentPath;
        }
        else if (frmConversionWizard.t_sDefaultCSharpProjectDirectory.Length > 0)
        {
            openDialog.InitialDirectory = frmConversionWizard.t_sDefaultCSharpProjectDirectory;
        }
        else if (RecentFolders.CSharpProjectFolder.Length > 0)
        {
            openDialog.InitialDirectory = RecentFolders.CSharpProjectFolder;
        }
        else
        {
            openDialog.InitialDirectory = "";
        }
        openDialog.DefaultExt = ".csproj";
        // The pattern *.cs*proj matches any extension that begins with cs and ends with proj, such
        // as .csproj.
        openDialog.Filter = "C# Project Files (*.csproj)|*.cs*proj";
        openDialog.RestoreDirectory = true;
        openDialog.Title = "Select the C# Project File";
        openDialog.CheckFileExists = true;
        openDialog.CheckPathExists = true;
        openDialog.AddExtension = true;
        if (openDialog.ShowDialog(this) == System.Windows.Forms.DialogResult.OK)
        {
            txtCSharpProjectFile.Text = openDialog.FileName;
            FileInfo selectedFile = new FileInfo(openDialog.FileName);
            // Remembers the chosen file's folder as the recent C# folder for later dialogs.
            RecentFolders.CSharpProjectFolder = selectedFile.DirectoryName;
        }
    }

    private void cmdVBTargetDirectory_Click(object sender, System.EventArgs e)
    {
        string startFolder = "";
        // The start folder follows the same order as the file picker: an existing typed folder,
        // then the wizard default, then the recent folder, otherwise empty.
        if (Directory.Exists(txtVBProjectDirectory.Text.Trim()))
        {
            startFolder = txtVBProjectDirectory.Text.Trim();
        }
        else if (frmConversionWizard.t_sDefaultVBProjectDirectory.Length > 0)
        {
            startFolder = frmConversionWizard.t_sDefaultVBProjectDirectory;
        }
        else if (RecentFolders.VBProjectFolder.Length > 0)
        {
            startFolder = RecentFolders.VBProjectFolder;
        }
        System.Windows.Forms.FolderBrowserDialog folderDialog = new System.Windows.Forms.FolderBrowserDialog();
        folderDialog.ShowNewFolderButton = true;
        folderDialog.SelectedPath = startFolder;
        folderDialog.Description = "Select the Location for the Converted VB Project";
        if (folderDialog.ShowDialog(this) == System.Windows.Forms.DialogResult.OK)
        {
            txtVBProjectDirectory.Text = folderDialog.SelectedPath;
            // Only a confirmed choice updates the text box and the recent VB folder.
            RecentFolders.VBProjectFolder = folderDialog.SelectedPath;
        }
    }

    private void txtCSharpProjectFile_Enter(object sender, System.EventArgs e)
    {
        // Selecting all text on entry lets a newly typed path replace the old one at once.
        txtCSharpProjectFile.SelectAll();
    }

    private void txtVBProjectDirectory_Enter(object sender, System.EventArgs e)
    {
        txtVBProjectDirectory.SelectAll();
    }
}
