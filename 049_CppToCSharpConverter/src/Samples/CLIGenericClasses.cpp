generic<typename T> where T : IComparable<T>
ref class Box
{
	T item;
public:
	Box(T value) : item(value) {}
	bool IsLarger(T other)
	{
		return item->CompareTo(other) > 0;
	}
	property T Item
	{
		T get() { return item; }
	}
};
