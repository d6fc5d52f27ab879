using time;

namespace invaders
{
  /** This class finds collisions between sprites and notifies
   * the sprites when hits occur.
   */ 
  public class CollisionDetector : Timed
  {
     private ImmutableList aliens= null;
     private ImmutableList missiles= null;

     /// <summary>
     /// Registers with the current ticker, so theTicker must already exist.
     /// </summary>
     public CollisionDetector() {
       SpaceInvaders.theTicker.addTimed(this);
     }

     public void addAlien(Sprite a) {
       aliens= ImmutableList.add(aliens, a);
     }

     public void removeAlien(Sprite a) {
       aliens= ImmutableList.remove(aliens, a);
     }

     public void addMissile(Sprite m) {
       missiles= ImmutableList.add(missiles, m); 
     }

     public void removeMissile(Sprite m) {
       missiles= ImmutableList.remove(missiles, m);
     }
     
     /** This method determines if there are any collisions between
      * aliens and the ship, or aliens and missiles, and notifies 
      * sprites accordingly.
      */
     public void pretick() {
       if (aliens == null) return;
       // foreach keeps the list it started with, so removals made by hit() take effect on the next
       // pass. Each alien is checked against the ship first, then against every missile.
       foreach (Sprite a in aliens) {
	 // check for an alien hitting the ship
	 if (a.collide(SpaceInvaders.ship)) { 
	   SpaceInvaders.ship.hit();   
	   a.hit();
	 } 
	 // now loop though each missile, check if hit
	 if (missiles != null)
	   foreach (Sprite m in missiles) 
	     if (a.collide(m)) {  a.hit(); m.hit(); }
       } 
     }

     public void tick() {
     }
  }
}
