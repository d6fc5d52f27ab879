void Arrays()
{
	int numbers[10];
	for (int i = 0; i < 10; i++)
		numbers[i] = i * i;

	double grid[3][4];
	grid[1][2] = 0.5;

	char name[] = "text";
	int *dynamic = new int[20];
	dynamic[0] = numbers[9];
	delete[] dynamic;
}
