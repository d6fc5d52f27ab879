/*
 * Drives the bmtestapp demo form through its private controls and handlers by reflection. It
 * checks that each setting reaches every sample BitmapButton in CtrlArray, or the alignment button
 * in the case of the alignment combos. The colour and font handlers open a dialog that
 * ClickAndCancelDialog closes unanswered, so the assertions show what the form does when a dialog
 * is cancelled.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using XCtrls;
using Xunit;

namespace CsTests
{
    public class BitmapButtonTests
    {
        const BindingFlags Any = BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public;

        static T Get<T>(object o, string name) { return (T)o.GetType().GetField(name, Any).GetValue(o); }
        static void Call(object o, string name, params object[] args) { o.GetType().GetMethod(name, Any).Invoke(o, args); }

        /// <summary>Clicks a swatch; its colour dialog is cancelled by a timer once it shows.</summary>
        static void ClickAndCancelDialog(Form form, string handler)
        {
            // The timer ticks on this thread's message loop, which the handler's modal dialog
            // keeps running, so it can close the dialog while Call is blocked. It closes every
            // open form except the test form.
            var timer = new System.Windows.Forms.Timer { Interval = 200 };
            timer.Tick += (s, e) => { foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f != form).ToArray()) f.Close(); };
            timer.Start();
            Call(form, handler, form, EventArgs.Empty);
            // Disposed once the handler returns, so the timer closes nothing later.
            timer.Dispose();
        }

        [Fact]
        public void CheckBoxesCombosSwatchesAndExitSetTheSamples()
        {
            var form = new bmtestapp.Form1();
            form.Show();
            try
            {
                var samples = Get<BitmapButton[]>(form, "CtrlArray");
                Assert.True(samples.All(b => b.TextDropShadow && b.ImageDropShadow && b.ImageBorderEnabled && b.OffsetPressedContent));
                foreach (var name in new[] { "checkBox_TextDropShadow", "checkBox_ImageDropShadow", "checkBox_ImageBorder", "checkBox_OffsetPressedContent" })
                    Get<CheckBox>(form, name).Checked = false;
                Assert.True(samples.All(b => !b.TextDropShadow && !b.ImageDropShadow && !b.ImageBorderEnabled && !b.OffsetPressedContent));

                var align = Get<BitmapButton>(form, "btnAlignment");
                Get<ComboBox>(form, "comboBox_ImageContentAlignment").SelectedItem = ContentAlignment.TopRight;
                Get<ComboBox>(form, "comboBox_TextContentAlignment").SelectedItem = ContentAlignment.BottomLeft;
                Assert.Equal(ContentAlignment.TopRight, align.ImageAlign);
                Assert.Equal(ContentAlignment.BottomLeft, align.TextAlign);

                // The samples are expected to take the swatch's BackColor even though the dialog
                // is cancelled.
                Get<BitmapButton>(form, "btnBorderColor").BackColor = Color.Red;
                ClickAndCancelDialog(form, "btnBorderColor_Click");
                Assert.True(samples.All(b => b.BorderColor == Color.Red));
                Get<BitmapButton>(form, "btn_Background").BackColor = Color.Khaki;
                ClickAndCancelDialog(form, "btn_Background_Click");
                Assert.True(samples.All(b => b.BackColor == Color.Khaki));
                Font font = samples[0].Font;
                ClickAndCancelDialog(form, "btnFont_Click");
                // A cancelled font dialog must leave the same Font object in place.
                Assert.Same(font, samples[0].Font);

                Get<BitmapButton>(form, "Exit").PerformClick();
                // Closing a form shown with Show disposes it, so IsDisposed shows that Exit closed
                // the form.
                Assert.True(form.IsDisposed);
            }
            finally
            {
                form.Dispose();
            }
        }
    }
}
