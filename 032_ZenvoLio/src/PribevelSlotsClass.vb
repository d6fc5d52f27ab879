' Stores float values in numbered slots that can be shared across processes. The platform is
' chosen once per call: the Windows path turns a slot into a byte offset in a named mapping, and
' the other path passes the slot index straight to native functions. Read variants differ only in
' how they clean the raw value: as is, NaN replaced by zero, or NaN replaced and then clamped to
' 0..1000. The fill routine stamps NAN_Sleep into every slot.
Imports System.Runtime.InteropServices

''' <summary>
''' Each slot is one 4-byte Single, and slot N sits at byte offset N * 4. On Windows the slots live
''' in a named file mapping; otherwise they live in the native PribevelSlots library.
''' </summary>
Class PribevelSlots

''' <summary>
''' Only one of these two backends is created, depending on the platform, and each method uses the
''' one matching OperatingSystemIsWindows.
''' </summary>
Private MMF1 As MemoryMappedFile
Private MMF1_Unix As MemoryMappedFile_Unix


Friend Sub New()
    InitNanValues()
    InitPlatformData()
    If OperatingSystemIsWindows Then
        ' 4080 bytes hold 1020 slots, numbered 0..1019.
        MMF1 = New MemoryMappedFile("Pribevel1", 4080)
    Else
        MMF1_Unix = New MemoryMappedFile_Unix
   End If
End Sub

''' <summary>
''' On the non-Windows path SlotFileName and SizeBytes are ignored, because the native library takes
''' no name or size.
''' </summary>
Friend Sub New(SlotFileName As String, Optional SizeBytes As Integer = 4080)
    InitNanValues()
    InitPlatformData()
    If OperatingSystemIsWindows Then
        MMF1 = New MemoryMappedFile(SlotFileName, SizeBytes)
    Else
        MMF1_Unix = New MemoryMappedFile_Unix
    End If
End Sub

Friend Function ReadSlot(Slot As Integer) As Single
    If OperatingSystemIsWindows Then
        Return MMF1.ReadSingle(Slot * 4)
    Else
        Return MMF1_Unix.ReadSlot(Slot)
    End If
End Function

''' <summary>
''' A NaN slot, such as one filled with NAN_Sleep, reads as 0 here.
''' </summary>
Friend Function ReadSlot_NoNan(Slot As Integer) As Single
    Dim A As Single = If(OperatingSystemIsWindows, _
                MMF1.ReadSingle(Slot * 4), _
                MMF1_Unix.ReadSlot(Slot))
    If Single.IsNaN(A) Then A = 0
    Return A
End Function

''' <summary>
''' For example, NaN gives 0, -5 gives 0, 1500 gives 1000 and 250.5 is returned unchanged.
''' </summary>
Friend Function ReadSlot_NoNan_0_1000(Slot As Integer) As Single
    Dim A As Single = If(OperatingSystemIsWindows, _
                MMF1.ReadSingle(Slot * 4), _
                MMF1_Unix.ReadSlot(Slot))
    If Single.IsNaN(A) Then A = 0
    If A < 0.0F Then A = 0.0F
    If A > 1000.0F Then A = 1000.0F
    Return A
End Function

Friend Sub WriteSlot(Slot As Integer, Value As Single)
    If OperatingSystemIsWindows Then
        MMF1.WriteSingle(Slot * 4, Value)
    Else
        MMF1_Unix.WriteSlot(Slot, Value)
    End If
End Sub


Friend Sub MemoryMappedFile_FillWithNanSleep()
    Select Case OperatingSystemIsWindows
        Case True
            ' 1020 writes of 4 bytes each cover the 4080 bytes of the default mapping.
            For I As Integer = 0 To 1019
                MMF1.WriteSingle(I * 4, NAN_Sleep)
            Next
        Case Else
            For I As Integer = 0 To 999
                MMF1_Unix.WriteSlot(I, NAN_Sleep)
            Next
    End Select
End Sub


