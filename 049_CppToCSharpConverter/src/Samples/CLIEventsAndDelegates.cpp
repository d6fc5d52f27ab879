delegate void ChangedHandler(Object ^sender, int value);

ref class Counter
{
	int count;
public:
	event ChangedHandler ^Changed;
	void Increment()
	{
		count++;
		Changed(this, count);
	}
};
