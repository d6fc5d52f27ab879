using Microsoft.DirectX.DirectSound;
using Microsoft.DirectX;
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Threading;

namespace DirectSound3DDemo
{
	/// <summary>
	/// Main form of the demo.
	/// </summary>
	public class FrmMain : System.Windows.Forms.Form
	{
		#region Members

		// The DirectSound Device
		private Device						dSound;
		// The buffer containing the sound to be played
		private SecondaryBuffer				sound;
		// The buffer containing the 3D parameters of the sound
		private Buffer3D					sound3D;
		// The object containing the 3D parameters of the listener
		private Listener3D					listener;
		// Control where the sound effect will take place
		private FlickerFreePanel			pnlMain;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Label lblSoundPos;
		private System.Windows.Forms.Button btnRotate;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.TrackBar trkHeight;
		private System.Windows.Forms.Label label4;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		// The file name of the audio file
		private string						currFile =	Application.StartupPath + @"\AudioMono.wav";
		// stores the current state of the mouse (button pressed or not)
		private bool						mouseDown = false;
		// becomes true when the sound source is rotating
		private bool						rotating = false;
		// the ray of the sound source circular path
		private int							ray = 0;
		// the current angle of the sound source
		private int							angle = 0;
		// the height of the sound source, expressed in meters
		private int							h = 0;
		#endregion
		#region C'tor, Dispose
		/// <summary>
		/// Form ctor, create DirectSound objects and prepare the demo for playing
		/// </summary>
		public FrmMain()
		{
			// Required for Windows Form Designer support

			InitializeComponent();

			// Finish initialization
			pnlMain.MouseDown += new MouseEventHandler(pnlMain_MouseDown);
			pnlMain.MouseMove += new MouseEventHandler(pnlMain_MouseMove);
			pnlMain.MouseUp += new MouseEventHandler(pnlMain_MouseUp);

			// start playing sound
			prepareSound(currFile);
		}

