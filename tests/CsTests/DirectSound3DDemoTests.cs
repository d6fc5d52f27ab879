/*
 * Opens the DirectSound 3D demo form and calls its private event handlers through reflection,
 * checking that the 3D buffer's position and the position label follow a mouse drag, the height
 * track bar and the rotate button. The form is shown before any handler runs and is closed in
 * finally.
 */
using System;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Microsoft.DirectX;
using Microsoft.DirectX.DirectSound;
using Xunit;

namespace CsTests
{
    public class DirectSound3DDemoTests
    {
        /// <summary>
        /// Both helpers look up non-public instance members by name, so a renamed field or handler
        /// makes the lookup return null and the call throw.
        /// </summary>
        static object Get(object o, string name) =>
            o.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(o);

        static void Run(object o, string name, params object[] args) =>
            o.GetType().GetMethod(name, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(o, args);

        [Fact]
        public void SourceFollowsDragsHeightAndRotation()
        {
            // Under the test host Application.StartupPath is the host's folder: the part looks there.
            var wav = System.IO.Path.Combine(Application.StartupPath, "AudioMono.wav");
            if (!System.IO.File.Exists(wav))
                System.IO.File.Copy(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AudioMono.wav"), wav);
            var f = new DirectSound3DDemo.FrmMain();
            f.Show();
            try
            {
                var sound = (Buffer3D)Get(f, "sound3D");
                var panel = (Panel)Get(f, "pnlMain");
                var label = (Label)Get(f, "lblSoundPos");
                var rotate = (Button)Get(f, "btnRotate");
                // Panel coordinates are taken from its centre with y pointing up. A press 44 right
                // of and 56 above the centre therefore gives position (44, 56, 0).
                Run(f, "pnlMain_MouseDown", panel, new MouseEventArgs(MouseButtons.Left, 1, panel.Width / 2 + 44, panel.Height / 2 - 56, 0));
                Assert.Equal(new Vector3(44, 56, 0), sound.Position);
                Run(f, "pnlMain_MouseMove", panel, new MouseEventArgs(MouseButtons.Left, 0, panel.Width / 2 + 30, panel.Height / 2 - 40, 0));
                Run(f, "pnlMain_MouseUp", panel, new MouseEventArgs(MouseButtons.Left, 0, panel.Width / 2 + 30, panel.Height / 2 - 40, 0));
                // After the button is released, a move with no button held must leave the position
                // at the last drag point (30, 40, 0).
                Run(f, "pnlMain_MouseMove", panel, new MouseEventArgs(MouseButtons.None, 0, 10, 10, 0));
                Assert.Equal(new Vector3(30, 40, 0), sound.Position);
                Assert.Equal("30, 40, 0", label.Text);
                ((TrackBar)Get(f, "trkHeight")).Value = 20;
                Run(f, "trkHeight_Scroll", f, System.EventArgs.Empty);
                Assert.Equal(new Vector3(30, 40, 20), sound.Position);
                Assert.Equal("30, 40, 20", label.Text);
                Run(f, "btnRotate_Click", rotate, System.EventArgs.Empty);
                Assert.Equal("Stop Rotation", rotate.Text);
                // Rotation goes on while the test sleeps. It must keep the horizontal distance at
                // sqrt(30² + 40²) = 50 to three decimals and the height at 20, and a second click
                // stops it.
                Thread.Sleep(200);
                Vector3 p = sound.Position;
                Assert.NotEqual(new Vector3(30, 40, 20), p);
                Assert.Equal(50, System.Math.Sqrt(p.X * p.X + p.Y * p.Y), 3);
                Assert.Equal(20, p.Z);
                Run(f, "btnRotate_Click", rotate, System.EventArgs.Empty);
                Assert.Equal("Rotate Source", rotate.Text);
            }
            finally
            {
                f.Close();
            }
        }
    }
}
