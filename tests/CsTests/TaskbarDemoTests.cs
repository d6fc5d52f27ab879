/*
 * Tests the demo's MainForm by calling its private handlers through reflection and checking the
 * TaskbarButton returned for the form's handle, together with the form's own controls. The static
 * s_CurrentFormIndex numbers each new window in its title and outlives a single form, so the
 * constructor resets it to 0 before creating the form, and Dispose disposes every open MainForm,
 * including windows a test opened.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Gma.Windows7.TaskbarDemo;
using Microsoft.WindowsAPICodePack.Shell.Taskbar;
using Xunit;

namespace CsTests
{
    // 037's window, shown without a message loop; its taskbar button is the stand-in's state for its handle.
    public class TaskbarDemoTests : IDisposable
    {
        readonly MainForm form;

        public TaskbarDemoTests()
        {
            // With the counter at 0, the first form's title ends in "- 0".
            typeof(MainForm).GetField("s_CurrentFormIndex", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, 0);
            form = new MainForm();
            form.Show();
        }

        public void Dispose()
        {
            // ToList takes a snapshot first, because disposing a form removes it from OpenForms
            // during the loop.
            foreach (var f in Application.OpenForms.OfType<MainForm>().ToList()) f.Dispose();
        }

        T Field<T>(string name) { return (T)typeof(MainForm).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form); }

        void Invoke(string handler) { typeof(MainForm).GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form, new object[] { form, EventArgs.Empty }); }

        /// <summary>
        /// Icons are compared by their saved bytes, since the form's icon and the resource icon can
        /// be different objects.
        /// </summary>
        static byte[] Bytes(System.Drawing.Icon icon) { var s = new MemoryStream(); icon.Save(s); return s.ToArray(); }

        /// <summary>
        /// The button is looked up again from the handle on every read.
        /// </summary>
        TaskbarButton Button { get { return TaskbarButton.For(form.Handle); } }

        [Fact]
        public void WindowIsNumberedAndItsStateComboAndSliderSetTheTaskbarProgress()
        {
            Assert.Equal("Windows 7 Taskbar Demo - 0", form.Text);
            var resources = typeof(MainForm).Assembly.GetType("Gma.Windows7.TaskbarDemo.Properties.Resources");
            var icon0 = (System.Drawing.Icon)resources.GetProperty("Icon0", BindingFlags.NonPublic | BindingFlags.Static).GetValue(null);
            Assert.Equal(Bytes(icon0), Bytes(form.Icon));

            var combo = Field<ComboBox>("comboBoxState");
            // The combo box lists one entry for each TaskbarButtonProgressState value.
            Assert.Equal(Enum.GetValues(typeof(TaskbarButtonProgressState)).Length, combo.Items.Count);
            combo.SelectedItem = TaskbarButtonProgressState.Paused;
            // No handler is invoked here; setting SelectedItem is enough for the button's state to
            // follow.
            Assert.Equal(TaskbarButtonProgressState.Paused, Button.ProgressState);

            var slider = Field<TrackBar>("trackBarProgress");
            Assert.Equal(20, slider.Maximum);
            slider.Value = 15;
            // Setting Value from code does not raise Scroll, so the handler is invoked by hand;
            // the form's progress bar then shows 15 of 20.
            Invoke("trackBarProgress_Scroll");
            var progress = Field<ProgressBarExt>("m_OwnProgressBar");
            Assert.Equal(15, progress.CurrentValue);
            Assert.Equal(20, progress.MaxValue);
        }

        [Fact]
        public void IconListSetsAndClearsTheOverlay()
        {
            var list = Field<ListView>("listViewIcons");
            // Item 2 is expected to show entry 1 of the static overlay icon list, and item 0 to
            // clear the overlay.
            list.Items[2].Selected = true;   // Ok
            Invoke("listViewIcons_SelectedIndexChanged");
            Assert.Same(((System.Collections.Generic.List<System.Drawing.Icon>)typeof(MainForm)
                .GetField("s_OverlayIconList", BindingFlags.NonPublic | BindingFlags.Static).GetValue(null))[1], Button.OverlayIcon);
            // Item 2 is deselected first so that only item 0 is selected when the handler runs.
            list.Items[2].Selected = false;
            list.Items[0].Selected = true;   // None
            Invoke("listViewIcons_SelectedIndexChanged");
            Assert.Null(Button.OverlayIcon);
        }

        [Fact]
        public void OpenNewWindowOpensTheNextUntilTenThenShowsTheMessage()
        {
            Invoke("buttonOpenNewWindow_Click");
            Assert.Contains(Application.OpenForms.OfType<MainForm>(), f => f.Text == "Windows 7 Taskbar Demo - 1" && f.Visible);

            // At 9 the next click reaches the limit of ten windows and shows a message instead of
            // a form.
            typeof(MainForm).GetField("s_CurrentFormIndex", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, 9);
            string message = null;
            // The message box is modal and blocks Invoke, so a timer ticking from the box's own
            // message loop finds it as the open form that is not a MainForm, joins its string
            // fields with "|", and closes it so Invoke can return.
            var timer = new Timer { Interval = 200 };
            timer.Tick += delegate
            {
                var box = Application.OpenForms.Cast<Form>().FirstOrDefault(f => !(f is MainForm));
                if (box == null) return;
                timer.Stop();
                // Mono's message box draws its text itself; it is held in one of the box's fields.
                message = string.Join("|", box.GetType().GetFields(BindingFlags.NonPublic | BindingFlags.Instance).Select(f => f.GetValue(box) as string));
                box.Close();
            };
            timer.Start();
            Invoke("buttonOpenNewWindow_Click");
            Assert.Contains("Because of the limited number of icons you can only create 10 forms.", message);
            // Only the original window and window 1 are open; the second click opened none.
            Assert.Equal(2, Application.OpenForms.OfType<MainForm>().Count());
        }
    }
}
