class Logger
{
public:
	void Write(const char *text, int level = 0, bool newLine = true)
	{
		if (level > 0 && newLine)
			Count++;
	}
	int Count;
};
