/*
 * Holds up to MAX square boxes, each with a position and a state, and paints them onto a white
 * picture box that fills the control. Mover threads call moveBox and blackBox, which lock the
 * control, to place and mark boxes, and each call asks for a repaint. A mouse click on the picture
 * bumps the owning form's click count and offers the point to every registered listener.
 */
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace announce
{
	public class BoxCanvas : System.Windows.Forms.UserControl
	{
		public const int MAX = 16;
		public const int MAXCOLOR = 4;
		public const int BOXSIZE = 15;
		private const int IDLE = 0;
		private const int ACTIVE = 1;
		/// <summary>
		/// This state is set by blackBox, and paint then draws the box in black instead of its
		/// color.
		/// </summary>
		private const int BLACK = 2;

		private System.Windows.Forms.PictureBox pic;

		int[] boxX = new int[MAX];
		int[] boxY = new int[MAX];
		int[] boxState = new int[MAX];
		Color[] boxColor = {Color.Red,Color.Blue,Color.Green,Color.Orange};

		/// <summary> 
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		/// <summary>
		/// Movers remove themselves from their own threads while the UI thread adds and reads,
		/// hence the synchronized wrapper.
		/// </summary>
		public ArrayList listeners = ArrayList.Synchronized(new ArrayList());

		public BoxCanvas()
		{
			// This call is required by the Windows.Forms Designer.
			InitializeComponent();
			for (int i = 0; i < MAX; i++)
				boxState[i] = IDLE;
		}

		public void reset()
		{
			lock(this) 
			{
				for (int i = 0; i < MAX; i++)
					boxState[i] = IDLE;
				Invalidate(true);
			}
		}

		public void moveBox(int id, int x, int y)
		{
			lock(this)
			{
				if (id < 0 || id >= MAX) return;
				boxState[id] = ACTIVE;
				// A coordinate that would put the box past the edge is ignored and the old one
				// kept: with Width 232, x = 220 gives 235, so boxX stays.
				if ( x>=0 && x+BOXSIZE<Width) boxX[id] = x;
				if ( y>=0 && y+BOXSIZE<Height) boxY[id] = y;
				Invalidate(true);
			}
		}
		public void blackBox(int id, int x, int y)
		{
			lock(this)
			{
				if (id < 0 || id >= MAX) return;
				boxState[id] = BLACK;
				if ( x>=0 && x+BOXSIZE<Width) boxX[id] = x;
				if ( y>=0 && y+BOXSIZE<Height) boxY[id] = y;
				Invalidate(true);
			}
		}
		/// <summary> 
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if (disposing && (components != null)) components.Dispose();
			base.Dispose(disposing);
		}

		private void InitializeComponent()
		{
			this.pic = new System.Windows.Forms.PictureBox();
			this.SuspendLayout();
			// 
			// pic
			// 
			this.pic.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top  | System.Windows.Forms.AnchorStyles.Bottom)
				| System.Windows.Forms.AnchorStyles.Left)
				| System.Windows.Forms.AnchorStyles.Right)));
			this.pic.BackColor = System.Drawing.Color.White;
			this.pic.Name = "pic";
			this.pic.Size = new System.Drawing.Size(232, 224);
			this.pic.TabIndex = 0;
			this.pic.TabStop = false;
			this.pic.Paint += new System.Windows.Forms.PaintEventHandler(this.pic_Paint);
			this.pic.MouseDown += new System.Windows.Forms.MouseEventHandler(this.pic_MouseDown);
			this.Controls.AddRange(new System.Windows.Forms.Control[] { this.pic });
			// 
			// BoxCanvas
			// 
			this.Name = "BoxCanvas";
			this.Size = new System.Drawing.Size(232, 224);
			this.ResumeLayout(false);
		}

		private void pic_Paint(object sender, System.Windows.Forms.PaintEventArgs e)
		{
			System.Drawing.Graphics g = e.Graphics;
			Brush fill;
			for (int i=0; i < MAX; i++)
				if ( boxState[i] > IDLE)
				{
					if ( boxState[i] == BLACK )
						fill = new SolidBrush(Color.Black);
					else
						fill = new SolidBrush(boxColor[i % MAXCOLOR]);
					g.FillRectangle(fill,boxX[i],boxY[i],BOXSIZE,BOXSIZE);
				}
		}

		private void pic_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			((EventDemo)Tag).clicks++;
			// A copy, as a hit mover's thread removes itself from the list while it is iterated.
			foreach( BoxMover m in listeners.ToArray() ) // iterate over the listener list
				m.isHit(e.X,e.Y);
		}
	}
}