		/// <summary>
		/// Clean up the designer components
		/// </summary>
		/// <param name="disposing"></param>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if( components != null )
					components.Dispose();
			}
			base.Dispose( disposing );
		}

		#endregion

		#region Windows Forms Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.pnlMain = new FlickerFreePanel();
			this.label1 = new System.Windows.Forms.Label();
			this.label2 = new System.Windows.Forms.Label();
			this.lblSoundPos = new System.Windows.Forms.Label();
			this.btnRotate = new System.Windows.Forms.Button();
			this.label3 = new System.Windows.Forms.Label();
			this.trkHeight = new System.Windows.Forms.TrackBar();
			this.label4 = new System.Windows.Forms.Label();
			((System.ComponentModel.ISupportInitialize)(this.trkHeight)).BeginInit();
			this.SuspendLayout();
			// 
			// pnlMain
			// 
			this.pnlMain.BackColor = System.Drawing.Color.Black;
			this.pnlMain.Location = new System.Drawing.Point(8, 8);
			this.pnlMain.Name = "pnlMain";
			this.pnlMain.Size = new System.Drawing.Size(312, 312);
			this.pnlMain.TabIndex = 0;
			this.pnlMain.Paint += new System.Windows.Forms.PaintEventHandler(this.pnlMain_Paint);
			// 
			// label1
			// 
			this.label1.Location = new System.Drawing.Point(328, 8);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(232, 32);
			this.label1.TabIndex = 1;
			this.label1.Text = "Red dot is the sound source, Green dot is the listener.";
			// 
			// label2
			// 
			this.label2.Location = new System.Drawing.Point(328, 48);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(96, 16);
			this.label2.TabIndex = 2;
			this.label2.Text = "Sound Position";
			this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// lblSoundPos
			// 
			this.lblSoundPos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.lblSoundPos.Location = new System.Drawing.Point(432, 48);
			this.lblSoundPos.Name = "lblSoundPos";
			this.lblSoundPos.Size = new System.Drawing.Size(104, 16);
			this.lblSoundPos.TabIndex = 3;
			this.lblSoundPos.Text = "10, 10, 0";
			this.lblSoundPos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// btnRotate
			// 
			this.btnRotate.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.btnRotate.Location = new System.Drawing.Point(336, 72);
			this.btnRotate.Name = "btnRotate";
			this.btnRotate.Size = new System.Drawing.Size(216, 24);
			this.btnRotate.TabIndex = 4;
			this.btnRotate.Text = "Rotate Source";
			this.btnRotate.Click += new System.EventHandler(this.btnRotate_Click);
			// 
			// label3
			// 
			this.label3.Location = new System.Drawing.Point(336, 112);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(72, 32);
			this.label3.TabIndex = 5;
			this.label3.Text = "Height of the sound source";
			this.label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// trkHeight
			// 
			this.trkHeight.Location = new System.Drawing.Point(352, 152);
			this.trkHeight.Maximum = 50;
			this.trkHeight.Minimum = -50;
			this.trkHeight.Name = "trkHeight";
			this.trkHeight.Orientation = System.Windows.Forms.Orientation.Vertical;
			this.trkHeight.Size = new System.Drawing.Size(45, 168);
			this.trkHeight.TabIndex = 6;
			this.trkHeight.TickFrequency = 10;
			this.trkHeight.TickStyle = System.Windows.Forms.TickStyle.Both;
			this.trkHeight.Scroll += new System.EventHandler(this.trkHeight_Scroll);
			// 
			// label4
			// 
			this.label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.label4.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.label4.Location = new System.Drawing.Point(416, 112);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(136, 200);
			this.label4.TabIndex = 7;
			this.label4.Text = "Instructions: click and drag on the black panel to move the sound source. Hit on " +
				"\'Rotate Source\' to make the source rotating around the center. Scroll the trackb" +
				"ar to move up and down the source in the 3D space (effects may be noticeable onl" +
				"y on surround systems).";
			this.label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// FrmMain
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(570, 328);
			this.Controls.Add(this.label4);
			this.Controls.Add(this.trkHeight);
			this.Controls.Add(this.label3);
			this.Controls.Add(this.btnRotate);
			this.Controls.Add(this.lblSoundPos);
			this.Controls.Add(this.label2);
			this.Controls.Add(this.label1);
			this.Controls.Add(this.pnlMain);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.MaximizeBox = false;
			this.Name = "FrmMain";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "DirectSound3D";
			((System.ComponentModel.ISupportInitialize)(this.trkHeight)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// The main entry point for the application.
		/// </summary>
		[STAThread]
		static void Main() 
		{
			Application.Run(new FrmMain());
		}

		#region DSound Related Methods
		/// <summary>
		/// This function create the device and prepare the demo for
		/// playing the sound.
		/// </summary>
		private void prepareSound(string file)
		{
			// Device settings
			dSound = new Device();
			// This needs the window handle, so it runs after InitializeComponent. It must come
			// before any buffer is created.
			dSound.SetCooperativeLevel(this.Handle,CooperativeLevel.Priority);

			// Create buffer description with 3D control
			BufferDescription bufferDesc = new BufferDescription();
			bufferDesc.Control3D			= true;
			bufferDesc.ControlVolume		= true;
			bufferDesc.ControlFrequency		= true;
			// A buffer with 3D control accepts only mono wave data, so the loaded file must be
			// mono.
			bufferDesc.Guid3DAlgorithm		= DSoundHelper.Guid3DAlgorithmHrtfFull;

			// Create a buffer to play a wave file
			sound = new SecondaryBuffer(currFile,bufferDesc,dSound);

			// Prepare 3D properties for the sound buffer.
			sound3D = new Buffer3D(sound);	// Get the 3D interface
			// Positions of this buffer are taken relative to the listener instead of in world
			// coordinates.
			sound3D.Mode = Mode3D.HeadRelative;
			// Prepare 3D properties for the listener.  The listener must be
			// created from a primary buffer.  (It requires less overhead that way.)
			Microsoft.DirectX.DirectSound.Buffer				buffer;			
			BufferDescription	primaryDesc = new BufferDescription();
			primaryDesc.PrimaryBuffer			= true;
			primaryDesc.Control3D				= true;	
			buffer								= new Microsoft.DirectX.DirectSound.Buffer(primaryDesc,dSound);
			listener							= new Listener3D(buffer);

			// Set default settings.
			// Move the listener to the center.
			Vector3							pos = new Vector3(0.0f, 0.0f, 0.0f);
			listener.Position					= pos;
			// Move the sound to initial position
			pos									= new Vector3(10.0f, 10.0f, 0.0f);
			sound3D.Position					= pos;
			// Point the listener straight ahead.
			Listener3DOrientation	orient		= new Listener3DOrientation();
			// Front and Top must be at right angles to each other.
			orient.Front						= new Vector3(1, 0, 0);
			orient.Top							= new Vector3(0, 1, 0);
			listener.Orientation				= orient;
			// Set the minimum distance of the sound source
			sound3D.MinDistance					= 50;
			// Set doppler
			listener.DopplerFactor				= 10;
			// Play the sound
			sound.Play(0, BufferPlayFlags.Looping );
		}
		#endregion

		#region Drawing, Events Methods
		/// <summary>
		/// The paint event for the panel
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void pnlMain_Paint(object sender, System.Windows.Forms.PaintEventArgs e)
		{
			try
			{
				// get listener and source position
				Vector3					lpos = listener.Position;
				Vector3					spos = sound3D.Position;
				// Pixels are centre + X and centre − Y, the inverse of the mouse mapping. The −4
				// offset centres each 8-pixel dot. Z is not drawn.
				Graphics				g = e.Graphics;
				// draws the two axis
				g.DrawLine(Pens.Blue, pnlMain.Width / 2, 0, pnlMain.Width / 2, pnlMain.Height);
				g.DrawLine(Pens.Blue, 0, pnlMain.Height / 2, pnlMain.Width, pnlMain.Height / 2);
				// draws the listener symbol
				g.DrawEllipse(Pens.Green, pnlMain.Width / 2 + lpos.X - 4, pnlMain.Height / 2 - lpos.Y - 4, 8, 8);
				g.FillEllipse(Brushes.Green, pnlMain.Width / 2 + lpos.X - 4, pnlMain.Height / 2 - lpos.Y - 4, 8, 8);
				// draws the sound source symbol
				g.DrawEllipse(Pens.Red, pnlMain.Width / 2 + spos.X - 4, pnlMain.Height / 2 - spos.Y - 4, 8, 8);
				g.FillEllipse(Brushes.Red, pnlMain.Width / 2 + spos.X - 4, pnlMain.Height / 2 - spos.Y - 4, 8, 8);
			}
			catch
			{
				// may cause exception if 'sound3D' is not yet initialized
				// by the 'prepareSound' method
			}
		}

		/// <summary>
		/// Check the movement for the sound source
		/// </summary>
		/// <param name="sender">Source</param>
		/// <param name="e">Event</param>
		private void pnlMain_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			mouseDown	= true;
			if (! rotating)
			{
				// set new sound source position
				Vector3	p = new Vector3(-pnlMain.Width / 2 + e.X, pnlMain.Height / 2 - e.Y, h);
				// The panel centre is the origin and Y grows upward, one pixel per unit. On the
				// 312-pixel panel a click at (200, 100) gives (44, 56). Z keeps the slider height.
				sound3D.Position = p;
				// update label
				lblSoundPos.Text = p.X.ToString() + ", " + p.Y.ToString() + ", " + h.ToString();
				// update drawing
				pnlMain.Refresh();
			}
		}

		/// <summary>
		/// Track the movement of the sound source
		/// </summary>
		/// <param name="sender">Source</param>
		/// <param name="e">Event</param>
		private void pnlMain_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			if (mouseDown && ! rotating)
			{
				// set new sound source position
				Vector3	p = new Vector3(-pnlMain.Width / 2 + e.X, pnlMain.Height / 2 - e.Y, h);
				sound3D.Position = p;
				// update label
				lblSoundPos.Text = p.X.ToString() + ", " + p.Y.ToString() + ", " + h.ToString();
				// update drawing
				pnlMain.Refresh();
			}
		}

		/// <summary>
		/// Check the movement for the sound source
		/// </summary>
		/// <param name="sender">Source</param>
		/// <param name="e">Event</param>
		private void pnlMain_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			mouseDown	= false;
		}

		/// <summary>
		/// Start the thread for rotating the sound source
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void btnRotate_Click(object sender, System.EventArgs e)
		{
			if (rotating)
			{
				// It was rotating, so stop it
				rotating			= false;
				btnRotate.Text		= "Rotate Source";
			}
			else
			{
				btnRotate.Text		= "Stop Rotation";
				// get the distance and the angle at the moment the sound 
				// get in rotating mode.
				ray	= (int) Math.Round(Math.Sqrt(Math.Pow(sound3D.Position.X, 2.0) + 
					Math.Pow(sound3D.Position.Y, 2.0)));
				// Ray and angle use only X and Y, with the angle in degrees. A source at (10, 10)
				// gives ray 14 (√200 ≈ 14.14, rounded) and angle 45. Atan2 returns values from
				// -180 to 180.
				angle = (int) Math.Round((Math.Atan2(sound3D.Position.Y, sound3D.Position.X) * 180 / Math.PI));
				// Now start the thread that rotates the sound
				Thread t			= new Thread(new ThreadStart(this.rotator));
				// Set before Start so the new thread's loop condition is already true. If it were
				// set afterwards, the thread could read false and exit at once.
				rotating			= true;
				t.Start();
			}
		}

		/// <summary>
		/// thread that control the rotation of the sound source
		/// </summary>
		private void rotator()
		{
			// Copy the starting values
			int		r				= ray;
			int		a				= angle;
			// Run until the source is stopped
			while(rotating)
			{
				// if the angle is odd, increment it
				if ((a % 2) != 0)
					a++;
				// compute new position for the sound source
				Vector3 p = new Vector3((float)(Math.Cos((a * Math.PI) / 180) * r), 
					(float)(Math.Sin((a * Math.PI) / 180) * r), h);
				// Set them
				sound3D.Position = p;
				// Update label and drawing on the UI thread
				try
				{
					if (! IsDisposed)
						BeginInvoke(new MethodInvoker(updateRotationDisplay));
				}
				catch (InvalidOperationException)
				{
					// the form handle is gone once the form has closed
				}
				// If we got a round, reset angle
				a += 2;
				// The angle is kept even before stepping by 2, so it lands exactly on 360 and
				// wraps. A negative start from Atan2 counts up through zero first, e.g. -45
				// becomes -44, -42, … 358, then 0.
				if (a == 360)
					a = 0;

				// At 2 degrees every 50 ms, one full circle takes 180 steps, about 9 seconds.
				Thread.Sleep(50);
			}
		}

		/// <summary>
		/// Shows the current sound source position; runs on the UI thread
		/// </summary>
		private void updateRotationDisplay()
		{
			Vector3 p = sound3D.Position;
			lblSoundPos.Text	= string.Format("{0:N0}", p.X) + ", " + 
				string.Format("{0:N0}", p.Y) + ", " + h;
			pnlMain.Refresh();
		}

		/// <summary>
		/// Check the trackbar tha change the height of the sound source
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void trkHeight_Scroll(object sender, System.EventArgs e)
		{
			// Stored so later drags and rotation steps keep the height. The slider limits it to
			// -50..50.
			h = trkHeight.Value;
			// also set again the sound position (for updating the label)
			Vector3 p	= sound3D.Position;
			// Only Z changes; X and Y stay where the source was.
			p.Z			= h;
			sound3D.Position	= p;
			lblSoundPos.Text	= string.Format("{0:N0}", p.X) + ", " + 
				string.Format("{0:N0}", p.Y) + ", " + h;
		}
		#endregion

		/// <summary>
		/// When the form get closed, stop the other thread
		/// </summary>
		/// <param name="e"></param>
		protected override void OnClosed(EventArgs e)
		{
			// Clearing the flag ends the rotator loop. That thread is a foreground thread, so
			// while it keeps looping the process would not exit.
			rotating = false;
			base.OnClosed (e);
		}
	}

	/// <summary>
	/// Double buffering, with all painting done in WM_PAINT, keeps each Refresh from erasing the
	/// background first, which would flicker.
	/// </summary>
	public class FlickerFreePanel : System.Windows.Forms.Panel
	{
		public FlickerFreePanel()
		{
			SetStyle(System.Windows.Forms.ControlStyles.DoubleBuffer,true);
			SetStyle(System.Windows.Forms.ControlStyles.UserPaint,true);
			SetStyle(System.Windows.Forms.ControlStyles.AllPaintingInWmPaint,true);
		}
	}
}
