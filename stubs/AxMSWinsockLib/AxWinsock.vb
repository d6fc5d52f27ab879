' Stand-in for the Winsock ActiveX control (AxMSWinsockLib.AxWinsock): a TCP server socket over
' System.Net.Sockets with only the members the callers use. Its events come on the thread that made
' the control (the form's), and strings carry the bytes 1:1 (one character a byte).
Namespace AxMSWinsockLib

    Public Class DMSWinsockControlEvents_ConnectionRequestEvent
        Inherits EventArgs
        Public requestID As Integer
        Public Sub New(ByVal requestID As Integer)
            Me.requestID = requestID
        End Sub
    End Class

    Public Class DMSWinsockControlEvents_DataArrivalEvent
        Inherits EventArgs
    End Class

    Public Delegate Sub DMSWinsockControlEvents_ConnectionRequestEventHandler(ByVal sender As Object, ByVal e As DMSWinsockControlEvents_ConnectionRequestEvent)
    Public Delegate Sub DMSWinsockControlEvents_DataArrivalEventHandler(ByVal sender As Object, ByVal e As DMSWinsockControlEvents_DataArrivalEvent)

    ''' <summary>
    ''' Derives from Control, not AxHost, so no ActiveX control is created or registered, unlike the
    ''' real AxWinsock.
    ''' </summary>
    Public Class AxWinsock
        Inherits Control
        Implements ComponentModel.ISupportInitialize

        Private Const sckClosed As Short = 0, sckListening As Short = 2, sckConnected As Short = 7, sckClosing As Short = 8

        ' Connections taken by a listener and waiting for Accept, by request id.
        Private Shared ReadOnly pending As New Dictionary(Of Integer, Socket)
        Private Shared lastRequest As Integer

        Private ReadOnly context As New WindowsFormsSynchronizationContext()   ' the creating thread's message loop
        Private listener As TcpListener
        Private client As Socket
        Private ReadOnly inbox As New List(Of Byte)
        Private state As Short = sckClosed

        Public Event CloseEvent As EventHandler
        Public Event ConnectionRequest As DMSWinsockControlEvents_ConnectionRequestEventHandler
        Public Event DataArrival As DMSWinsockControlEvents_DataArrivalEventHandler
        Public Event SendComplete As EventHandler

        Public Sub New()
            Visible = False   ' Winsock shows nothing at run time
        End Sub

        ''' <summary>
        ''' Only stored here and never applied, whereas AxHost loads the ActiveX control's saved
        ''' settings from OcxState.
        ''' </summary>
        Public Property OcxState() As AxHost.State
        Public Property LocalPort() As Integer

        Public ReadOnly Property CtlState() As Short
            Get
                Return state
            End Get
        End Property

        Public ReadOnly Property LocalIP() As String
            Get
                For Each a As IPAddress In Dns.GetHostAddresses(Dns.GetHostName())
                    If a.AddressFamily = AddressFamily.InterNetwork Then Return a.ToString()
                Next
                Return IPAddress.Loopback.ToString()
            End Get
        End Property

        Public ReadOnly Property RemoteHostIP() As String
            Get
                Return CType(client.RemoteEndPoint, IPEndPoint).Address.ToString()
            End Get
        End Property

        Private Sub Raise(ByVal raiseIt As Action)
            context.Post(Sub(o) raiseIt(), Nothing)
        End Sub

        Public Sub Listen()
            listener = New TcpListener(IPAddress.Any, LocalPort)
            listener.Start()
            state = sckListening
            listener.BeginAcceptSocket(AddressOf Accepted, listener)
        End Sub

        Private Sub Accepted(ByVal ar As IAsyncResult)
            Dim l As TcpListener = CType(ar.AsyncState, TcpListener)
            Dim s As Socket
            Try
                s = l.EndAcceptSocket(ar)
            Catch ex As Exception
                Return   ' the listener was closed
            End Try
            Dim id As Integer
            SyncLock pending
                lastRequest += 1
                id = lastRequest
                pending(id) = s
            End SyncLock
            Raise(Sub() RaiseEvent ConnectionRequest(Me, New DMSWinsockControlEvents_ConnectionRequestEvent(id)))
            Try
                l.BeginAcceptSocket(AddressOf Accepted, l)
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>Takes over the connection a listener announced with this request id.</summary>
        Public Sub Accept(ByVal requestID As Integer)
            SyncLock pending
                client = pending(requestID)
                pending.Remove(requestID)
            End SyncLock
            state = sckConnected
            Receive(client)
        End Sub

        Private Sub Receive(ByVal s As Socket)
            Dim buffer(8191) As Byte
            Try
                s.BeginReceive(buffer, 0, buffer.Length, SocketFlags.None, Sub(ar) Received(s, buffer, ar), Nothing)
            Catch ex As Exception
            End Try
        End Sub

        Private Sub Received(ByVal s As Socket, ByVal buffer() As Byte, ByVal ar As IAsyncResult)
            Dim n As Integer
            Try
                n = s.EndReceive(ar)
            Catch ex As Exception
                Return   ' closed here
            End Try
            If n = 0 Then
                Raise(Sub()
                          If client Is s Then state = sckClosing : RaiseEvent CloseEvent(Me, EventArgs.Empty)
                      End Sub)
                Return
            End If
            SyncLock inbox
                inbox.AddRange(buffer.Take(n))
            End SyncLock
            Raise(Sub() RaiseEvent DataArrival(Me, New DMSWinsockControlEvents_DataArrivalEvent()))
            Receive(s)
        End Sub

        ''' <summary>Hands over the bytes received so far, one character a byte.</summary>
        Public Sub GetData(ByRef data As Object)
            SyncLock inbox
                data = New String(inbox.Select(Function(b) ChrW(b)).ToArray())
                inbox.Clear()
            End SyncLock
        End Sub

        ''' <summary>Sends a string (one byte a character) or a byte array.</summary>
        Public Sub SendData(ByVal data As Object)
            Dim bytes() As Byte
            If TypeOf data Is Byte() Then
                bytes = CType(data, Byte())
            Else
                bytes = CStr(data).Select(Function(c) CByte(AscW(c) And &HFF)).ToArray()
            End If
            Dim s As Socket = client
            s.BeginSend(bytes, 0, bytes.Length, SocketFlags.None, Sub(ar)
                                                                      Try
                                                                          s.EndSend(ar)
                                                                      Catch ex As Exception
                                                                          Return
                                                                      End Try
                                                                      Raise(Sub() RaiseEvent SendComplete(Me, EventArgs.Empty))
                                                                  End Sub, Nothing)
        End Sub

        Public Sub Close()
            If listener IsNot Nothing Then listener.Stop() : listener = Nothing
            If client IsNot Nothing Then client.Close() : client = Nothing
            SyncLock inbox
                inbox.Clear()
            End SyncLock
            state = sckClosed
        End Sub

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
