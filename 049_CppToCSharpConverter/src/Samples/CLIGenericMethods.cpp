ref class Utility
{
public:
	generic<typename T>
	static void Swap(T %first, T %second)
	{
		T temp = first;
		first = second;
		second = temp;
	}
	generic<typename T> where T : gcnew()
	static T Create()
	{
		return gcnew T();
	}
};
