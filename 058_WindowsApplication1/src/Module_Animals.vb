''' <summary>
''' Defines an Animal base class that stores a type code and an id, with Cat and Dog subclasses that
''' fix the code and override Talk.
''' </summary>
Module Module_Animals
    'Animal class
    Friend Class Animal
        'My variable declarations
        Private mSlaveType As Integer
        ''' <summary>
        ''' Unlike the type code, this is a writable field, so code in the same assembly can change
        ''' it later.
        ''' </summary>
        Friend mSlaveId As Integer
        'My property declarations
        Friend ReadOnly Property SlaveType() As Integer
            Get
                Return mSlaveType
            End Get
        End Property
        'constructor
        Friend Sub New(ByVal SlaveType As Integer, ByVal SlaveId As Integer)
            mSlaveType = SlaveType
            mSlaveId = SlaveId
        End Sub
        'talk function
        Friend Overridable Function Talk() As String
            ' Fallback for subclasses that don't override Talk; Cat and Dog both do.
            Return "Undefined"
        End Function
    End Class
    'Cat class
    Friend Class Cat
        Inherits Animal
        'constructor
        Friend Sub New(ByVal SlaveId As Integer)
            ' Type code 1 is fixed here, so a Cat's SlaveType reads 1.
            MyBase.New(1,SlaveId)
        End Sub
        'talk function
        Friend Overrides Function Talk() As String
            Return "Meoww"
        End Function
    End Class
    'Dog class
    Friend Class Dog
        Inherits Animal
        'constructor
        Friend Sub New(ByVal SlaveId As Integer)
            ' Dogs always get type code 2.
            MyBase.New(2, SlaveId)
        End Sub
        'talk function
        Friend Overrides Function Talk() As String
            Return "Arf"
        End Function
    End Class
End Module
