/*
 * Tests the SpaceInvaders form by calling its private event handlers through reflection and by
 * ticking the ship, missile launcher, alien generator and collision detector directly. These
 * objects and the ticker are static fields of SpaceInvaders, so every test shares them, and the
 * constructor must stop the ticker thread before any test ticks anything. Get and Set reach fields
 * declared on base classes, First reads the head of one of the detector's lists, and AlienAt puts
 * an alien at a chosen spot without going through the generator.
 */
using System;
using System.Reflection;
using System.Windows.Forms;
using invaders;
using time;
using Xunit;

namespace CsTests
{
    // The game runs without its ticker thread: each test drives the ticked objects itself.
    public class InvadersTests : IDisposable
    {
        readonly SpaceInvaders game;

        public InvadersTests()
        {
            game = new SpaceInvaders();   // images and sounds are copied beside the test assembly
            // Halt expects the ticker thread to be running already; a Join on a thread that was
            // never started would throw instead of returning.
            Halt();
        }

        public void Dispose() { game.Dispose(); }

        static void Halt()
        {
            SpaceInvaders.theTicker.me.Abort();
            // Abort only requests the stop, so the Join waits up to five seconds and the test
            // fails if the thread is still alive.
            Assert.True(SpaceInvaders.theTicker.me.Join(5000));
            Set(SpaceInvaders.aliens, "delay", 100000);   // no random aliens unless a test asks
        }

        /// <summary>
        /// Type.GetField with Instance does not return private fields declared on a base class, so
        /// the loop asks each type from the runtime type up to object and throws
        /// MissingFieldException only when none declares the name.
        /// </summary>
        static object Get(object o, string name)
        {
            for (var t = o.GetType(); t != null; t = t.BaseType)
            {
                var f = t.GetField(name, BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance);
                if (f != null) return f.GetValue(o);
            }
            throw new MissingFieldException(name);
        }

        /// <summary>
        /// Unlike Get, this searches non-public fields only and returns without error when no type
        /// declares the name.
        /// </summary>
        static void Set(object o, string name, object value)
        {
            for (var t = o.GetType(); t != null; t = t.BaseType)
            {
                var f = t.GetField(name, BindingFlags.NonPublic | BindingFlags.Instance);
                if (f != null) { f.SetValue(o, value); return; }
            }
        }

        /// <summary>
        /// The handlers take (sender, e), so the form itself is passed as the sender.
        /// </summary>
        void Invoke(string handler, EventArgs e)
        {
            typeof(SpaceInvaders).GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance)
                .Invoke(game, new object[] { game, e });
        }

        /// <summary>
        /// Returns the first sprite the detector's named ImmutableList enumerates, or null if it
        /// enumerates none.
        /// </summary>
        static Sprite First(string list)
        {
            foreach (Sprite s in (ImmutableList)Get(SpaceInvaders.detector, list)) return s;
            return null;
        }

        /// <summary>
        /// The constructor takes only x, so y is written through reflection; the alien goes
        /// straight into the detector's list.
        /// </summary>
        static AlienGenerator.Alien AlienAt(int x, int y)
        {
            var a = new AlienGenerator.Alien(x);
            Set(a, "y", y);
            SpaceInvaders.detector.addAlien(a);
            return a;
        }

        string Label() { return game.Controls["label1"].Text; }

        [Fact]
        public void NewGameResetsCountersAndStartsANewTicker()
        {
            var old = SpaceInvaders.theTicker;
            // Non-default counts, so the reset to 5 shields and 0 aliens is observable.
            game.shields = 2; game.aliensN = 7;
            Invoke("go_Click", EventArgs.Empty);
            Assert.NotSame(old, SpaceInvaders.theTicker);
            Assert.True(SpaceInvaders.theTicker.me.IsAlive);
            // go_Click started a fresh ticker thread; it is stopped so that it does not tick
            // alongside later tests.
            Halt();
            Assert.Equal(5, game.shields);
            Assert.Equal(0, game.aliensN);
            Assert.Equal("Shields: 5    Aliens: 0", Label());
        }

