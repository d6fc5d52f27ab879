__gc class Table
{
public:
	void Fill()
	{
		int numbers __gc[] = new int __gc[10];
		String *names[] = new String*[3];
		numbers[0] = 1;
		names[0] = S"first";
	}
};
