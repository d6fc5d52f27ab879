/*
 * Turns a fire request into a missile: the key handler sets launchMissile, and the next tick
 * clears it, creates a Missile at the owner's horizontal center and top edge, registers it with
 * the collision detector and plays the sound. Missiles rise 10 pixels per tick and leave the
 * detector and screen when hit or at the top.
 */
using System.Drawing;
using Concurrency;
using time;


namespace invaders
{
 public class MissileLauncher:Timed {
    private Sprite owner;
    public bool launchMissile= false;
    public static AudioClip shoot;
    public static Image missile;
    
    public MissileLauncher(Sprite owner) {    
      SpaceInvaders.theTicker.addTimed(this);
      this.owner= owner;
    }

    public void pretick() {
    }

    public void tick() {
      if (launchMissile) {
	launchMissile= false;
	SpaceInvaders.detector.addMissile(
	   new Missile(owner));
	shoot.Play();
      }
    }

    public class Missile:Sprite {
      private int speed= 10; 

      public Missile(Sprite owner)
	: base(missile, owner.centerX()- missile.Width/2, owner.posY(), owner) {
	setIncrement(speed);
      }

      public override void hit() {
	SpaceInvaders.detector.removeMissile(this);
	remove();
      }

      public override void tick() {
	move(NORTH);
	if (posY() <= 0) {
	  SpaceInvaders.detector.removeMissile(this);
	  remove();
	}
      }
    }
  }
}
