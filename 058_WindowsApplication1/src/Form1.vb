''' <summary>
''' Builds a master object that owns a list of slaves, all reached through one interface, and shows
''' each slave's details when the button is clicked. The abstract base gives every interface member
''' a default, so each subclass overrides only the members it uses. The click handler fills the
''' master with two CatHQ slaves and one DogSERVO slave. It then branches on each slave's type code
''' to call the setter and getter that kind supports, shows one message box per slave, and finally
''' empties the master.
''' </summary>
Public Class Form1

    Public Interface IAnimalSlave
        ReadOnly Property SlaveType As Integer
        ReadOnly Property MasterToSlaveOffset As Integer
        ReadOnly Property Name As String
        Function Talk() As String
        Sub SetFrequency(ByVal Frequency As Integer)
        Function GetFrequency() As Integer
        Sub SetInOutDigitalPins(ByVal InOutDigitalPins As Integer)
        Function GetInOutDigitalPins() As Integer

    End Interface

    Public Class Master
        ''' <summary>
        ''' This list is the only store of slaves. The click handler adds to it directly, and Clear
        ''' empties it.
        ''' </summary>
        Friend animalslaves As List(Of IAnimalSlave)

        Private mMasterType As Integer

        Public Property MasterType() As Integer
            Get
                Return Me.mMasterType
            End Get
            Set(ByVal value As Integer)
                Me.mMasterType = value
            End Set
        End Property

        Public Sub New(ByVal MasterType As Integer)
            ' The list must exist before any Add. Otherwise the handler's Add calls would throw a
            ' NullReferenceException.
            animalslaves = New List(Of IAnimalSlave)
            Me.mMasterType = MasterType
        End Sub

        Public Sub Clear()
            ' Assigning Nothing to an Integer stores 0, so MasterType reads 0 after Clear.
            Me.mMasterType = Nothing
            Me.animalslaves.Clear()
        End Sub

    End Class

    Public MustInherit Class AnimalSlaveBase
        Implements IAnimalSlave

        ''' <summary>
        ''' Subclasses pass the fixed codes 1 and 2, which the handler's Select Case uses to tell
        ''' the kinds apart.
        ''' </summary>
        Public Sub New(ByVal SlaveType As Integer, ByVal MasterToSlaveOffset As Integer, ByVal AnimalSlaveName As String)
            mSlaveType = SlaveType
            mMasterToSlaveOffset = MasterToSlaveOffset
            mName = AnimalSlaveName
        End Sub

        Private mSlaveType As Integer
        Private mMasterToSlaveOffset As Integer
        Private mName As String

        Public ReadOnly Property SlaveType() As Integer Implements IAnimalSlave.SlaveType
            Get
                Return Me.mSlaveType
            End Get
        End Property

        Public ReadOnly Property MasterToSlaveOffset() As Integer Implements IAnimalSlave.MasterToSlaveOffset
            Get
                Return Me.mMasterToSlaveOffset
            End Get
        End Property

        Public ReadOnly Property Name() As String Implements IAnimalSlave.Name
            Get
                Return mName
            End Get
        End Property

        Public Overridable Function Talk() As String Implements IAnimalSlave.Talk
            Return "Hello World den...!"
        End Function

        Public Overridable Sub SetFrequency(ByVal Frequency As Integer) Implements IAnimalSlave.SetFrequency

        End Sub

        ''' <summary>
        ''' A VB Function with no Return yields Integer's default, so a slave that doesn't override
        ''' this reports 0.
        ''' </summary>
        Public Overridable Function GetFrequency() As Integer Implements IAnimalSlave.GetFrequency

        End Function

        Public Overridable Sub SetInOutDigitalPins(ByVal InOutDigitalPins As Integer) Implements IAnimalSlave.SetInOutDigitalPins
            ' The argument is ignored and the name is replaced instead. DogSERVO doesn't override
            ' this, so after the handler's call Lassie reports the name "KO_Lassie".
            mName = "KO_Lassie"
        End Sub

        ''' <summary>
        ''' With no Return, this yields 0 for any slave that doesn't override it.
        ''' </summary>
        Public Overridable Function GetInOutDigitalPins() As Integer Implements IAnimalSlave.GetInOutDigitalPins

        End Function

    End Class

    Public Class CatHQ
        Inherits AnimalSlaveBase

        Private mFrequency As Integer

        Public Sub New(ByVal MasterToSlaveOffset As Integer, ByVal AnimalSlaveName As String)
            MyBase.New(1, MasterToSlaveOffset, AnimalSlaveName)
            ' The frequency stays 777777 until SetFrequency overwrites it.
            mFrequency = 777777
        End Sub

        Public Overrides Function Talk() As String
            Return "Meowww!"
        End Function

        Public Overrides Sub SetFrequency(ByVal Frequency As Integer)
            mFrequency = Frequency
        End Sub

        Public Overrides Function GetFrequency() As Integer
            Return mFrequency
        End Function

    End Class

    Public Class DogSERVO
        Inherits AnimalSlaveBase

        Private mInOutDigitalPins As Integer

        Public Sub New(ByVal MasterToSlaveOffset As Integer, ByVal AnimalSlaveName As String)
            MyBase.New(2, MasterToSlaveOffset, AnimalSlaveName)
            ' Nothing in this class changes the value, so GetInOutDigitalPins returns 11111111
            ' even after the handler passes 10101010.
            mInOutDigitalPins = 11111111
        End Sub

        Public Overrides Function Talk() As String
            Return "ArfArf!"
        End Function

        Public Overrides Function GetInOutDigitalPins() As Integer
            Return mInOutDigitalPins
        End Function

    End Class

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim MissyName As String

        Dim MasterHQ As New Master(876543)
        With MasterHQ
            .animalslaves.Add(New CatHQ(17, "Missy"))
            .animalslaves.Add(New CatHQ(35, "MrMistoffelees"))
            .animalslaves.Add(New DogSERVO(67, "Lassie"))

            ' For Missy the box reads "CatHQ  333333 - 17  Missy Meowww!". For Lassie it reads
            ' "DogSERVO  11111111 - 67  KO_Lassie ArfArf!".
            For Each AnimalX As IAnimalSlave In .animalslaves
                ' The prefix is reset on each pass, so a slave with a type code other than 1 or 2
                ' gets no prefix rather than the previous slave's.
                MissyName = ""
                Select Case AnimalX.SlaveType
                    Case 1
                        AnimalX.SetFrequency(333333)
                        MissyName = "CatHQ  " & CStr(AnimalX.GetFrequency) & " - "
                    Case 2
                        AnimalX.SetInOutDigitalPins(10101010)
                        MissyName = "DogSERVO  " & CStr(AnimalX.GetInOutDigitalPins) & " - "
                End Select

                MessageBox.Show("SlaveType  Freq/IOpins  -  Offset  Name  Talk" & vbCr & vbCr & MissyName & AnimalX.MasterToSlaveOffset.ToString & "  " & AnimalX.Name & " " & AnimalX.Talk)
            Next AnimalX
            ' The master is emptied only after every message box has been shown.
            .Clear()
        End With

    End Sub
End Class
