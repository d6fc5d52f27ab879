class Animal
{
protected:
	int legs;
public:
	Animal(int count) : legs(count) {}
	virtual void Speak() {}
	int Legs() { return legs; }
};

class Dog : public Animal
{
public:
	Dog() : Animal(4) {}
	void Speak() override {}
};
