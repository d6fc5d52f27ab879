using System.Drawing;
using time;

namespace invaders {
 /** SpaceShip is the ship that flies around the screen and can be hit
  * by an alien or destroyed by a missile.
  */ 
 public class SpaceShip:Sprite {
    public static Image rocket;
    public static Image rocket_hit;
    private int speed= 6; 
    private int hitpause = 0;
    public bool left = false;
    public bool right = false;
    public bool up = false;
    public bool down = false ;
    
    public SpaceShip(int x, int y, SpriteCanvas disp, TimeManager tick)
      : base(rocket, x, y, disp, tick) {
      setIncrement(speed);
    }

    public override void hit() {
      // For 10 ticks the ship shows the hit image and ignores movement.
      hitpause= 10;
      setImage(rocket_hit);
      SpaceInvaders.score.shieldHit();
    }

    public override void tick() {
      if (hitpause > 0) {
	hitpause--;
	if (hitpause == 0) setImage(rocket);
	// Returning skips the flag reset below, so keys pressed during the pause move the ship once it
	// ends.
	return;
      }
      if (left) move(6); 
      if (right) move(2); 
      if (up) move(0); 
      if (down) move(4);
      // clear flags after moves are executed
      left= false; right= false; up= false; down= false;
    }
 }
}
