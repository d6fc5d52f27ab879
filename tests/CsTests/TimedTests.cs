/*
 * Tests the time library's TimeManager, whose clock thread ends when a participant throws
 * TimeStop. One test loads the timed assembly by name, creates ProducerConsumer with its
 * non-public constructor, waits for its clock thread and compares the console output line by line.
 * The other adds a participant after the clock thread has started and checks that it still gets
 * ticked.
 */
using System;
using System.IO;
using System.Reflection;
using System.Threading;
using Xunit;

namespace CsTests
{
    public class TimedTests
    {
        [Fact]
        public void ProducerConsumerTicksUntilTimeStop()
        {
            var output = new StringWriter();
            var saved = Console.Out;
            // Console output is captured here and restored in the finally block, even when the
            // Join assertion fails.
            Console.SetOut(output);
            try
            {
                var type = Assembly.Load("timed").GetType("timed.ProducerConsumer");
                var pc = Activator.CreateInstance(type, true);
                var clock = (time.TimeManager)type.GetField("clock", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(pc);
                Assert.True(clock.me.Join(20000));
            }
            finally { Console.SetOut(saved); }
            // Carriage returns are removed and the final newline is trimmed, so the split yields
            // exactly the printed lines under either newline convention.
            Assert.Equal(new[] { "Transfer", "Tick start", "Tick consumer True", "Tick producer", "Tick start",
                "Tick consumer True", "Tick producer", "Transfer", "*** TimeStop" },
                output.ToString().Replace("\r", "").TrimEnd('\n').Split('\n'));
        }

        class Stopper : time.Timed
        {
            public bool ticked;
            public void pretick() { }
            /// <summary>
            /// Throwing TimeStop from the first tick ends the clock thread, which lets the Join
            /// below return.
            /// </summary>
            public void tick() { ticked = true; throw new time.TimeStop(); }
        }

        [Fact]
        public void ClockStartedBeforeAnyParticipantTicksOneAddedLater()
        {
            var clock = new time.TimeManager(5);
            var stopper = new Stopper();
            clock.me.Start();
            // The pause lets the clock thread run with no participants before one is added.
            Thread.Sleep(100);
            clock.addTimed(stopper);
            Assert.True(clock.me.Join(20000));
            Assert.True(stopper.ticked);
        }
    }
}
