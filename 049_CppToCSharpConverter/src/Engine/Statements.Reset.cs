static partial class Statements
{
    /// <summary>
    /// Forgets every recorded variable and method (_g1486._g1488 calls it before a conversion).
    /// </summary>
    public static void Reset()
    {
        ClearClassMembers();
        ClearLocalVariables();
        TypeConverter.Reset();
    }
}
