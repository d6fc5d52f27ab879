class IntList
{
private:
	int items[100];
public:
	int &operator [](int index)
	{
		return items[index];
	}
	const int &operator [](int index) const
	{
		return items[index];
	}
};
