''' <summary>
''' The slots shared with other programs: one Single every 4 bytes, slot N at byte offset N * 4,
''' the same slots the other programs reach through PribevelSlots.
''' </summary>
Module MemoryMappedFiles

	Friend MMF1 As New SharedSlots

	Friend Class SharedSlots

		Private Slots As New PribevelSlots

		Friend Function ReadSingle(ByVal Offset As Integer) As Single
			Return Slots.ReadSlot(Offset \ 4)
		End Function

		Friend Sub WriteSingle(ByVal Offset As Integer, ByVal Value As Single)
			Slots.WriteSlot(Offset \ 4, Value)
		End Sub

	End Class

End Module
