' Declares an Integer-backed enumeration whose single member, normal, is zero.
Imports Microsoft.VisualBasic.Strings

Public Enum VariableComplexity As Integer
    ''' <summary>
    ''' Zero is also the default value of any unassigned variable of this type.
    ''' </summary>
    normal = 0
End Enum
