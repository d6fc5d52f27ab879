using System;
using System.Drawing;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Xunit;

namespace CsTests
{
    public class AquaSampleTests
    {
        const BindingFlags Any = BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public;

        static Color Pixel(Control c, int x, int y, int waitMs)
        {
            for (var until = DateTime.Now.AddMilliseconds(waitMs); DateTime.Now < until; ) { Application.DoEvents(); Thread.Sleep(10); }
            using (var shot = new Bitmap(c.Width, c.Height))
            {
                c.DrawToBitmap(shot, new Rectangle(Point.Empty, c.Size));
                return shot.GetPixel(x, y);
            }
        }

        [Fact]
        public void DefaultButtonPulsesAndEnterAndEscActThroughAcceptAndCancel()
        {
            var form = new Aqua_Sample.AquaSample();
            form.Show();
            try
            {
                var open = (Wildgrape.Aqua.Controls.Button)form.AcceptButton;
                var cancel = (Wildgrape.Aqua.Controls.Button)form.CancelButton;
                Assert.Equal(new[] { "Open", "Cancel" }, new[] { open.Text, cancel.Text });
                Assert.True(open.Pulse);
                Color a = Pixel(open, open.Width / 2, open.Height - 8, 100), b = Pixel(open, open.Width / 2, open.Height - 8, 250), c = Pixel(open, open.Width / 2, open.Height - 8, 250);
                Assert.False(a == b && b == c, a.ToString());                        // the glow moves
                Assert.True(b.B > b.R + 40, b.ToString());                           // blue
                Assert.Equal(Pixel(cancel, 12, cancel.Height - 8, 0), Pixel(cancel, 12, cancel.Height - 8, 500));

                var key = typeof(Form).GetMethod("ProcessDialogKey", Any);
                Assert.True((bool)key.Invoke(form, new object[] { Keys.Enter }));
                Assert.Equal(DialogResult.OK, form.DialogResult);
                Assert.True((bool)key.Invoke(form, new object[] { Keys.Escape }));
                Assert.Equal(DialogResult.Cancel, form.DialogResult);
            }
            finally
            {
                form.Dispose();
            }
        }
    }
}
