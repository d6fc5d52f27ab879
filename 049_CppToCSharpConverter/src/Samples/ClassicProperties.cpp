class Account
{
private:
	double balance;
public:
	double GetBalance() const
	{
		return balance;
	}
	void SetBalance(double value)
	{
		balance = value;
	}
};
