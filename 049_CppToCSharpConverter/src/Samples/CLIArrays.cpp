ref class Matrix
{
public:
	void Build()
	{
		array<int> ^numbers = gcnew array<int>(10);
		array<String^> ^names = gcnew array<String^> { "one", "two" };
		array<double, 2> ^grid = gcnew array<double, 2>(3, 4);
		numbers[0] = names->Length;
		grid[1, 2] = 0.5;
	}
};
