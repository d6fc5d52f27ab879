' Watches internet access once a second with a DNS lookup and, after too many consecutive
' failures, writes 0 and then 1000 to a configurable slot. Load_INI supplies the four settings at
' startup, and Save_INI stores them on close and whenever the mouse leaves one of the text boxes.
' The timer's state machine logs each cycle and each recovery, then holds off further cycles while
' it waits for reconnection. The other probes (web request, TCP, ping) give alternative pass/fail
' checks.
Option Explicit On
Option Strict On
Option Infer On
Imports System.IO
Imports Theremino
Imports System.Net.NetworkInformation

Public Class Form1

   ''' <summary>
   ''' These defaults apply only until Load_INI or the text boxes replace them.
   ''' </summary>
   Private RouterEnable_Slot As Integer = 100
   Private RouterDisable_Seconds As Integer = 2
   ''' <summary>
   ''' Counted in timer ticks, which are seconds because the interval is 1000 ms.
   ''' </summary>
   Private TestNetKO_Seconds As Integer = 20
   Private WaitReconnection_Seconds As Integer = 300

   Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      Me.Text = AppTitleAndVersion("")

      Load_INI()
      ' Writes 1000 at startup, so the slot begins in the enabled state.
      EnableRouter()

      Timer1.Interval = 1000
      Timer1.Start()

   End Sub

   Private Sub Form1_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
      Save_INI()
   End Sub

   Private Sub EnableRouter()
      WriteSlot(RouterEnable_Slot, 1000)
   End Sub

   Private Sub DisableRouter()
      WriteSlot(RouterEnable_Slot, 0)
   End Sub

   Private Sub TextBoxes_MouseLeave(sender As Object, e As System.EventArgs) Handles Txt_RouterEnable_Slot.MouseLeave, Txt_WaitReconnection_Seconds.MouseLeave, Txt_TestNetKO_Seconds.MouseLeave, Txt_RouterDisable_Seconds.MouseLeave
      Save_INI()
   End Sub

   ''' <summary>
   ''' Editing only updates the fields; saving happens on MouseLeave or close.
   ''' </summary>
   Private Sub TextBoxes_TextChanged(sender As Object, e As System.EventArgs) Handles Txt_RouterEnable_Slot.TextChanged, Txt_WaitReconnection_Seconds.TextChanged, Txt_TestNetKO_Seconds.TextChanged, Txt_RouterDisable_Seconds.TextChanged
      SetParams()
   End Sub

   Private Sub SetParams()
      ' Val gives 0 for empty or non-numeric text; CInt rounds fractions. A value beyond Integer
      ' range leaves its setting as it was.
      RouterEnable_Slot = ParamValue(Txt_RouterEnable_Slot.Text, RouterEnable_Slot)
      RouterDisable_Seconds = ParamValue(Txt_RouterDisable_Seconds.Text, RouterDisable_Seconds)
      TestNetKO_Seconds = ParamValue(Txt_TestNetKO_Seconds.Text, TestNetKO_Seconds)
      WaitReconnection_Seconds = ParamValue(Txt_WaitReconnection_Seconds.Text, WaitReconnection_Seconds)
   End Sub

   ''' <summary>
   ''' Falls back to the current value only on overflow, so "abc" still gives 0.
   ''' </summary>
   Private Shared Function ParamValue(ByVal Text As String, ByVal Current As Integer) As Integer
      Try
         Return CInt(Val(Text))
      Catch ex As OverflowException
         Return Current
      End Try
   End Function

   Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
      ' Static locals keep their values between ticks and form the two-state machine.
      Static DisableState As String = "WaitingKO"
      Static WaitCounter As Integer = 0

      If TestNet_Dns() Then
         WaitCounter = 0
         ' A recovery is logged only while a cycle's reconnection wait is still running.
         If Not DisableState = "WaitingKO" Then
            DisableState = "WaitingKO"
            TextBox1.Text &= "Router connected " & Date.Now.ToString & vbCrLf & vbCrLf
            TextBox1.Refresh()
         End If
      Else
         WaitCounter += 1
         Select Case DisableState
            Case "WaitingKO"
               ' With 20, the 21st consecutive failed tick triggers the cycle.
               If WaitCounter > TestNetKO_Seconds Then
                  TextBox1.Text &= "Router disabled " & Date.Now.ToString & vbCrLf
                  TextBox1.Refresh()
                  DisableRouter()
                  ' Sleeping blocks the UI thread, so the form stops responding for
                  ' RouterDisable_Seconds.
                  Threading.Thread.Sleep(1000 * RouterDisable_Seconds)
                  EnableRouter()
                  WaitCounter = 0
                  DisableState = "WaitingReconnection"
               End If

            Case "WaitingReconnection"
               ' WaitCounter is not reset here: with 300, state returns at 301, and the next
               ' failure (302 > 20) starts another cycle at once.
               If WaitCounter > WaitReconnection_Seconds Then
                  DisableState = "WaitingKO"
               End If
         End Select
      End If
   End Sub

#Region "  TEST NET RESULT"

   Public Shared Function TestNet_WebRequest() As Boolean
      Dim myUrl As String = "http://www.google.com"
      Dim req As System.Net.WebRequest
      Dim resp As System.Net.WebResponse
      Try
         req = System.Net.WebRequest.Create(myUrl)
         resp = req.GetResponse()
         resp.Close()
      Catch ex As Exception
         ' Any failure, including timeouts and HTTP errors, counts as offline.
         Return False
      End Try
      Return True
   End Function

   Public Shared Function TestNet_TCP() As Boolean
      Try
         ' Opening a TCP connection to port 80 is the whole test.
         Dim client As System.Net.Sockets.TcpClient = New System.Net.Sockets.TcpClient("www.google.com", 80)
         client.Close()
         Return True
      Catch ex As Exception
         Return False
      End Try
   End Function

   Public Function TestNet_Ping() As Boolean
      Dim pinger As New Ping
      Dim reply As PingReply
      reply = pinger.Send(System.Net.IPAddress.Parse("208.69.34.231"), 1000)
      ' Every status except Success, timeouts included, gives False.
      If reply.Status = IPStatus.Success Then
         Return True
      Else
         Return False
      End If
   End Function

   Public Shared Function TestNet_Dns() As Boolean
      Try
         ' Only successful resolution of the configured host matters, and the entry itself is
         ' discarded.
         Dim tmp As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(My.Settings.TestHost)
         Return True
      Catch ex As Exception
         Return False
      End Try
   End Function
#End Region
End Class
