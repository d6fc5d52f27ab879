/*
 * Each window drives its own taskbar button: the combo box and track bar send a state and a value
 * to a ProgressBarExt, and the list view picks an overlay for an OverlayImageExt. Both are created
 * on Load. A static counter shared by all windows numbers each new one.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Microsoft.WindowsAPICodePack.Shell.Taskbar;
using System.Drawing;
using Gma.Windows7.TaskbarDemo.Properties;

namespace Gma.Windows7.TaskbarDemo
{
    public partial class MainForm : Form
    {
        static int s_CurrentFormIndex;
        static readonly List<Icon> s_OverlayIconList = new List<Icon>
        {
            Resources.Star,
            Resources.Ok,
            Resources.Close
        };
        ProgressBarExt m_OwnProgressBar;
        OverlayImageExt m_OverlayImage;

        public MainForm()
        {
            InitializeComponent();
        }

        private void MainForm_Load(object sender, EventArgs e)
        {
            // The caption and icon come from the counter as it stood at load time; the third
            // window gets " - 2" and resource "Icon2".
            Text = string.Format("{0} - {1}", Text, s_CurrentFormIndex);
            Icon = (Icon)Resources.ResourceManager.GetObject(string.Format("Icon{0}", s_CurrentFormIndex));
            // The helpers must exist before the combo box is filled, because setting SelectedIndex
            // raises SelectedIndexChanged, which writes to m_OwnProgressBar.
            m_OwnProgressBar = new ProgressBarExt(this);
            m_OverlayImage = new OverlayImageExt(this);

            foreach (TaskbarButtonProgressState state 
                in Enum.GetValues(typeof (TaskbarButtonProgressState)))
            {
                comboBoxState.Items.Add(state);
            }
            comboBoxState.SelectedIndex = 0;

            trackBarProgress.Minimum = 0;
            m_OwnProgressBar.MaxValue = 20;
            // This replaces the designer's maximum of 30, so the slider runs from 0 to 20, the
            // progress bar's range.
            trackBarProgress.Maximum = m_OwnProgressBar.MaxValue;

            ImageList imgList = new ImageList();
            foreach (Icon icon in s_OverlayIconList)
            {
                imgList.Images.Add(icon.ToBitmap());
            }
            listViewIcons.SmallImageList = imgList;
            // "None" has no image; the other items use image indexes 0 to 2, which are also their
            // positions in s_OverlayIconList.
            listViewIcons.Items.Add("None");
            listViewIcons.Items.Add("Star", 0);
            listViewIcons.Items.Add("Ok", 1);
            listViewIcons.Items.Add("Cancel", 2);
        }

        private void comboBoxState_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (comboBoxState.SelectedItem == null)
            {
                return;
            }
            m_OwnProgressBar.State =
                (TaskbarButtonProgressState)comboBoxState.SelectedItem;
        }

        private void trackBarProgress_Scroll(object sender, EventArgs e)
        {
            m_OwnProgressBar.CurrentValue = trackBarProgress.Value;
        }

        private void listViewIcons_SelectedIndexChanged(object sender, EventArgs e)
        {
            // An empty selection or the "None" row at index 0 removes the overlay; otherwise the
            // image index picks the icon, so "Ok" gives Resources.Ok.
            if (listViewIcons.SelectedItems.Count == 0 || 
                listViewIcons.SelectedItems[0].Index == 0)
            {
                m_OverlayImage.Clear();
                return;
            }

            m_OverlayImage.Icon = 
                s_OverlayIconList[listViewIcons.SelectedItems[0].ImageIndex];
        }

        private void buttonOpenNewWindow_Click(object sender, EventArgs e)
        {
            // The counter rises before the check, so at most ten windows (0 to 9) are ever
            // created.
            s_CurrentFormIndex++;
            if (s_CurrentFormIndex > 9)
            {
                MessageBox.Show(
                    "Because of the limited number of icons you can only create 10 forms."
                    );
                return;
            }
            MainForm form = new MainForm();
            form.Show();
        }
    }
}
