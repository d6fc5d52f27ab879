interface class IShape
{
	property double Area { double get(); }
	void Draw();
};

ref class Square : IShape
{
	double side;
public:
	virtual property double Area { double get() { return side * side; } }
	virtual void Draw() {}
};
