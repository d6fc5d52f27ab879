#include <vector>
#include <memory>

enum class Color { Red, Green, Blue };

class Widget
{
public:
	Widget() = default;
	int Total(const std::vector<int> &values)
	{
		auto sum = 0;
		for (auto value : values)
			sum += value;
		auto twice = [](int x) { return x * 2; };
		return twice(sum);
	}
	Color color = Color::Red;
	std::nullptr_t nothing = nullptr;
};
