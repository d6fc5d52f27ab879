''' <summary>
''' The slots shared with other programs: one Single every 4 bytes in a memory-mapped file of
''' 4080 bytes named Pribevel1, in the temporary folder.
''' </summary>
Module MemoryMappedFiles

	Friend MMF1 As New SharedSlots("Pribevel1", 4080)

	Friend Class SharedSlots

		Private View As Global.System.IO.MemoryMappedFiles.MemoryMappedViewAccessor
		Private Length As Integer

		Friend Sub New(ByVal Name As String, ByVal Length As Integer)
			Me.Length = Length
			Dim map As Global.System.IO.MemoryMappedFiles.MemoryMappedFile = Global.System.IO.MemoryMappedFiles.MemoryMappedFile.CreateFromFile( _
				IO.Path.Combine(IO.Path.GetTempPath(), Name), IO.FileMode.OpenOrCreate, Nothing, Length)
			View = map.CreateViewAccessor(0, Length)
		End Sub

		''' <summary>
		''' Outside the file a slot reads as 0 and a write is dropped.
		''' </summary>
		Friend Function ReadSingle(ByVal Offset As Integer) As Single
			If Offset < 0 OrElse Offset + 4 > Length Then Return 0
			Return View.ReadSingle(Offset)
		End Function

		Friend Sub WriteSingle(ByVal Offset As Integer, ByVal Value As Single)
			If Offset < 0 OrElse Offset + 4 > Length Then Exit Sub
			View.Write(Offset, Value)
		End Sub

	End Class

End Module
