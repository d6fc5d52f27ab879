/// <summary>
/// A global variable (Engine's GlobalVariable): its name and the class that holds it in C#.
/// </summary>
internal class MethodReturningAddressSpecifierWhenParameterized
{
	internal MethodReturningAddressSpecifierWhenParameterized(string name, string className)
	{
		Name = name;
		ClassName = className;
	}
	internal string Name;
	internal string ClassName;
}
