interface class IReader
{
	void Read();
};

interface class IWriter
{
	void Write();
};

ref class Stream : IReader, IWriter
{
public:
	virtual void Read() = IReader::Read
	{
	}
	virtual void Write() = IWriter::Write
	{
	}
};
