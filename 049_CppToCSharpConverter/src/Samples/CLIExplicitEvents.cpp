delegate void TickHandler(int tick);

ref class Clock
{
	TickHandler ^handler;
public:
	event TickHandler ^Tick
	{
		void add(TickHandler ^value)
		{
			handler += value;
		}
		void remove(TickHandler ^value)
		{
			handler -= value;
		}
		void raise(int tick)
		{
			if (handler != nullptr)
				handler(tick);
		}
	}
};
