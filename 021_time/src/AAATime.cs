/*
 * Runs registered Timed objects on a clock: a TimeManager loop, meant to run on the thread it
 * holds in me, calls pretick on every registered object and then tick on every one, then sleeps
 * delay milliseconds and repeats. Registration and removal build a new ImmutableList under a lock,
 * while the loop reads the current list without locking and walks it through
 * ImmutableListEnumerator. Lists are prepended, so the loop visits the newest registration first.
 * A TimeStop thrown from either phase prints a message and ends the loop.
 */
using System;
using System.Threading;

/* Linha do tempo */

namespace time
{

  /// <summary>
  /// Thrown from pretick or tick to make run print a message and return.
  /// </summary>
  public class TimeStop : Exception
  { public TimeStop() : base("Time Stop") { } }

  public interface Timed
  { void pretick() ; void tick() ; }

  /* Lista com caudas partilhadas, imutável (logo persistente, logo implicitamente thread-safe) */

  public class TimedList : Timed
  { 

    TimedList next ;
    Timed item ;

    private TimedList(TimedList next, Timed item) 
    { this.next = next ; this.item=item ; }

    public static TimedList add(TimedList list, Timed item)
    { return new TimedList(list,item) ; }

    public static TimedList remove(TimedList list, Timed target)
    { if ( list == null ) return null ; else return list.remove(target) ; }

    /// <summary>
    /// Items are compared by reference and only the first match is dropped; nodes before it are
    /// copied and the tail is shared, so removing B from C→B→A gives a new C→A, and a missing
    /// target returns this list unchanged.
    /// </summary>
    private TimedList remove(Timed target)
    { if ( item == target ) return next ;
      else { TimedList n2 = TimedList.remove(next,target) ;
             if ( n2 == next ) return this ; else return new TimedList(n2,item) ;
           }
    }

    public void pretick() { return ; }
    /// <summary>
    /// Recursing before ticking its own item makes the oldest added item tick first.
    /// </summary>
    public void tick() 
    { if ( next != null ) next.tick() ; 
      item.tick() ;
    }

  }

  /* Canais ou bandas */

  public class TimedConsumer : Timed
  {
    TimeManager clock ;
    int i ;
    object item = null ;

    /// <summary>
    /// Registers itself at once; with Tc of 3 it removes itself during its third tick.
    /// </summary>
    public TimedConsumer(int Tc, TimeManager clock)
    { i = Tc ; 
      this.clock = clock ;
      clock.addTimed(this) ;
    }

    private void accept(object item)
    { if ( item != null ) throw new TimeStop() ;
      this.item = item ;
    }

    public void pretick() { return ; }
    public void tick() 
    { i-- ;
      if ( i == 0 ) clock.removeTimed(this) ; 
    }
  }

  /* NÃO USADO */

  class TimedCountDown : Timed 
  { // Check one tick at a time, use with TimeManager
    TimeManager clock ;
    int i ;
    public TimedCountDown (int N, TimeManager clock) 
    { this.i = N ; 
      this.clock = clock ;
      clock.addTimed(this) ;
    }
    /// <summary>
    /// Removes itself in the pretick after its N-th tick, and because run re-reads the list, it is
    /// not ticked that round.
    /// </summary>
    public void pretick() 
    {  if ( i == 0 ) clock.removeTimed(this) ; }
    public void tick() { i-- ; }
  }

  /* Gestão do tempo */

  public class TimeManager
  {
    public Thread me;

    private int delay_;
    public int delay
    { get { return delay_ ; } 
      set { delay_ = value ; } }

    private ImmutableList clocked = null ;

    /// <summary>
    /// The thread is only created here; it runs nothing until started.
    /// </summary>
    public TimeManager (int d) { delay_=d; me = new Thread(run); }

    /// <summary>
    /// The lock keeps concurrent adds and removes from overwriting each other's new list.
    /// </summary>
    public void addTimed(Timed el)
    { lock (this) { clocked = ImmutableList.add(clocked,el) ; } }

    public void removeTimed(Timed el)
    { lock (this) { clocked = ImmutableList.remove(clocked,el) ; } }

    /* Multithread */

    public void run()
    { try {
      while (true)
      {
        try { ImmutableList l = clocked ;
              if ( l != null ) foreach ( Timed t in l ) 
              { t.pretick() ; }
              // Read again so removals made during pretick already apply to this round's ticks.
              l = clocked ;
              if ( l != null ) foreach ( Timed t in l ) { t.tick() ; }
            }
        catch ( TimeStop )
        { Console.WriteLine("*** TimeStop") ; return ; }

          Thread.Sleep(delay_);
      }
    } catch (Exception) {} }

  }

  /* lista imutável rudimentar */

  /* Usada por TimeManager acima */

  public class ImmutableList {
    
    internal ImmutableList next ;
    internal Object item ;

    private ImmutableList(ImmutableList next, Object item) 
    { this.next = next ; this.item=item ; }

    public static ImmutableList add(ImmutableList list, Object item)
    { return new ImmutableList(list,item) ; }

    public static ImmutableList remove(ImmutableList list, Object target)
    { if ( list == null ) return null ; else return list.remove(target) ; }

    /// <summary>
    /// Same persistent removal as TimedList.remove, for any object.
    /// </summary>
    private ImmutableList remove(Object target)
    { if ( item == target ) return next ;
      else { ImmutableList n2 = ImmutableList.remove(next,target) ;
             if ( n2 == next ) return this ; else return new ImmutableList(n2,item) ;
           }
    }
    public System.Collections.IEnumerator GetEnumerator()
    { return new ImmutableListEnumerator(this) ; }

  }

  /* Usado por TimeManager acima */

  public class ImmutableListEnumerator : System.Collections.IEnumerator
  {
    ImmutableList start ;
    ImmutableList next = null ;
    object cur = null ;

    public ImmutableListEnumerator(ImmutableList l) { next = start = l ; }

    public object Current { get { return cur ; } }
    /// <summary>
    /// Walks from the head, so the newest item is returned first.
    /// </summary>
    public bool MoveNext() 
    { if ( next == null ) return false ;
      else { cur = next.item ; next = next.next ; return true ; }
    }
    public void Reset() { next = start ; }
  }

}
