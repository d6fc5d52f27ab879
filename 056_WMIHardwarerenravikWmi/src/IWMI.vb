''' <summary>
''' Contract for objects that report their property values as lines of text.
''' </summary>
Friend Interface IWMI
    Function GetPropertyValues() As IList(Of String)
End Interface
