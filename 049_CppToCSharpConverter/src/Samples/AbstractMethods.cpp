class Shape
{
public:
	virtual double Area() const = 0;
	virtual void Draw() = 0;
	virtual ~Shape() {}
};

class Square : public Shape
{
private:
	double side;
public:
	Square(double s) : side(s) {}
	double Area() const { return side * side; }
	void Draw() {}
};
