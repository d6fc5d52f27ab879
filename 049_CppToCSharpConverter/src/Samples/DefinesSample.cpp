#define MAX_ITEMS 100
#define PI 3.14159
#define SQUARE(x) ((x) * (x))
#define DEBUG_BUILD

class Circle
{
public:
	double Area(double radius)
	{
#ifdef DEBUG_BUILD
		count++;
#endif
		return PI * SQUARE(radius);
	}
	int count;
	int items[MAX_ITEMS];
};
