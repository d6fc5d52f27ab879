public __gc class Person
{
	String *name;
	int scores __gc[];
public:
	__property String *get_Name()
	{
		return name;
	}
	__property void set_Name(String *value)
	{
		name = value;
	}
	__property int get_Score(int index)
	{
		return scores[index];
	}
};
