class Point
{
public:
	int x, y;
	Point(int px, int py) : x(px), y(py) {}
	Point operator + (const Point &other) const
	{
		return Point(x + other.x, y + other.y);
	}
	bool operator == (const Point &other) const
	{
		return x == other.x && y == other.y;
	}
	bool operator != (const Point &other) const
	{
		return !(*this == other);
	}
};
