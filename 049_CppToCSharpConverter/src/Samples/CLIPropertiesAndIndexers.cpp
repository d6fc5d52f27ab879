ref class Inventory
{
	array<int> ^counts;
	String ^name;
public:
	property String ^Name
	{
		String ^get() { return name; }
		void set(String ^value) { name = value; }
	}
	property int default[int]
	{
		int get(int index) { return counts[index]; }
		void set(int index, int value) { counts[index] = value; }
	}
	property int Size;
};
