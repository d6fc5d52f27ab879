/*
 * Drives the taskbar button of each open window from a demo form: a combo box sets the progress
 * state, a track bar sets the progress value, and a list view picks an overlay icon from a shared
 * static list. Each new window reads a static counter that picks its title suffix and icon
 * resource.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.WindowsAPICodePack.Shell;
using Microsoft.WindowsAPICodePack.Shell.Taskbar;

namespace Gma.Windows7.TaskbarDemo
{
    public partial class MainForm : Form
    {
        /// <summary>
        /// Shared by all forms and raised before a new form is shown, so the new form's Load reads
        /// the raised value.
        /// </summary>
        static int s_CurrentFormIndex = 0;
        /// <summary>
        /// Order matches image indices 0 to 2 given to list items in MainForm_Load, and the
        /// selection handler reads icons back by ImageIndex.
        /// </summary>
        readonly static List<Icon> s_OverlayIconList = new List<Icon>
                                                       {
                                                           Properties.Resources.Star,
                                                           Properties.Resources.Ok,
                                                           Properties.Resources.Close,
                                                       };
        public MainForm()
        {
            InitializeComponent();
        }

        private void MainForm_Load(object sender, EventArgs e)
        {
            Text = string.Format("{0} - {1}", Text, s_CurrentFormIndex);
            // The resource name comes from the counter, e.g. "Icon3"; the button handler stops
            // creating forms past index 9.
            this.Icon = (Icon) Properties.Resources.ResourceManager.GetObject(string.Format("Icon{0}", s_CurrentFormIndex));

            foreach (TaskbarButtonProgressState state in Enum.GetValues(typeof(TaskbarButtonProgressState)))
                comboBoxState.Items.Add(state);
            // Setting SelectedIndex raises SelectedIndexChanged, so the first state is applied to
            // the taskbar at once.
            comboBoxState.SelectedIndex = 0;

            trackBarProgress.Minimum = 0;

            Taskbar.ProgressBar.MaxValue = 20; //Some demo value
            // Copying the taskbar maximum replaces the designer's 30, so track values pass
            // straight through as progress values.
            trackBarProgress.Maximum = Taskbar.ProgressBar.MaxValue;

            var imageList = new ImageList();
            foreach (Icon overlayIcon in s_OverlayIconList)
                imageList.Images.Add(overlayIcon.ToBitmap());
            this.listViewIcons.SmallImageList = imageList;

            this.listViewIcons.Items.Add("None");
            this.listViewIcons.Items.Add("Star", 0);
            this.listViewIcons.Items.Add("Ok", 1);
            this.listViewIcons.Items.Add("Cancel", 2);
        }

        private void comboBoxState_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (comboBoxState.SelectedItem == null)
                return;

            Taskbar.ProgressBar.State =
                (TaskbarButtonProgressState)comboBoxState.SelectedItem;
        }

        private void trackBarProgress_Scroll(object sender, EventArgs e)
        {
            Taskbar.ProgressBar.CurrentValue = trackBarProgress.Value;
        }

        private void listViewIcons_SelectedIndexChanged(object sender, EventArgs e)
        {
            // "None" has no image, so it or an empty selection clears the overlay; "Ok" maps
            // through ImageIndex 1 to the Ok icon.
            if (listViewIcons.SelectedItems.Count == 0 ||
                listViewIcons.SelectedItems[0].Index == 0)
                Taskbar.OverlayImage = null;
            else
                Taskbar.OverlayImage = new OverlayImage(s_OverlayIconList[listViewIcons.SelectedItems[0].ImageIndex],
                                                        listViewIcons.SelectedItems[0].Text);
        }

        private void buttonOpenNewWindow_Click(object sender, EventArgs e)
        {
            // The counter rises even when refused, so every later click is refused too.
            s_CurrentFormIndex++;
            if (s_CurrentFormIndex > 9)
            {
                MessageBox.Show("Because of the limited number of icons you can only create 10 forms.");
            }
            else
            {
                var newForm = new MainForm();
                newForm.Show();
            }
        }
    }
}
