#include <cstdio>

class FileHolder
{
private:
	FILE *file;
public:
	FileHolder() : file(0) {}
	FileHolder(const char *path)
	{
		file = fopen(path, "r");
	}
	FileHolder(const FileHolder &other) : file(other.file) {}
	~FileHolder()
	{
		if (file != 0)
			fclose(file);
	}
};
