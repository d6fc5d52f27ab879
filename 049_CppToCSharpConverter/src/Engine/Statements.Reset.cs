static partial class Statements
{
    /// <summary>
    /// Forgets every recorded variable and method (PassHelpers.ResetForConversion calls it before a conversion).
    /// </summary>
    public static void Reset()
    {
        ClearClassMembers();
        ClearLocalVariables();
        TypeConverter.Reset();
    }
}
