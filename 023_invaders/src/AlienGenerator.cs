/*
 * Spawns aliens at random times and places: each tick counts down a delay, and at zero it creates
 * an Alien at the top, registers it with the collision detector and draws a new delay of 0 to 49
 * ticks. Aliens drift southwest, south or southeast until they are hit or reach an edge.
 */
using System.Drawing;
using time;


namespace invaders
{
 public class AlienGenerator:Timed {
    private Sprite target;
    public static Image alien;
    private int maxX= SpaceInvaders.score.theDisplay.Width-1;
    private int delay= 50;
 
    public AlienGenerator(Sprite target) {
      SpaceInvaders.theTicker.addTimed(this);
      this.target= target;
    }

    public void pretick() {}

    public void tick() {
      delay--;
      if (delay <= 0) {
	Alien a = new Alien(20 + (int)((maxX-20)*Sprite.rnd.NextDouble()));
	SpaceInvaders.detector.addAlien(a);
	delay = (int)(50*Sprite.rnd.NextDouble());
      }
    }
    
    public class Alien:Sprite {
      private int dir;
	
      public Alien(int x)
	: base(alien, x, 0, 
	     SpaceInvaders.score.theDisplay, 
	     SpaceInvaders.theTicker) {
	setIncrement(1+(int)(rnd.NextDouble()*10));
	// set direction
	int dd = (int)(rnd.NextDouble()*10);
	// dd is 0 to 9: 0 to 2 gives southwest, 3 to 6 south, and 7 to 9 southeast.
	if (dd < 3) dir= SOUTHWEST;
	else if (dd < 7) dir= SOUTH;
	else dir= SOUTHEAST;
      }

      public override void hit() {
	// collide and remove
	new Explosion(this);
	SpaceInvaders.score.alienHit();// let SpaceInvaders know that I died
	SpaceInvaders.detector.removeAlien(this);
	remove();
      }

      public override void tick() {
	move(dir);
	// move clamps the alien to these limits, so an alien that reaches the bottom or right edge is
	// removed; the left edge does not remove it.
	if (posY() >= AREA.Height- height-1
	    || posX() >= AREA.Width- width-1) {
	  SpaceInvaders.detector.removeAlien(this);
	  remove();
	}
      }
    }
  }
}
