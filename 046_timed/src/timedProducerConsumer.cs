/*
 * Sets up a producer with period 2, a consumer with period 3 and a ticker, registers each with a
 * TimeManager, then starts it. The producer pushes a new object to the consumer at the start of
 * each of its periods.
 */
using System;

using time;

namespace timed {
class TimedProducerConsumer {
[STAThread]
static void Main (string[] args) {
new ProducerConsumer ();}}

class ProducerConsumer {
Producer producer;
Consumer consumer;
Ticker ticker;
TimeManager clock =new TimeManager (1000);

public ProducerConsumer () {
producer=new Producer (2, this);
consumer=new Consumer (3, this);
ticker=new Ticker (this);
clock.me.Start ();}

class Consumer:Timed {
int Tc; int t;
object consuming=null;
ProducerConsumer pc;

public Consumer (int Tc, ProducerConsumer p) {
this.Tc=Tc;
t=1;
pc=p;
pc.clock.addTimed(this);}

public void item (object x) {
Console.WriteLine ("Transfer");
// An item arriving while the previous one is still held raises TimeStop instead of being queued.
if (consuming!=null) throw new TimeStop ();
consuming=x;}

public void pretick() {}

public void tick() {
Console.WriteLine ("Tick consumer " +(consuming!=null));
if (consuming==null) return;
// With Tc=3 an item is held through three ticks (t goes 1, 2, 3), then released and t resets.
if (t<Tc) t++;
else if (t==Tc) {consuming=null; t=1;}}}

class Producer:Timed {
int Tp; int t;
ProducerConsumer pc;

public Producer (int Tp, ProducerConsumer p) {
this.Tp=Tp;
t=1;
pc=p;
pc.clock.addTimed(this);}

public void pretick () {
// Only when t is 1, so once every Tp ticks.
if (t==1) pc.consumer.item (new object ());}

public void tick() {
Console.WriteLine ("Tick producer");
if (t<Tp) t++;
else if (t==Tp) t=1;}}

class Ticker:Timed {

public Ticker (ProducerConsumer pc) {
pc.clock.addTimed(this);}

public void pretick() {}
public void tick() {Console.WriteLine ("Tick start");}}}}
