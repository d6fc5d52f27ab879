/*
 * Tests the EventDemo box game by calling its private click handlers through reflection and
 * watching the BoxCanvas's boxState array, its listeners list and each BoxMover's thread. Get and
 * Call find members by name, so renaming a field or handler in the form breaks these tests at run
 * time, not at build time. The tests treat state 1 as a running box and 2 as a stopped one. They
 * expect a hit mover to stop, to leave listeners and to add one game click.
 */
using System;
using System.Collections;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using announce;
using Xunit;

namespace CsTests
{
    public class AnnounceTests
    {
        const BindingFlags Any = BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public;

        static object Get(object o, string name) { return o.GetType().GetField(name, Any).GetValue(o); }
        static void Call(object o, string name, params object[] args) { o.GetType().GetMethod(name, Any).Invoke(o, args); }
        static bool Covers(object box, object m)
        {
            // (x + 7, y + 7) is the point the tests click for mover m. It counts as covered by box
            // only if it lies strictly inside box's BOXSIZE square, so a point on an edge is not
            // covered.
            int x = (int)Get(m, "x") + 7, y = (int)Get(m, "y") + 7, bx = (int)Get(box, "x"), by = (int)Get(box, "y");
            return x > bx && x < bx + BoxCanvas.BOXSIZE && y > by && y < by + BoxCanvas.BOXSIZE;
        }

        [Fact]
        public void GoClickHitsABoxAndEndStopsThemAll()
        {
            var form = new EventDemo();
            form.Show();
            try
            {
                Call(form, "goSlow_Click", form, EventArgs.Empty);
                var canvas = (BoxCanvas)Get(form, "disp");
                var states = (int[])Get(canvas, "boxState");
                var deadline = DateTime.Now.AddSeconds(5);
                while (Array.IndexOf(states, 0) < 8 && DateTime.Now < deadline) Thread.Sleep(50);
                Assert.All(new ArraySegment<int>(states, 0, 8), s => Assert.Equal(1, s));

                // Holding every mover keeps each box where it is once its thread blocks; the click goes to
                // the middle of a box no other box covers, so it hits that one mover alone.
                var all = canvas.listeners.ToArray();
                foreach (object m in all) Monitor.Enter(m);
                BoxMover mover;
                try
                {
                    // Each mover's thread must reach WaitSleepJoin, either blocked on a held lock
                    // or asleep, before positions are read. The wait lasts five seconds at most.
                    deadline = DateTime.Now.AddSeconds(5);
                    while (Array.Exists(all, m => (((BoxMover)m).me.ThreadState & ThreadState.WaitSleepJoin) == 0) && DateTime.Now < deadline) Thread.Sleep(10);
                    // Picks the first mover whose click point is covered by only one mover, so the
                    // click cannot land on two boxes.
                    mover = (BoxMover)Array.Find(all, m => Array.FindAll(all, o => Covers(o, m)).Length == 1);
                    Call(canvas, "pic_MouseDown", canvas, new MouseEventArgs(MouseButtons.Left, 1, (int)Get(mover, "x") + 7, (int)Get(mover, "y") + 7, 0));
                }
                finally { foreach (object m in all) Monitor.Exit(m); }
                // id indexes boxState, so the test can read the hit box's own state.
                int id = (int)Get(mover, "id");
                Assert.Equal("1", form.gameClicks.Text);
                Assert.True(mover.me.Join(3000));
                Assert.Equal(2, states[id]);
                // Eight movers less the one that was hit leaves seven listeners.
                Assert.Equal(7, canvas.listeners.Count);

                Call(form, "end_Click", form, EventArgs.Empty);
                // movers holds the threads that end_Click must stop, and each must finish within
                // three seconds.
                foreach (Thread t in (Thread[])Get(form, "movers")) Assert.True(t.Join(3000));
                Assert.All(new ArraySegment<int>(states, 0, 8), s => Assert.Equal(2, s));
            }
            finally { form.Close(); }
        }

        [Fact]
        public void AClickGoesOnWhileTheHitMoverLeavesTheList()
        {
            var form = new EventDemo();
            form.Show();
            try
            {
                Call(form, "goSlow_Click", form, EventArgs.Empty);
                var canvas = (BoxCanvas)Get(form, "disp");
                var states = (int[])Get(canvas, "boxState");
                var deadline = DateTime.Now.AddSeconds(5);
                while (Array.IndexOf(states, 0) < 8 && DateTime.Now < deadline) Thread.Sleep(50);
                // The first two listeners are the mover that is clicked and the one the test holds
                // while the click goes on.
                var hit = (BoxMover)canvas.listeners[0];
                var next = (BoxMover)canvas.listeners[1];
                var held = new ManualResetEvent(false);
                // Holding the next mover keeps the click on it until the hit mover has left the list.
                var holder = new Thread(() => { lock (next) { held.Set(); hit.me.Join(3000); } });
                holder.Start();
                // WaitOne makes sure holder owns next's lock before the click starts.
                held.WaitOne();
                int x, y;
                // Both coordinates are read under hit's lock, so they come from the same moment of
                // its move.
                lock (hit) { x = (int)Get(hit, "x"); y = (int)Get(hit, "y"); }
                // Runs on the test thread and may wait on next until holder releases it, which
                // happens once hit's thread ends or after three seconds.
                Call(canvas, "pic_MouseDown", canvas, new MouseEventArgs(MouseButtons.Left, 1, x + 7, y + 7, 0));
                holder.Join();
                Assert.False(hit.me.IsAlive);
                Assert.False(canvas.listeners.Contains(hit));
            }
            finally { Call(form, "end_Click", form, EventArgs.Empty); form.Close(); }
        }

        [Fact]
        public void EndAfterTwoGoesStopsEveryMover()
        {
            var form = new EventDemo();
            form.Show();
            try
            {
                Call(form, "goSlow_Click", form, EventArgs.Empty);
                // A copy keeps the first set of threads at hand even if goFast_Click refills the
                // same array.
                var first = (Thread[])((Thread[])Get(form, "movers")).Clone();
                Call(form, "goFast_Click", form, EventArgs.Empty);
                Call(form, "end_Click", form, EventArgs.Empty);
                foreach (Thread t in first) Assert.True(t.Join(3000));
                foreach (Thread t in (Thread[])Get(form, "movers")) Assert.True(t.Join(3000));
                // The boxes started by both clicks must end in state 2.
                Assert.All(new ArraySegment<int>((int[])Get(Get(form, "disp"), "boxState"), 0, 8), s => Assert.Equal(2, s));
            }
            finally { form.Close(); }
        }
    }
}
