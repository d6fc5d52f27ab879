#include <cstdarg>

int Sum(int count, ...)
{
	va_list args;
	va_start(args, count);
	int total = 0;
	for (int i = 0; i < count; i++)
		total += va_arg(args, int);
	va_end(args);
	return total;
}
