/// <summary>
/// Holds an error code that starts at zero; TaskData holds one integer value.
/// </summary>
internal class TaskClass
{
	internal int ErrorCode;
	internal TaskClass()
	{
		ErrorCode = 0;
	}
}

internal class TaskData
{
	internal int Value;
	public TaskData()
	{
	}
}
