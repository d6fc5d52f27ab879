/*
 * Runs one box on its own thread. The thread waits delay milliseconds, jumps the box to a random
 * point, and repeats until a click hits the box or the thread is interrupted. It then leaves the
 * box black and unregisters itself from the canvas.
 */
using System;
using System.Threading;

namespace announce
{
	public class BoxMover
	{
		private static Random rnd = new Random();
		public Thread me;
		private BoxCanvas display;
		private int id,delay;
		private bool hit = false;
		private int MaxX,MaxY;
		private int x,y;

		public BoxMover(BoxCanvas d, int id, int delay)
		{
			display = d;
			MaxX = d.Width;
			MaxY = d.Height;
			display.listeners.Add(this);
			this.id = id;
			this.delay = delay;
			me = new Thread(new ThreadStart(this.run));
		}

		public void isHit(int mx, int my)
		{
			lock(this) // only a "moment"
			{
				// Strict comparisons exclude the edges, and each click recomputes hit.
				hit = (    mx > this.x
					&& mx < this.x + BoxCanvas.BOXSIZE
					&& my > this.y 
					&& my < this.y + BoxCanvas.BOXSIZE );
				if ( hit )
					Monitor.Pulse(this); // stop wait
			}
		}

		/* implements either a delay or hit and true */
		private bool waitHit()
		{
			lock(this)
			{
				// Returns early when isHit pulses, and an Interrupt raised here ends run through
				// the catch.
				Monitor.Wait(this,delay);
				return hit;
			}
		}

		private void run()
		{
			try 
			{
				while (true) 
				{
					if (waitHit()) break;
					x = (int)(MaxX*rnd.NextDouble());
					y = (int)(MaxY*rnd.NextDouble());
					display.moveBox(id,x,y); // will generate a paint
				}
			} 
			catch (Exception) {}
			display.blackBox(id,x,y);
			display.listeners.Remove(this);
		}
	}
}
