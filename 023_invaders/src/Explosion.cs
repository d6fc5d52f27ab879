/*
 * Shows a short explosion centered on the sprite passed in: the sound starts on creation, each
 * tick shows the next frame, and the sprite removes itself after the last frame.
 */
using System.Drawing;
using Concurrency;
using time;


namespace invaders {
 /** an explosion sprite
  */
 public class Explosion:Sprite {
    public static Image[] explosion;
    public static AudioClip rumble;
    private int currentFrame= 0;
    
    // the explosion is centered on the parent
    public Explosion(Sprite parent):base(explosion[0], parent) {
      rumble.Play();
    }

    public override void tick() {
      currentFrame++;
      if (currentFrame < explosion.Length) {
	setImage(explosion[currentFrame]);
      } else {
	remove();
      }
    }
 }
}
