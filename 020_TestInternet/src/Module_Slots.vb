''' <summary>
''' The slots this program writes, through one PribevelSlots shared by the whole program.
''' </summary>
Module Module_Slots

    Friend Slots As New PribevelSlots

    Friend Sub WriteSlot(Slot As Integer, Value As Single)
        Slots.WriteSlot(Slot, Value)
    End Sub

End Module
