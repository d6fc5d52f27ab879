Option Explicit On
Option Strict On
Imports System.Threading
Imports System.Runtime.InteropServices


Friend Class Form1
    Inherits System.Windows.Forms.Form

    ' Objects pinned by VarPtr and VarPtr_Int stay pinned until the form closes.
    Private pinnedHandles As New List(Of GCHandle)

    ''' <summary>
    ''' Runs the default form instance; its Load handler enters the endless drawing loop in Test_1.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        System.Windows.Forms.Application.Run(My.Forms.Form1)
    End Sub

    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Test_1 never returns; it starts once Load has returned, so the window is shown, and the
        ' window stays responsive only through DoEvents inside that loop.
        BeginInvoke(New MethodInvoker(AddressOf Test_1))

    End Sub

    ''' <summary>
    ''' Re-creates the native bitmap at the picture box's current client size, 24 bits per pixel as
    ''' in Test_1.
    ''' </summary>
    Private Sub Form1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

        With pictbox.ClientRectangle
            BMP_Init(.Width, pictbox.ClientRectangle.Height, 24)
        End With

    End Sub

    ''' <summary>
    ''' End is what leaves the endless loop in Test_1, and it skips further cleanup, so audio and
    ''' bitmap are released before it.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' stop audio input device
        AudioIn.StopAudioIn()

        ' delete allocated bitmap memory
        BMP_End()

        ' unpin objects whose addresses were handed out
        For Each h As GCHandle In pinnedHandles
            h.Free()
        Next
        pinnedHandles.Clear()

        ' quit program
        End

    End Sub

    Private Sub Pictbox_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles Pictbox.Paint
        ' display bitmap picture on Picture Box control
        BMP_Show(pictbox.Handle.ToInt32())
    End Sub

    Private Sub Test_1()

        Dim x1, y1, x2, y2 As Integer
        Dim i As Integer
        Dim x As Single, y As Single

        ' Show is required here because Load has not returned, so the form would otherwise never
        ' become visible.
        Me.Show()

        ' Init Drawing bitmap buffer
        With pictbox.ClientRectangle
            BMP_Init(.Width, pictbox.ClientRectangle.Height, 24)
        End With

        ' start audio input device
        AudioIn.StartAudioIn(0)

        ' Thread.Sleep(10) caps the loop at about 100 frames per second.
        Do
            ' let other processes/threads run
            Thread.Sleep(10)
            Application.DoEvents()

            ' upon call each sample represents a value from 0 to 255, values from 0 to 511 represent wave data, values from 512  to 1023 represent FFT data
            Dim outTabHandle As GCHandle = GCHandle.Alloc(AudioIn.OutTab, GCHandleType.Pinned)
            ' The array stays pinned only while the native call writes into it, so the garbage
            ' collector cannot move it during the copy.
            Try
                AudioIn.GetAudioData(outTabHandle.AddrOfPinnedObject())
            Finally
                outTabHandle.Free()
            End Try

            ' Clear bitmap buffer
            BMP_Fill(&H0S)

            ' print some values
            BMP_TextOut(10, 10, 24, &HFFFFFF, "Ms Sans Serif", CStr(AudioIn.OutTab(1024)))
            BMP_TextOut(10, 30, 24, &HFFFFFF, "Ms Sans Serif", CStr(AudioIn.OutTab(1025)))
            BMP_TextOut(10, 50, 24, &HFFFFFF, "Ms Sans Serif", CStr(AudioIn.OutTab(1026)))
            BMP_TextOut(10, 70, 24, &HFFFFFF, "Ms Sans Serif", CStr(AudioIn.OutTab(1027)))
            BMP_TextOut(10, 100, 24, &HFFFFFF, "Ms Sans Serif", CStr(AudioIn.OutTab(1028)))
            BMP_TextOut(10, 120, 24, &HFFFFFF, "Ms Sans Serif", CStr(AudioIn.OutTab(1029)))
            BMP_TextOut(10, 140, 24, &HFFFFFF, "Ms Sans Serif", CStr(AudioIn.OutTab(1030)))

            ' display  2D volume meters
            BMP_CircleFilled(380, 50, CInt(1 + AudioIn.OutTab(1024) / 2), RGB(255, 155, 0))
            ' Radius is 1 + value / 2, so 0 gives 1 and 255 gives 128, since 128.5 rounds to even.
            BMP_CircleFilled(380, 100, CInt(1 + AudioIn.OutTab(1025) / 2), RGB(255, 155, 0))
            BMP_CircleFilled(380, 150, CInt(1 + AudioIn.OutTab(1026) / 2), RGB(255, 155, 0))
            BMP_CircleFilled(380, 250, CInt(1 + AudioIn.OutTab(1030) / 2), RGB(255, 255, 0))

            ' display waveform data
            x1 = 0
            y1 = 0
            For i = 0 To 511
                x = i
                ' With values from 0 to 255 the trace stays between y = 45 and y = 300.
                y = 300 - AudioIn.OutTab(i) ' brute values
                BMP_Line(x1, y1, CInt(x), CInt(y), CInt(RGB(255, 255, 0)))
                x1 = CInt(x)
                y1 = CInt(y)
            Next i


            ' display  FFT result
            x1 = 0
            y1 = 0
            For i = 0 To 511
                x = i
                ' CInt rounds i / 2 + 512 to even, so i = 3 gives 513.5, read as 514; indices run
                ' from 512 to 768, each FFT value spanning about two pixels.
                y = 300 - AudioIn.OutTab(CInt(i / 2 + 512)) ' brute values
                BMP_Line(x1, y1, CInt(x), CInt(y), CInt(RGB(0, 255, 255)))
                x1 = CInt(x)
                y1 = CInt(y)
            Next i

            ' show on screen drawing
            BMP_Show(pictbox.Handle.ToInt32())

            System.Windows.Forms.Application.DoEvents()

        Loop

    End Sub

    ''' <summary>
    ''' Random pixel drawing test; like Test_1 it loops forever.
    ''' </summary>
    Private Sub Test_2()

        Dim i As Integer

        Me.Show()

        ' Init Drawing bitmap buffer
        BMP_Init(pictbox.ClientRectangle.Width, pictbox.ClientRectangle.Height, 24)

        Do

            ' Clear bitmap buffer
            BMP_Fill(&H0S)

            ' draw 10000  random color points
            For i = 1 To 10000
                BMP_SetPixel(CInt(RndSingle * pictbox.ClientRectangle.Width), CInt(RndSingle * pictbox.ClientRectangle.Height), RGB(CInt(255.0F * RndSingle), CInt(255.0F * RndSingle), CInt(255.0F * RndSingle)))
            Next

            ' show on screen drawing
            BMP_Show(pictbox.Handle.ToInt32())

            System.Windows.Forms.Application.DoEvents()

        Loop

    End Sub

    Public Function VarPtr(ByVal e As Object) As IntPtr
        Dim pinHandle As GCHandle = GCHandle.Alloc(e, GCHandleType.Pinned)
        Dim address As Integer = pinHandle.AddrOfPinnedObject().ToInt32()
        pinnedHandles.Add(pinHandle)
        Return CType(address, IntPtr)
    End Function

    Public Function VarPtr_Int(ByVal e As Object) As Integer
        Dim pinHandle As GCHandle = GCHandle.Alloc(e, GCHandleType.Pinned)
        Dim address As Integer = pinHandle.AddrOfPinnedObject().ToInt32()
        pinnedHandles.Add(pinHandle)
        Return address
    End Function

End Class