        [Fact]
        public void KeysMoveTheShipAndSpaceFiresOneMissile()
        {
            var ship = SpaceInvaders.ship;
            int x = ship.posX(), y = ship.posY();
            // A key-down only sets the ship's motion; the move happens on the next tick, 6 px per
            // tick: H left, K right, U up, N down.
            Invoke("SpaceInvaders_KeyDown", new KeyEventArgs(Keys.H)); ship.tick();
            Assert.Equal(x - 6, ship.posX());
            Invoke("SpaceInvaders_KeyDown", new KeyEventArgs(Keys.K)); ship.tick();
            Assert.Equal(x, ship.posX());
            Invoke("SpaceInvaders_KeyDown", new KeyEventArgs(Keys.U)); ship.tick();
            Assert.Equal(y - 6, ship.posY());
            Invoke("SpaceInvaders_KeyDown", new KeyEventArgs(Keys.N)); ship.tick();
            Assert.Equal(y, ship.posY());

            Invoke("SpaceInvaders_KeyDown", new KeyEventArgs(Keys.Space));
            Invoke("SpaceInvaders_KeyDown", new KeyEventArgs(Keys.Space));
            var up = new KeyEventArgs(Keys.Space);
            Invoke("SpaceInvaders_KeyUp", up);
            Assert.True(up.Handled);   // the key-up does not reach "New Game"
            SpaceInvaders.launcher.tick();
            SpaceInvaders.launcher.tick();
            var missile = First("missiles");
            Assert.Null(Get(Get(SpaceInvaders.detector, "missiles"), "next"));
            missile.tick();
            // One tick moves the missile to 10 px above the ship's starting y.
            Assert.Equal(y - 10, missile.posY());
        }

        [Fact]
        public void AliensAppearAtTheTopAndFall()
        {
            // A delay of 1 makes the generator's next tick produce an alien.
            Set(SpaceInvaders.aliens, "delay", 1);
            SpaceInvaders.aliens.tick();
            var alien = First("aliens");
            Assert.Equal(0, alien.posY());
            alien.tick();
            Assert.True(alien.posY() > 0);
        }

        [Fact]
        public void MissileHittingAnAlienExplodesAndCountsIt()
        {
            Invoke("SpaceInvaders_KeyDown", new KeyEventArgs(Keys.Space));
            SpaceInvaders.launcher.tick();
            var missile = First("missiles");
            for (int i = 0; i < 10; i++) missile.tick();   // 100 px above the ship
            // The offsets of 12 and 6 place the alien over the missile, so the detector's pretick
            // finds them overlapping.
            AlienAt(missile.centerX() - 12, missile.posY() - 6);
            // The hit removes both sprites, so both detector lists become null, and it adds one to
            // aliensN without touching shields.
            SpaceInvaders.detector.pretick();
            Assert.Equal(1, game.aliensN);
            Assert.Equal(5, game.shields);
            Assert.Null(Get(SpaceInvaders.detector, "aliens"));
            Assert.Null(Get(SpaceInvaders.detector, "missiles"));
            Assert.Equal("Shields: 5    Aliens: 1", Label());
        }

        [Fact]
        public void AlienReachingTheShipCostsAShieldAndZeroShieldsEndsTheGame()
        {
            var ship = SpaceInvaders.ship;
            // An alien placed over the ship's centre collides with it on the next pretick: shields
            // go from 5 to 4, aliensN goes to 1 and the ship shows its hit icon.
            AlienAt(ship.centerX() - 12, ship.centerY() - 12);
            SpaceInvaders.detector.pretick();
            Assert.Equal(4, game.shields);
            Assert.Equal(1, game.aliensN);
            Assert.Same(SpaceShip.rocket_hit, Get(ship, "icon"));

            // With one shield left, this shieldHit is the last one, and the test expects it to end
            // the game.
            game.shields = 1; game.aliensN = 20;
            game.shieldHit();
            Assert.True(game.theDisplay.ended);
        }

        [Fact]
        public void ScrollBarSetsTheTickDelay()
        {
            // The scroll value, 75 here, becomes the ticker's delay.
            Invoke("bar_Scroll", new ScrollEventArgs(ScrollEventType.ThumbTrack, 75));
            Assert.Equal(75, SpaceInvaders.theTicker.delay);
        }
    }
}
