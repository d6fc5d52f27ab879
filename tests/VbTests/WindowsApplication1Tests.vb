Imports WindowsApplication1

Public Class WindowsApplication1Tests

    <Fact>
    Public Sub SlavesAnswerAsButton1ShowsThem()
        Dim master As New Form1.Master(876543)
        Dim cat As New Form1.CatHQ(17, "Missy")
        Dim dog As New Form1.DogSERVO(67, "Lassie")
        Dim slaves As List(Of Form1.IAnimalSlave) = CType(GetMember(master, "animalslaves"), List(Of Form1.IAnimalSlave))
        slaves.Add(cat)
        slaves.Add(dog)

        cat.SetFrequency(333333)
        Assert.Equal("1 333333 17 Missy Meowww!", String.Join(" ", cat.SlaveType, cat.GetFrequency(), cat.MasterToSlaveOffset, cat.Name, cat.Talk()))
        dog.SetInOutDigitalPins(10101010)
        Assert.Equal("2 11111111 67 KO_Lassie ArfArf!", String.Join(" ", dog.SlaveType, dog.GetInOutDigitalPins(), dog.MasterToSlaveOffset, dog.Name, dog.Talk()))

        master.Clear()
        Assert.Equal(0, master.MasterType)
        Assert.Empty(slaves)
    End Sub

End Class
