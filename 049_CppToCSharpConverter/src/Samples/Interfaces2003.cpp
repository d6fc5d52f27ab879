public __gc __interface IShape
{
	double Area();
};

public __gc class Circle : public IShape
{
	double radius;
public:
	double Area()
	{
		return 3.14159 * radius * radius;
	}
};
