Friend Class Form1
	Inherits System.Windows.Forms.Form
    Private x0 As Single                ' Coordinata X centro immagine
    Private y0 As Single                ' Coordinata Y centro immagine
    Private zx As Single                ' Fattore di ingrandimento su asse X
    Private zy As Single                ' Fattore di ingrandimento su asse Y

    Private Mouse_Start As Point
    Private X0_Start As Single
    Private Y0_Start As Single
    Private CursorLat As Single
    Private CursorLon As Single

    Private Class MessageFilter
        Implements IMessageFilter

        <Security.Permissions.SecurityPermissionAttribute(Security.Permissions.SecurityAction.Demand)> _
        Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
            ' Applica qui le applicazioni specifiche che potrebbero richiedere l'intercettamento di messaggi generalmente
            ' destinati a componenti internde all'ActiveX Server.

            If m.Msg = &H20A Then
                ' Rotella Mouse
                If CInt((m.WParam.ToInt64 << 32) >> 32) > 0 Then
                    ' Each wheel event scales by 1.2 whatever the notch count. The sign of WParam
                    ' gives the direction.
                    Form1.zx *= 1.2F
                Else
                    Form1.zx /= 1.2F
                End If
                Form1.Disegna()

                ' Impedisce al messaggio di essere recapitato.
                Return True
            Else
                ' Every other message passes on to its normal target.
                Return False
            End If
        End Function
    End Class

    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Load_INI()
        LeggiFile_ComuniItaliani()                             ' Legge e riempe il database tramite file X.xml, dove X=1,2,3,...,70

        SortaComuniPerNome()                                        ' Ordina Comuni per Nome

        ' x0 is the central longitude, y0 the central latitude, and zx the pixels per degree.
        x0 = 12                                                 ' Figurina centrata sul Veneto
        y0 = 42
        zx = 36
        ' The Resize handler stays off until EventsAreEnabled is set, so the first page is built
        ' here.
        DoResize()
        Show()

        ToolStripStatusLabel1.Text = "Usare: PageUp, PageDown, Frecce, Mouse e Rotella"                ' Almeno che serva a qualcuno

        EventsAreEnabled = True                                 ' Va' mo'

        ' Impedisce il wheel scrolling, intercettando il WM_Mousewheel e gestendolo direttamente:
        Application.AddMessageFilter(New MessageFilter)

        Form2.Show(Me)                                          ' Legge ArchivioFoto.xml una sola volta che poi resta in memoria
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Save_INI()
    End Sub

    Private Sub Form1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        If Not EventsAreEnabled Then Exit Sub
        DoResize()
    End Sub

    Private Sub DoResize()
        ' A null image makes Disegna allocate a new page sized to the current PBox.
        Dim OldImage As Image = PBox.Image
        PBox.Image = Nothing
        If OldImage IsNot Nothing Then OldImage.Dispose()
        Disegna()
    End Sub

    Private Sub PBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PBox.MouseDown
        With Mouse_Start
            .X = e.Location.X                                   ' Salvataggio stato per inseguimento MoseMove()
            .Y = e.Location.Y
        End With
        ' The drag is worked out from the total displacement since the press, not step by step, so
        ' rounding does not build up.
        X0_Start = x0
        Y0_Start = y0
    End Sub

    Private Sub PBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PBox.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Il mouse è premuto:
            x0 = X0_Start - (e.Location.X - Mouse_Start.X) / zx        ' Trascinamento immagine con il mouse
            ' Screen Y grows downward while latitude grows upward, so the vertical drag term is
            ' added where the horizontal one is subtracted. It divides by zx because Disegna keeps
            ' zy equal to zx.
            y0 = Y0_Start + (e.Location.Y - Mouse_Start.Y) / zx
            Disegna()
        End If

        CalcCursorLatLon()
        ToolStripStatusLabel1.Text = "Lat: " + CursorLat.ToString + "  Lon: " + CursorLon.ToString
    End Sub

    Private Sub Form1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case eventArgs.KeyCode
            Case Keys.PageUp      ' Zoom +
                zx *= 1.1F

            Case Keys.PageDown    ' Zoom -
                zx /= 1.1F

            Case Keys.Up
                ' Each arrow press moves 20 pixels. At zx = 36 that is about 0.56 degrees.
                y0 += 20 / zy

            Case Keys.Down
                y0 -= 20 / zy

            Case Keys.Left
                x0 -= 20 / zx

            Case Keys.Right
                x0 += 20 / zx
        End Select

        Disegna()
    End Sub

    Private Sub CalcCursorLatLon()
        Dim P As Point

        ' Cursor.Position is in screen coordinates and must be converted to PBox coordinates.
        P = Cursor.Position
        P = PBox.PointToClient(P)

        ' This is the inverse of the mapping in Disegna. For example, with zx = 36 a cursor 36
        ' pixels right of the centre reads as longitude x0 + 1.
        CursorLon = (P.X - PBox.Width / 2.0F) / zx + x0
        CursorLat = (PBox.Height / 2.0F - P.Y) / zy + y0

    End Sub

    Friend Sub Disegna()
        ' P = Pixel nella pagina
        ' C = Coordinate centro piano
        Dim G As Graphics
        Dim DeltaP, Cx, Cy As Single
        Dim xP0, yP0 As Integer
        Dim xC, yC As Single
        Dim NameFont As Font = Nothing

        If PBox.Image Is Nothing Then
            ' Di solito avviene solo la prima volta o quando c'è un Resize:
            ' InitPictureboxImage() setta Image con la pagina vuota, adeguata sia allo schermo
            ' reale (Pbox) sia alla memoria che è doppia e che viene utilizzata dal prossimo codice:
            InitPictureboxImage(PBox)
        End If

        ' With no entries there is nothing to draw. It returns before zy is set.
        If UBound(Comuni) < 0 Then Exit Sub

        With PBox
            xP0 = .Width \ 2            ' Coordinata Pixel orizzontale, corrispondente allo 0
            yP0 = .Height \ 2           ' Coordinata Pixel verticale, corrispondente allo 0
        End With

        ' One zoom factor serves both axes. Wheel and page keys change only zx, and zy follows it
        ' here.
        zy = zx                         ' Da gestire il caso di auto-adattamento (zx=zy)

        With PBox.Image
            G = Graphics.FromImage(PBox.Image)
            G.Clear(PBox.BackColor)
            If zx > 500 Then NameFont = New Font("Arial", zx / 200)

            ' Disegno Comuni:
            For i = 0 To UBound(Comuni)
                With Comuni(i)
                    Cx = .Lon - x0
                    Cy = .Lat - y0
                    xC = xP0 + Cx * zx      ' Coordinate dello schermo (punto centro in alto-sinistra)
                    yC = yP0 - Cy * zy      ' Coordinate dello schermo (punto centro in alto-sinistra)
                    ' The dot size grows with zoom. At zx = 100 it is 0.5 pixels, and at zx = 500
                    ' it is 2.5, which is also the name's font size.
                    DeltaP = zx / 200
                    With G
                        ' Above this zoom only points inside the picture are drawn. Below it every
                        ' place gets a 3-pixel dash.
                        If zx > 100 Then
                            ' Qundo ingradito permette di mostrare il nome del Comune
                            If Math.Abs(xC - xP0) < xP0 And Math.Abs(yC - yP0) < yP0 Then
                                ' Mostra solo se nei parametri dello schermo stesso
                                G.DrawEllipse(Pens.Black, xC - DeltaP / 2, yC - DeltaP / 2, DeltaP, DeltaP)   ' Punto centro Comune

                                If zx > 500 Then G.DrawString(Comuni(i).Nome, NameFont, Brushes.Black, xC, yC + DeltaP / 2)     ' Nome Comune
                            End If
                        Else
                            ' Qui, sotto zx > 100, si suppone che si stia al riparo da molteplici Comuni
                            ' sovrapposti, e quindi l'usabilita' torna focalizzata sulla mappa
                            ' L'automazione del disegno dei nomi non sarebbe utile perche' basta
                            ' lo ZOOM per mostrare il nome che si desidera:
                            G.DrawLine(Pens.Black, xC - 1, yC, xC + 1, yC)                                ' Punto centro Comune

                        End If
                    End With
                End With
            Next

            If NameFont IsNot Nothing Then NameFont.Dispose()
            G.Dispose()

            ' Disegno Immagine su schermo reale:
            Me.Refresh()

        End With

    End Sub
End Class
