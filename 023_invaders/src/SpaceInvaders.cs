/*
 * Builds the game window and holds the shared game state. The constructor loads images and sounds
 * into static fields of the sprite classes, then start creates a ticker, the ship, the alien
 * generator, the missile launcher and the collision detector, which other classes reach through
 * static fields. Key presses only set flags that the ship and launcher act on in their ticks. Hits
 * come back through shieldHit and alienHit, which update the label; running out of shields plays a
 * sound and calls stop, and New Game calls stop and then start.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using Concurrency;
using time;

namespace invaders
{
  public class SpaceInvaders : System.Windows.Forms.Form
  {
    private System.Windows.Forms.Button go;

    /// <summary>
    /// Required designer variable.
    /// </summary>
    private System.ComponentModel.Container components = null;
    public static TimeManager theTicker;
    public static MissileLauncher launcher;
    public static AlienGenerator aliens;
    public static CollisionDetector detector;
    public static SpaceShip ship;
    public static SpaceInvaders score;
    public SpriteCanvas theDisplay;
    private System.Drawing.Image rocket;
    private System.Drawing.Image rocket_hit;
    private System.Drawing.Image missile;
    private System.Drawing.Image alien;
    private AudioClip win, lose;
    private System.Windows.Forms.Label label1;
    private System.Windows.Forms.VScrollBar bar;
    // 16 frames of explosion
    private Image[] explosion= new Image[16];

    public SpaceInvaders()
    {
      //
      // Required for Windows Form Designer support
      //
      InitializeComponent();
      KeyUp += new System.Windows.Forms.KeyEventHandler(this.SpaceInvaders_KeyUp);
      // Must be set before start, since AlienGenerator and Alien read the display through
      // SpaceInvaders.score.
      score= this; // global reference to "self" for access from Sprite
      // load images
      rocket= new Bitmap("image/rocket.gif");
      rocket_hit= new Bitmap("image/rocket_hit.gif");
      missile= new Bitmap("image/missile.gif");
      alien= new Bitmap("image/alien.gif");
      // Files explosion1 to explosion16 fill indices 0 to 15.
      for (int i = 1; i <= explosion.Length; i++) {
	explosion[i-1]= new Bitmap("image/explosion" + i + ".gif");
      }
      // globals
      SpaceShip.rocket= rocket; 
      SpaceShip.rocket_hit= rocket_hit;
      MissileLauncher.missile= missile;
      Explosion.explosion= explosion;
      AlienGenerator.alien= alien;

      Explosion.rumble= new AudioClip("sound\\explosion.au");
      MissileLauncher.shoot= new AudioClip("sound\\shoot.au");
      win= new AudioClip("sound\\win.au");
      lose= new AudioClip("sound\\lose.au");

      start();
    }

    public void start() {
      clear();
      theDisplay.reset();
      // theTicker is assigned before the game objects are built, because the AlienGenerator,
      // MissileLauncher and CollisionDetector constructors register with this static field, and
      // the ship is given it directly.
      theTicker = new TimeManager(40);
      theTicker.addTimed(theDisplay);	
      theTicker.me.Start();
      ship= new SpaceShip(theDisplay.Width/2, theDisplay.Height - 
			  rocket.Height-1, theDisplay, theTicker);
      aliens= new AlienGenerator(ship);
      launcher= new MissileLauncher(ship);
      detector= new CollisionDetector();
    }

    public void stop() {
      theDisplay.endGame();
      // remove everything
      theTicker.removeTimed(theDisplay);
      theTicker.removeTimed(aliens);
      theTicker.removeTimed(launcher);
      theTicker.removeTimed(detector);
      ship.remove();
      theTicker.me.Abort();
    }

    /// <summary>
    /// Clean up any resources being used.
    /// </summary>
    protected override void Dispose( bool disposing )
    {
      if( disposing )
	{
	  if (components != null) 
	    {
	      components.Dispose();
	    }
	}
      base.Dispose( disposing );
      // Closing the form also runs stop, which unregisters the game objects from theTicker and
      // aborts theTicker.me.
      stop();
    }

    /// <summary>
    /// Required method for Designer support - do not modify
    /// the contents of this method with the code editor.
    /// </summary>
    private void InitializeComponent()
    {
      this.go = new System.Windows.Forms.Button();
      this.label1 = new System.Windows.Forms.Label();
      this.theDisplay = new SpriteCanvas();
      this.bar = new System.Windows.Forms.VScrollBar();
      this.SuspendLayout();
      // 
      // go
      // 
      this.go.Location = new System.Drawing.Point(48, 336);
      this.go.Name = "go";
      this.go.Size = new System.Drawing.Size(104, 24);
      this.go.TabIndex = 1;
      this.go.Text = "New Game";
      this.go.Click += new System.EventHandler(this.go_Click);
      // 
      // label1
      // 
      this.label1.Location = new System.Drawing.Point(168, 336);
      this.label1.Name = "label1";
      this.label1.Size = new System.Drawing.Size(224, 24);
      this.label1.TabIndex = 2;
      this.label1.Text = "Shield:";
      this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      // 
      // theDisplay
      // 
      this.theDisplay.Location = new System.Drawing.Point(8, 8);
      this.theDisplay.Name = "theDisplay";
      this.theDisplay.Size = new System.Drawing.Size(456, 312);
      this.theDisplay.TabIndex = 4;
      // 
      // bar
      // 
      this.bar.Location = new System.Drawing.Point(472, 8);
      this.bar.Name = "bar";
      this.bar.Size = new System.Drawing.Size(16, 320);
      this.bar.TabIndex = 5;
      this.bar.Scroll += new System.Windows.Forms.ScrollEventHandler
	(this.bar_Scroll);
      // 
      // SpaceInvaders
      // 
      this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
      this.ClientSize = new System.Drawing.Size(496, 366);
      this.Controls.AddRange(new System.Windows.Forms.Control[] {
							    this.bar,
							    this.theDisplay,
							    this.label1,
							    this.go});
      this.KeyPreview = true;
      this.Name = "SpaceInvaders";
      this.Text = "Space Invaders";
      this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.SpaceInvaders_KeyDown);
      this.ResumeLayout(false);

    }

    /// <summary>
    /// The main entry point for the application.
    /// </summary>
    [STAThread]
    static void Main()
    {
      Console.WriteLine("U for up, H for left, K for right, N for down, space for firing");
      Application.Run(new SpaceInvaders());
    }

    int shields_= 0;
    public int shields {
      get { return shields_; }
      set { shields_= value;
	showCounts();
      }
    }
    int aliens_= 0;
    public int aliensN {
      get { return aliens_; }
      set { aliens_= value;
	showCounts();
      }
    }
    private void showCounts() {
      // Counts may change off the UI thread. In that case the update is queued onto the label's
      // thread and this call returns, and the queued call reads the current fields when it runs.
      if (label1.InvokeRequired) {
	label1.BeginInvoke(new MethodInvoker(showCounts));
	return;
      }
      label1.Text= "Shields: " + shields_ + "    Aliens: " + aliens_;
      label1.Invalidate();
    }
    /** Called from ship when hit by an alien.
     */
    public void shieldHit() {
      shields--;
      // Shields start at 5, so the fifth hit ends the game; more than 20 aliens shot counts as a
      // win, so 21 wins and 20 loses.
      if (shields <= 0) { // game over
	// sound for winning/losing
	if (aliensN > 20) win.Play();
	else lose.Play();
	stop();
      }
    }
    /** Called from aliens when shot by a missile
     */
    public void alienHit() {
      aliensN++;
    }

    public void clear() {
      shields= 5;
      aliensN= 0;
    }


    private void bar_Scroll(object sender, 
			    System.Windows.Forms.ScrollEventArgs e) {
      // The scrollbar value goes to the ticker's delay unchanged.
      theTicker.delay= e.NewValue;
    }

    private void go_Click(object sender, System.EventArgs e) {
      // stop must come first, because start replaces theTicker, and the old one could then no
      // longer be stopped.
      stop(); start();
    }

    /// <summary>
    /// Mono's Button clicks on a Space key-up even when the form took the key-down, so the form
    /// takes the key-up too; otherwise firing would press "New Game" while it has the focus.
    /// </summary>
    private void SpaceInvaders_KeyUp(object sender, System.Windows.Forms.KeyEventArgs e) {
      if (e.KeyCode == Keys.Space) e.Handled= true;
    }

    private void SpaceInvaders_KeyDown(object sender, 
				       System.Windows.Forms.KeyEventArgs e) {
      switch (e.KeyCode) {
      // The ship clears these flags after each tick, so a held key keeps moving it only through
      // repeated KeyDown events.
      case Keys.H: ship.left= true; e.Handled= true; break;
      case Keys.K: ship.right= true; e.Handled= true; break;
      case Keys.U: ship.up= true; e.Handled= true; break;
      case Keys.N: ship.down= true; e.Handled= true; break;
      case Keys.Space: launcher.launchMissile= true; 
	e.Handled= true; break;
      }
    }
  }
}
