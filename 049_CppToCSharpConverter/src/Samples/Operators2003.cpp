public __value struct Money
{
	int cents;
	static Money op_Addition(Money a, Money b)
	{
		Money result;
		result.cents = a.cents + b.cents;
		return result;
	}
	static bool op_Equality(Money a, Money b)
	{
		return a.cents == b.cents;
	}
};