'------------------------ WINDOWS -----------------------------------------------------------------
Private Class MemoryMappedFile
    Private Const PAGE_READWRITE As Integer = &H4
    Private Const FILE_MAP_ALL_ACCESS As Integer = &H1 Or &H2 Or &H4 Or &H8 Or &H10 Or &HF0000
    Private Const INVALID_HANDLE_VALUE As Integer = -1

    ''' <summary>
    ''' Passed to CreateFileMapping with only nLength set; the zero descriptor requests default
    ''' security and the zero inherit flag keeps the handle from child processes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Private Structure SECURITY_ATTRIBUTES
        Public nLength As Integer
        Public lpSecurityDescriptor As Integer
        Public bInheritHandle As Integer
    End Structure

    Private Declare Function CloseHandle Lib "Kernel32" (ByVal intPtrFileHandle As Integer) As Boolean

    Private Declare Function CreateFileMapping Lib "Kernel32" Alias "CreateFileMappingA" (ByVal hFile As Integer, ByRef lpFileMappigAttributes As SECURITY_ATTRIBUTES, ByVal flProtect As Integer, ByVal dwMaximumSizeHigh As Integer, ByVal dwMaximumSizeLow As Integer, ByVal lpname As String) As Integer

    Private Declare Function MapViewOfFile Lib "Kernel32" (ByVal hFileMappingObject As Integer, ByVal dwDesiredAccess As Integer, ByVal dwFileOffsetHigh As Integer, ByVal dwFileOffsetLow As Integer, ByVal dwNumberOfBytesToMap As Integer) As IntPtr

    Private Declare Function UnmapViewOfFile Lib "Kernel32" (ByVal lpBaseAddress As IntPtr) As Integer

    Private FileHandle As Integer = 0
    Private MappingAddress As IntPtr = IntPtr.Zero
    Private FileLength As Integer = 0

    Friend Sub New(ByVal Filename As String, Optional ByVal Length As Integer = 1024)
        Dim SA As New SECURITY_ATTRIBUTES
        SA.nLength = Marshal.SizeOf(GetType(SECURITY_ATTRIBUTES))
        ' INVALID_HANDLE_VALUE as the file handle backs the mapping with the paging file, and the
        ' name lets any process opening the same name see the same bytes.
        FileHandle = CreateFileMapping(INVALID_HANDLE_VALUE, SA, PAGE_READWRITE, 0, Length, Filename)
        ' A byte count of zero maps the whole object, so MappingAddress covers all Length bytes.
        MappingAddress = MapViewOfFile(FileHandle, FILE_MAP_ALL_ACCESS, 0, 0, 0)
        FileLength = Length
    End Sub

    Friend Sub Destroy()
        If MappingAddress <> IntPtr.Zero Then UnmapViewOfFile(MappingAddress)
        If FileHandle <> Nothing Then
            CloseHandle(FileHandle)
            FileHandle = Nothing
        End If
    End Sub

    Friend Sub WriteSingle(Offset As Integer, Value As Single)
        If MappingAddress = IntPtr.Zero Then Exit Sub
        ' Offsets outside 0..FileLength-1 are silently ignored; with 4080 bytes, slot 1020 gives
        ' offset 4080 and is dropped.
        If Offset < 0 OrElse Offset >= FileLength Then Exit Sub
        ' The Single's bit pattern is copied through its bytes into an Int32, so the stored value
        ' is exact, with no numeric conversion.
        Dim IntValue As Integer = BitConverter.ToInt32(BitConverter.GetBytes(Value), 0)
        Marshal.WriteInt32(MappingAddress, Offset, IntValue)
    End Sub

    Friend Function ReadSingle(Offset As Integer) As Single
        If MappingAddress = IntPtr.Zero Then Return 0
        ' An unmapped view or an out-of-range offset reads as 0, not NaN.
        If Offset < 0 OrElse Offset >= FileLength Then Return 0
        Dim IntValue As Integer = Marshal.ReadInt32(MappingAddress, Offset)
        Dim SingleValue As Single = BitConverter.ToSingle(BitConverter.GetBytes(IntValue), 0)
        Return SingleValue
    End Function

End Class
'------------------------ UNIX -----------------------------------------------------------------
Private Class MemoryMappedFile_Unix
    ''' <summary>
    ''' Each instance calls the native init, and slot reads and writes go by slot index rather than
    ''' byte offset.
    ''' </summary>
    Friend Sub New()
        the_slot_init()
    End Sub

    Friend Sub Destroy()
        the_slot_exit()
    End Sub

    Friend Sub WriteSlot(Slot As Integer, Value As Single)
        the_slot_write(Slot, Value)
    End Sub

    Friend Function ReadSlot(Slot As Integer) As Single
        Return the_slot_read(Slot)
    End Function

    Private Declare Function the_slot_init Lib "PribevelSlots" () As Int32
    Private Declare Function the_slot_exit Lib "PribevelSlots" () As Int32
    Private Declare Sub the_slot_write Lib "PribevelSlots" (ByVal slot As Int32, ByVal value As Single)
    Private Declare Function the_slot_read Lib "PribevelSlots" (ByVal slot As Int32) As Single
End Class

End Class
