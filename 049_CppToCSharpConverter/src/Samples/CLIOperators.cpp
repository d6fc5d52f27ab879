value struct Vector
{
	double x, y;
	Vector(double px, double py) : x(px), y(py) {}
	static Vector operator + (Vector a, Vector b)
	{
		return Vector(a.x + b.x, a.y + b.y);
	}
	static bool operator == (Vector a, Vector b)
	{
		return a.x == b.x && a.y == b.y;
	}
};
