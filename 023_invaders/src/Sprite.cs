using System;
using System.Drawing;
using time;

namespace invaders
{
  public class Sprite : Timed
  {
    /// <summary>
    /// Direction codes for move(), running clockwise from north in 45-degree steps.
    /// </summary>
    public const int NORTH= 0;
    public const int NORTHEAST=1;
    public const int EAST= 2;
    public const int SOUTHEAST= 3;
    public const int SOUTH= 4;
    public const int SOUTHWEST= 5;
    public const int WEST= 6;
    public const int NORTHWEST= 7;

    protected int x;
    protected int y;
    /** icon is the picture to paint for a spite
     */ 
    protected Image icon; 
    protected SpriteCanvas display;
    protected TimeManager ticker; 
    /// <summary>
    /// Taken from the display size once, at construction; move() clamps against it.
    /// </summary>
    protected Size AREA;
    protected int height;
    protected int width;
    /**
     * show determines whether the sprite is painted when display is repainted
     */ 
    protected bool show= true;
    protected int incVal= 2;
    public static Random rnd= new Random();
    
    /** the icon is centered on the center of parent
     */
    public Sprite(Image icon, Sprite parent): this(
                icon, 
                parent.centerX()-icon.Width/2, 
                parent.centerY()-icon.Height/2, parent) {    
    }

    /** uses the display and ticker of parent
     */
    public Sprite(Image icon, int x, int y, Sprite parent) : this(
                        icon, x, y, 
                        parent.display, 
                        parent.ticker) {
    }

    /// <summary>
    /// Registers the sprite with both the ticker and the display, so it is ticked and painted until
    /// remove() is called.
    /// </summary>
    public Sprite(Image icon, int x, int y, 
                  SpriteCanvas disp, TimeManager tick) {
      this.x= x;
      this.y= y;
      this.icon= icon;
      display = disp;
      ticker = tick;
      ticker.addTimed(this);
      display.addSprite(this);
      AREA= display.Size;
      height= icon.Height;
      width= icon.Width;
    }
 
    /** tick method, defined in sub-class 
     */ 
    public virtual void tick() {
    }
    /** precomputation; defined in sub-class.
     */
    public virtual void pretick() {
    }

    public void setIncrement(int val) {
      incVal= val;
    }

    /// <summary>
    /// An unknown direction code leaves the position unchanged, but the bounds clamp below still
    /// runs.
    /// </summary>
    public void move(int dir) {
      switch (dir)
	{
	case NORTH:
	  y= y- incVal; break;
	case NORTHEAST:
	  y= y- incVal; x= x+ incVal; break;
	case EAST:
	  x= x+incVal; break;
	case SOUTHEAST:
	  y= y+incVal; x= x+ incVal; break;
	case SOUTH:
	  y= y+ incVal; break;
	case SOUTHWEST:
	  y= y+ incVal; x= x-incVal; break;
	case WEST:
	  x= x-incVal; break;
	case NORTHWEST:
	  y= y-incVal; x=x- incVal; break;
	}
      // bounds check
      if (x<0) x=0; 
      // Keeps the whole icon inside the area with one pixel to spare: with a width of 456 and a
      // 40-pixel icon, x ends at 415 at most.
      if (x>= AREA.Width- width) x= AREA.Width- width-1;
      if (y<0) y=0; 
      if (y>= AREA.Height- height) 
	y= AREA.Height- height-1;
    }

    /** paint is called from SpriteCanvas to display the sprite
     */ 
    public void paint(Graphics g) {
      if (show) g.DrawImage(icon, x, y);
    }

    public void flash() {
      show= ! show;
    }

    /** It's useful to use the center of sprites when adding them to other
     * sprites, so provide centerX and centerY also.
     */
    public int centerX() {
      return x+ width/2;
    }
    public int centerY() {
      return y+ height/2;
    }

    /** access to x and y of upper left corner
     */ 
    public int posX() {
      return x;
    }
    public int posY() {
      return y;
    }

    /** remove from the ticker and from the sprite list
     */ 
    public void remove() {
      ticker.removeTimed(this);
      display.removeSprite(this);
    }

    /** Change the icon
     */
    public void setImage(Image i) {
      icon= i;
    }

    /// <summary>
    /// Only this sprite's center is tested against the target's rectangle, with strict bounds, so
    /// touching edges do not count.
    /// </summary>
    public bool collide(Sprite target) {
      return centerX()> target.x  && centerX()< target.x+target.width
	&& centerY()> target.y && centerY()< target.y+target.height;
    }

    public virtual void hit() {
      // default is nothing
    }
  }
}
