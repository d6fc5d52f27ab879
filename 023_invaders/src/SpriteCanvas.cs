/*
 * Draws the game: sprites register and unregister themselves here, and on each pretick the canvas,
 * which is registered with the ticker, invalidates itself and its child picture box. The picture
 * box's Paint handler then draws every registered sprite over the space background image.
 */
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

using Concurrency;
using time;

namespace invaders
{
  public class SpriteCanvas : System.Windows.Forms.UserControl, time.Timed
  {
    private System.Windows.Forms.PictureBox pic;
    /// <summary> 
    /// Required designer variable.
    /// </summary>
    private System.ComponentModel.Container components = null;
    /// <summary>
    /// Null stands for no sprites. add and remove assign the list that ImmutableList returns
    /// instead of changing it in place, and reset drops all sprites by setting it back to null.
    /// </summary>
    private ImmutableList sprites= null;
    public bool ended= false;

    public SpriteCanvas()
    {
      // This call is required by the Windows.Forms Designer.
      InitializeComponent();
    }

    public void reset() {
      ended= false;
      sprites= null;
    }

    public void addSprite( Sprite p ) {    
      sprites = ImmutableList.add( sprites, p );
    }

    public void removeSprite( Sprite p ) {    
      sprites = ImmutableList.remove( sprites, p );
    }

    /** repaint the panel after all ticks are complete
     */ 
    public void pretick() {
      Invalidate(true);
    }
    public void tick() {}

    public void endGame() {
      ended= true;
      Invalidate(true);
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
    }

    #region Component Designer generated code
    /// <summary>
    /// Required method for Designer support - do not modify 
    /// the contents of this method with the code editor.
    /// </summary>
    private void InitializeComponent()
    {
      System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(SpriteCanvas));
      this.pic = new System.Windows.Forms.PictureBox();
      this.SuspendLayout();
      // 
      // pic
      // 
      this.pic.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
							      | System.Windows.Forms.AnchorStyles.Left) 
							     | System.Windows.Forms.AnchorStyles.Right));
      this.pic.BackgroundImage = new System.Drawing.Bitmap
	("image/space.gif");
      this.pic.Location = new System.Drawing.Point(8, 0);
      this.pic.Name = "pic";
      this.pic.Size = new System.Drawing.Size(432, 304);
      this.pic.TabIndex = 0;
      this.pic.TabStop = false;
      this.pic.Paint += new System.Windows.Forms.PaintEventHandler(this.pic_Paint);
      // 
      // SpriteCanvas
      // 
      this.Controls.AddRange(new System.Windows.Forms.Control[] {
							  this.pic});
      this.Name = "SpriteCanvas";
      this.Size = new System.Drawing.Size(448, 312);
      this.ResumeLayout(false);

    }
    #endregion

    private void pic_Paint(object sender, System.Windows.Forms.PaintEventArgs e) {
      Graphics g= e.Graphics;
      // The null check covers the time before the first sprite is added and the time after reset.
      if (sprites != null)
	foreach (Sprite sprite in sprites) sprite.paint(g);
    }

  }
}
