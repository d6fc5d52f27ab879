/*
 * Main form: Go Fast and Go Slow start eight box movers on the canvas with 600 or 1200 ms between
 * jumps, End interrupts them, and the text box shows the clicks counted by the canvas. The canvas
 * reaches the form back through its Tag.
 */
using System;
using System.Drawing;
using System.Threading;
using System.Windows.Forms;

namespace announce
{
	public class EventDemo : System.Windows.Forms.Form
	{
		private const int MAX = 8;
		private const int FAST = 600;
		private const int SLOW = 1200;

		private BoxCanvas disp;

		private System.Windows.Forms.Button goFast;
		private System.Windows.Forms.Button goSlow;
		private System.Windows.Forms.Button end;
		// text background doesn't automatically refresh when changed
		public System.Windows.Forms.TextBox gameClicks;
		public int clicks
		{
			get { return clicks_; }
			set 
			{ 
				clicks_ = value;
				// The setter runs on the UI thread, called from the canvas mouse handler or from
				// go.
				gameClicks.Text = "" + clicks_;
				gameClicks.Invalidate();
			}
		}

		private System.ComponentModel.Container components = null;

		private int clicks_ = 0;
		private Thread[] movers = new Thread[MAX];

		public EventDemo()
		{
			InitializeComponent();
			disp = new BoxCanvas();
			disp.Tag = this;
			disp.Width = Width;
			// Leaves room below the canvas for the button row at y 240.
			disp.Height = Height - 70;
			Controls.Add(disp);
		}

		protected override void Dispose( bool disposing )
		{
			if (disposing && (components != null)) components.Dispose();
			base.Dispose(disposing);
			stop();
		}

		private void InitializeComponent()
		{
			goFast = new System.Windows.Forms.Button();
			goSlow = new System.Windows.Forms.Button();
			end = new System.Windows.Forms.Button();
			gameClicks = new System.Windows.Forms.TextBox();
			SuspendLayout();
			// 
			// goFast
			// 
			goFast.Location = new System.Drawing.Point(8, 240);
			goFast.Name = "goFast";
			goFast.Size = new System.Drawing.Size(72, 24);
			goFast.TabIndex = 1;
			goFast.Text = "Go Fast";
			goFast.Click += new System.EventHandler(goFast_Click);
			// 
			// goSlow
			// 
			goSlow.Location = new System.Drawing.Point(88, 240);
			goSlow.Name = "goSlow";
			goSlow.Size = new System.Drawing.Size(72, 24);
			goSlow.TabIndex = 1;
			goSlow.Text = "Go Slow";
			goSlow.Click += new System.EventHandler(goSlow_Click);
			// 
			// end
			// 
			end.Location = new System.Drawing.Point(232, 240);
			end.Name = "end";
			end.Size = new System.Drawing.Size(40, 24);
			end.TabIndex = 2;
			end.Text = "End";
			end.Click += new System.EventHandler(end_Click);
			// 
			// gameClicks
			// 
			gameClicks.Location = new System.Drawing.Point(176, 240);
			gameClicks.Name = "gameClicks";
			gameClicks.Size = new System.Drawing.Size(32, 20);
			gameClicks.TabIndex = 3;
			gameClicks.Text = "0";
			// 
			// EventDemo
			// 
			AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			ClientSize = new System.Drawing.Size(292, 266);
			Controls.AddRange(new System.Windows.Forms.Control[] { gameClicks, end, goFast, goSlow });
			Name = "EventDemo";
			Text = "EventDemo";
			ResumeLayout(false);

		}

		[STAThread]		
		static void Main() 
		{
			Application.Run(new EventDemo());
		}

		private void go(int speed)
		{
			// The movers of an earlier Go end (and blacken their boxes) before movers[] takes the
			// new ones, so End and Dispose reach every running mover.
			stop();
			// Join waits for each interrupted mover to finish blackBox and unregister before reset
			// clears the states.
			foreach (Thread t in movers) if (t != null) t.Join();
			disp.reset();
			clicks = 0;
			for(int i=0; i < MAX; i++) {
				// Ids 0 to 7 stay within the canvas's sixteen slots, so no move is dropped.
				movers[i] = new BoxMover(disp,i,speed).me;
				movers[i].Start();
			}
		}
	
		private void stop()
		{
			for (int i=0; i < MAX; i++)
				if (movers[i] != null && movers[i].IsAlive)
					movers[i].Interrupt();
		}

		private void goFast_Click(object sender, System.EventArgs e)
		{
			go(FAST);
		}

		private void goSlow_Click(object sender, System.EventArgs e)
		{
			go(SLOW);
		}

		private void end_Click(object sender, System.EventArgs e)
		{
			stop();
		}
	}
}
