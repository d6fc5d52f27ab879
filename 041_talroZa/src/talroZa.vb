' A user control that pairs a rich-text box (RTF) with a line-number sidebar, colors keywords,
' quoted strings and line comments, keeps a one-step undo snapshot and exports to HTML. Key-down
' sets the paste and undo flags and stores the box's RTF and caret in UndoHistory; key-up shifts
' the caret pair StartPosition/CurrentPosition and recolors through ParseText, ParsePastedText or
' Undo. ParseText colors a copy of the caret's line in the scratch box RTF_Temp and writes its RTF
' back over that line. ParsePastedText runs ParseText over each line between the two remembered
' caret positions. The sidebar is redrawn by invalidating Panel_LineNumbers, whose Paint handler
' calls DrawLineNumber.
Imports System.Text.RegularExpressions


Partial Public Class talroZa

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        SetStyle(ControlStyles.UserPaint, True)
        ' Together with UserPaint above, these make the control paint only during WM_PAINT into an
        ' off-screen buffer, and repaint all of it whenever it is resized.
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.ResizeRedraw, True)

    End Sub

    ''' <summary>
    ''' Scrolling changes which line is at the top, so the sidebar numbers must be redrawn. The same
    ''' invalidate-inside-LockUpdate pattern recurs in the resize, key, undo, cut and clear paths.
    ''' </summary>
    Private Sub RTF_VScroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles RTF.VScroll

        If m_Sidebar_ShowLineNumbers = True Then
            Utils_LockWindowUpdate.LockUpdate(True)
            Panel_LineNumbers.Invalidate()
            Utils_LockWindowUpdate.LockUpdate(False)
        End If
    End Sub

    Private Sub RTF_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RTF.SelectionChanged
        Dim PositionStarts As Integer

        If RTF_FirstVisibleLine < PositionStarts Then
            RTF_FirstVisibleLine = PositionStarts
            If m_Sidebar_ShowLineNumbers = True Then
                Utils_LockWindowUpdate.LockUpdate(True)
                Panel_LineNumbers.Invalidate()
                Utils_LockWindowUpdate.LockUpdate(False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The panel's height decides how many numbers DrawLineNumber fits, so a resize redraws the
    ''' sidebar. OnResize then raises the control's own Resize event.
    ''' </summary>
    Private Sub RTF_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles RTF.Resize
        If m_Sidebar_ShowLineNumbers = True Then
            Utils_LockWindowUpdate.LockUpdate(True)
            Panel_LineNumbers.Invalidate()
            Utils_LockWindowUpdate.LockUpdate(False)
        End If

        OnResize(e)
    End Sub

    ''' <summary>
    ''' Both flags are reset at every key-down, so a paste or undo flag left from an earlier key
    ''' cannot steer the next RTF_KeyUp.
    ''' </summary>
    Private Sub RTF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RTF.KeyDown

        Dim UpdateLineNumbers As Boolean = False
        PasteFlag = False
        UndoFlag = False

        ' With Ctrl held, no undo snapshot is taken (that happens only in the Else branch). Ctrl+Z
        ' therefore restores the text as it was before the last plain key or the last snapshotting
        ' public edit method.
        If e.Control Then
            Select Case e.KeyCode
                Case Keys.A 'select all
                    RTF.Modified = RTF.Modified
                Case Keys.X 'cut
                    RTF.Modified = True
                    UpdateLineNumbers = True
                Case Keys.V 'paste
                    PasteFlag = True
                    RTF.Modified = True
                    UpdateLineNumbers = True
                Case Keys.Z 'undo
                    UndoFlag = True
                    RTF.Modified = True
                    UpdateLineNumbers = True
            End Select

        Else

            ' Keys in this list leave Modified as it was. Any other key pressed without Ctrl sets
            ' Modified, which is what makes RTF_KeyUp recolor the line.
            Select Case e.KeyCode
                'commands I do not want the undo button to be effected due to (they raise the modified flag)
                Case Keys.Alt, Keys.Apps, Keys.Attn, Keys.BrowserBack, Keys.BrowserFavorites, Keys.BrowserForward, Keys.BrowserHome, Keys.BrowserRefresh, _
                     Keys.BrowserSearch, Keys.BrowserStop, Keys.Cancel, Keys.Capital, Keys.Capital, Keys.Clear, Keys.Control, Keys.ControlKey, Keys.Crsel, Keys.D0, _
                     Keys.D1, Keys.D2, Keys.D3, Keys.D4, Keys.D5, Keys.D6, Keys.D7, Keys.D8, Keys.D9, Keys.Down, Keys.End, Keys.EraseEof, Keys.Escape, Keys.Execute, _
                     Keys.Exsel, Keys.F1, Keys.F10, Keys.F11, Keys.F12, Keys.F13, Keys.F14, Keys.F15, Keys.F16, Keys.F17, Keys.F18, Keys.F19, Keys.F2, Keys.F20, _
                     Keys.F21, Keys.F22, Keys.F23, Keys.F24, Keys.F3, Keys.F4, Keys.F5, Keys.F6, Keys.F7, Keys.F8, Keys.F9, Keys.FinalMode, Keys.KanaMode, Keys.KanaMode, Keys.HanjaMode, _
                     Keys.Help, Keys.Home, Keys.IMEAccept, Keys.IMEConvert, Keys.IMEModeChange, Keys.IMENonconvert, Keys.Insert, Keys.JunjaMode, Keys.KanaMode, Keys.HanjaMode, _
                     Keys.KeyCode, Keys.LaunchApplication1, Keys.LaunchApplication2, Keys.LaunchMail, Keys.LButton, Keys.LControlKey, Keys.Left, Keys.LMenu, Keys.LShiftKey, Keys.LWin, _
                     Keys.MButton, Keys.MediaNextTrack, Keys.MediaPlayPause, Keys.MediaPreviousTrack, Keys.MediaStop, Keys.Menu, Keys.Modifiers, Keys.Next, Keys.NoName, Keys.None, Keys.NumLock, _
                     Keys.Pa1, Keys.Next, Keys.Prior, Keys.Pause, Keys.Play, Keys.Print, Keys.Snapshot, Keys.Prior, Keys.ProcessKey, Keys.RButton, Keys.RControlKey, Keys.Right, Keys.RMenu, _
                     Keys.RShiftKey, Keys.RWin, Keys.Scroll, Keys.Select, Keys.SelectMedia, Keys.Shift, Keys.ShiftKey, Keys.Snapshot, Keys.Up, Keys.VolumeDown, Keys.VolumeMute, Keys.VolumeUp, _
                     Keys.XButton1, Keys.XButton2, Keys.Zoom

                    RTF.Modified = RTF.Modified 'Do Nothing

                Case Else
                    RTF.Modified = True

            End Select

            ' Key-down comes before the box applies the key, so the snapshot holds the text as it
            ' was before this key. Every plain key, including arrows, replaces the snapshot, so
            ' undo reaches back only one key.
            UndoHistory = RTF.Rtf
            UndoHistoryPosition = RTF.SelectionStart


        End If

        If m_Sidebar_ShowLineNumbers = True Then
            ' Only Delete, Backspace, Enter and the Ctrl edits trigger a redraw here. Every other
            ' text change still reaches the sidebar through RTF_TextChanged.
            If (e.KeyCode = Keys.Delete) Or (e.KeyCode = Keys.Back) Or (e.KeyCode = Keys.Enter) Or UpdateLineNumbers = True Then
                Utils_LockWindowUpdate.LockUpdate(True)
                Panel_LineNumbers.Invalidate()
                Utils_LockWindowUpdate.LockUpdate(False)
            End If
        End If

        ' Re-raises the key event as the control's own, so handlers attached to the control see
        ' keys typed into the inner box. KeyPress, KeyUp and the mouse handlers below do the same.
        OnKeyDown(e)

    End Sub

    Private Sub RTF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RTF.KeyPress
        OnKeyPress(e)
    End Sub

    Private Sub RTF_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RTF.KeyUp

        ' The previous key-up caret becomes StartPosition and the current caret becomes
        ' CurrentPosition. For example, a paste that moves the caret from 10 to 40 leaves the pair
        ' at 10 and 40, and ParsePastedText recolors the lines between those offsets.
        StartPosition = CurrentPosition
        CurrentPosition = RTF.SelectionStart

        ' ParseText clears Modified when it finishes. A later key that leaves Modified untouched
        ' therefore does not recolor the line again.
        If m_TextEditor_ColorCode = True And RTF.Modified = True Then

            If UndoFlag = False Then

                If PasteFlag = False Then
                    ' ParseText must receive the caret's own line, because it writes the colored
                    ' copy back over whichever line holds the caret. Afterwards the caret is put
                    ' back, and its color is reset so the next typed character starts in the
                    ' normal color rather than in a keyword or comment color.
                    ParseText(LineText())
                    RTF.SelectionStart = CurrentPosition
                    RTF.SelectionColor = m_TextEditor_NormalTextColor
                Else

                    ' IsPastedText returns False when the clipboard offers an image, a file list
                    ' or another listed non-text format, so such pastes are not recolored.
                    If IsPastedText() = True Then
                        ' False tells ParsePastedText to use the pair just set above instead of
                        ' shifting it again.
                        ParsePastedText(False)
                    End If

                    PasteFlag = False

                End If

            Else

                ' On Ctrl+Z the control's own snapshot is restored through Undo.
                Undo()

            End If

        End If

        OnKeyUp(e)

    End Sub

    Private Sub RTF_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RTF.TextChanged
        ' A load or a text set from code changes the lines as well as the keys do.
        If m_Sidebar_ShowLineNumbers = True Then Panel_LineNumbers.Invalidate()
        OnTextChanged(e)
    End Sub

    ''' <summary>
    ''' DrawLineNumber adds one to the index it receives, so a first visible line of 0 is labelled
    ''' 1.
    ''' </summary>
    Private Sub Panel_LineNumbers_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel_LineNumbers.Paint

        If m_Sidebar_ShowLineNumbers = True Then
            DrawLineNumber(e.Graphics, FirstVisibleLine)
        End If

    End Sub

    ''' <summary>
    ''' Read and written only in RTF_SelectionChanged.
    ''' </summary>
    Private RTF_FirstVisibleLine As Integer


    ''' <summary>
    ''' Focus is handed straight to the inner box so typing reaches the editor. The base method is
    ''' not called here, so this override does not raise GotFocus.
    ''' </summary>
    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        RTF.Focus()
    End Sub

    ''' <summary>
    ''' Mouse events from the frame, splitter, sidebar and box are re-raised as the control's own.
    ''' Their coordinates stay relative to the child that received them.
    ''' </summary>
    Private Sub Panel_Frame_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel_Frame.MouseEnter
        OnMouseEnter(e)
    End Sub

    Private Sub Panel_Frame_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel_Frame.MouseLeave
        OnMouseLeave(e)
    End Sub

    Private Sub Panel_Frame_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel_Frame.MouseMove
        OnMouseMove(e)
    End Sub

    Private Sub Splitter_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Splitter.MouseMove
        OnMouseMove(e)
    End Sub

    Private Sub Panel_LineNumbers_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel_LineNumbers.MouseEnter
        OnMouseEnter(e)
    End Sub

    Private Sub Panel_LineNumbers_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel_LineNumbers.MouseMove
        OnMouseMove(e)
    End Sub

    Private Sub Panel_LineNumbers_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel_LineNumbers.MouseLeave
        OnMouseLeave(e)
    End Sub

    Private Sub RTF_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RTF.MouseEnter
        OnMouseEnter(e)
    End Sub

    Private Sub RTF_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RTF.MouseLeave
        OnMouseLeave(e)
    End Sub

    Private Sub RTF_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RTF.MouseMove
        OnMouseMove(e)
    End Sub

    Private Sub Panel_Frame_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel_Frame.MouseDown
        OnMouseDown(e)
    End Sub

    Private Sub Panel_Frame_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel_Frame.MouseUp
        OnMouseUp(e)
    End Sub

    Private Sub Panel_LineNumbers_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel_LineNumbers.MouseDown
        OnMouseDown(e)
    End Sub

    Private Sub Panel_LineNumbers_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel_LineNumbers.MouseUp
        OnMouseUp(e)
    End Sub

    Private Sub RTF_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RTF.MouseDown
        OnMouseDown(e)
    End Sub

    Private Sub RTF_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RTF.MouseUp
        OnMouseUp(e)
    End Sub


    <System.ComponentModel.Category("Line Numbering Sidebar"), System.ComponentModel.Description("Gets and sets the visibility of the line number sidebar.")> _
    Public Property Sidebar_ShowLineNumbers() As Boolean
        Get
            Return m_Sidebar_ShowLineNumbers
        End Get
        Set(ByVal Value As Boolean)
            ' The flag also gates every sidebar invalidate and the Paint handler. The splitter is
            ' shown and hidden together with the panel.
            m_Sidebar_ShowLineNumbers = Value

            If m_Sidebar_ShowLineNumbers = True Then
                Panel_LineNumbers.Visible = True
                Splitter.Visible = True
            Else
                Panel_LineNumbers.Visible = False
                Splitter.Visible = False
            End If

        End Set
    End Property
    Private m_Sidebar_ShowLineNumbers As Boolean = True

    <System.ComponentModel.Category("Line Numbering Sidebar"), System.ComponentModel.Description("Gets and sets the background color of the line number sidebar.")> _
    Public Property Sidebar_BackgroundColor() As System.Drawing.Color
        Get
            Return m_Sidebar_BackGroundColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_Sidebar_BackGroundColor = Value
            ' The splitter gets the same color so that it and the sidebar read as one strip.
            Panel_LineNumbers.BackColor = m_Sidebar_BackGroundColor
            Splitter.BackColor = m_Sidebar_BackGroundColor
        End Set
    End Property
    Private m_Sidebar_BackGroundColor As System.Drawing.Color = System.Drawing.Color.Gray

    <System.ComponentModel.Category("Line Numbering Sidebar"), System.ComponentModel.Description("Gets and sets the font color of the line number sidebar.")> _
    Public Property Sidebar_ForeColor() As System.Drawing.Color
        Get
            Return m_Sidebar_ForeColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_Sidebar_ForeColor = Value
            Panel_LineNumbers.ForeColor = m_Sidebar_ForeColor
            ' DrawLineNumber draws with m_Sidebar_Brush, not with the panel's ForeColor, so the
            ' brush must be kept in step here for the new color to show.
            m_Sidebar_Brush.Color = m_Sidebar_ForeColor
        End Set
    End Property
    Private m_Sidebar_ForeColor As System.Drawing.Color = System.Drawing.Color.White
    ''' <summary>
    ''' Created once and reused by every paint. Its color starts equal to the default of
    ''' m_Sidebar_ForeColor.
    ''' </summary>
    Private m_Sidebar_Brush As New SolidBrush(System.Drawing.Color.White)

    <System.ComponentModel.Category("Line Numbering Sidebar"), System.ComponentModel.Description("Gets and sets the font of the line number sidebar.")> _
    Public Property Sidebar_Font() As System.Drawing.Font
        Get
            Return m_Sidebar_Font
        End Get
        Set(ByVal Value As System.Drawing.Font)
            m_Sidebar_Font = Value
            ' DrawLineNumber reads the panel's font both to draw and to space the rows, so this
            ' font sets the sidebar's row height.
            Panel_LineNumbers.Font = m_Sidebar_Font
        End Set
    End Property
    Private m_Sidebar_Font As New Drawing.Font("Verdana", 7.0!)

    <System.ComponentModel.Category("Text Editor"), System.ComponentModel.Description("Gets and sets the font color of the text editor for regular text.")> _
    Public Property TextEditor_NormalTextColor() As System.Drawing.Color
        Get
            Return m_TextEditor_NormalTextColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_TextEditor_NormalTextColor = Value
            RTF.ForeColor = m_TextEditor_NormalTextColor
            ' Text that no coloring pass matches keeps RTF_Temp's ForeColor when it is copied
            ' back, so both boxes are kept at the same normal color.
            RTF_Temp.ForeColor = m_TextEditor_NormalTextColor
        End Set
    End Property
    Private m_TextEditor_NormalTextColor As System.Drawing.Color = System.Drawing.Color.Black

    <System.ComponentModel.Category("Text Editor"), System.ComponentModel.Description("Gets and sets the font color of the text editor for keywords.")> _
    Public Property TextEditor_KeywordTextColor() As System.Drawing.Color
        Get
            Return m_TextEditor_KeywordTextColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            ' The keyword and comment colors are read only when ParseText or the HTML export runs.
            ' Text colored earlier keeps its old colors until it is recolored, for example by
            ' RecolorCode.
            m_TextEditor_KeywordTextColor = Value
        End Set
    End Property
    Private m_TextEditor_KeywordTextColor As System.Drawing.Color = System.Drawing.Color.Blue

    <System.ComponentModel.Category("Text Editor"), System.ComponentModel.Description("Gets and sets the font color of the text editor for comments.")> _
    Public Property TextEditor_CommentTextColor() As System.Drawing.Color
        Get
            Return m_TextEditor_CommentTextColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_TextEditor_CommentTextColor = Value
        End Set
    End Property
    Private m_TextEditor_CommentTextColor As System.Drawing.Color = System.Drawing.Color.Green

    <System.ComponentModel.Category("Text Editor"), System.ComponentModel.Description("Gets and sets the font of the text editor.")> _
    Public Property TextEditor_Font() As System.Drawing.Font
        Get
            Return m_TextEditor_Font
        End Get
        Set(ByVal Value As System.Drawing.Font)
            m_TextEditor_Font = Value
            RTF.Font = m_TextEditor_Font
            ' RTF_Temp gets the same font because the RTF that ParseText copies back from it
            ' carries that font into the editor.
            RTF_Temp.Font = m_TextEditor_Font

        End Set
    End Property
    Private m_TextEditor_Font As New Font("Verdana", 8.0!)

    ''' <summary>
    ''' The menu is attached to the inner box, because that is where right-clicks land.
    ''' </summary>
    Public Overrides Property ContextMenu() As System.Windows.Forms.ContextMenu
        Get
            Return RTF.ContextMenu
        End Get
        Set(ByVal Value As System.Windows.Forms.ContextMenu)
            RTF.ContextMenu = Value
        End Set
    End Property

    <System.ComponentModel.Category("Appearance"), System.ComponentModel.Description("Gets and sets the border style of the text editor.")> _
    Public Property BorderStyle() As System.Windows.Forms.BorderStyle
        Get
            Return Panel_Frame.BorderStyle
        End Get
        Set(ByVal Value As System.Windows.Forms.BorderStyle)
            Panel_Frame.BorderStyle = Value
        End Set
    End Property

    <System.ComponentModel.Category("Text Editor"), System.ComponentModel.Description("Gets and sets the keyword list.")> _
    Public Property TextEditor_KeywordList() As String
        Get
            Return m_TextEditor_KeywordList
        End Get
        Set(ByVal Value As String)
            m_TextEditor_KeywordList = Value
            ' The alternation is built from the delimiter in effect at this moment, so the
            ' delimiter must be set before the list. For example, the list "If;Then" with
            ' delimiter ";" gives "If|Then". The words are not escaped, so a character such as "."
            ' or "+" inside a keyword acts as regex syntax.
            RegexKeywordList = Replace(m_TextEditor_KeywordList, m_TextEditor_KeywordDelimiter, "|")
        End Set
    End Property
    Private m_TextEditor_KeywordList As String = ""

    <System.ComponentModel.Category("Text Editor"), System.ComponentModel.Description("Gets and sets the delimiter for the keyword list.")> _
    Public Property TextEditor_KeywordDelimiter() As String
        Get
            Return m_TextEditor_KeywordDelimiter
        End Get
        Set(ByVal Value As String)
            ' Setting the delimiter does not rebuild RegexKeywordList.
            m_TextEditor_KeywordDelimiter = Value
        End Set
    End Property
    Private m_TextEditor_KeywordDelimiter As String = ""

    <System.ComponentModel.Category("Text Editor"), System.ComponentModel.Description("Gets and sets the character used signify a single line comment.")> _
    Public Property TextEditor_CommentCharacter() As String
        Get
            Return m_TextEditor_CommentCharacter
        End Get
        Set(ByVal Value As String)
            ' The marker may be several characters long, because ParseText compares that many
            ' characters at each position. A marker of length 0 fails the length check in
            ' ParseText, which then skips comment coloring.
            m_TextEditor_CommentCharacter = Value
        End Set
    End Property
    Private m_TextEditor_CommentCharacter As String = ""

    <System.ComponentModel.Category("Text Editor"), System.ComponentModel.Description("Gets and sets the if code should be colored.")> _
    Public Property TextEditor_ColorCode() As Boolean
        Get
            Return m_TextEditor_ColorCode
        End Get
        Set(ByVal Value As Boolean)
            ' Read at key-up, in Paste, in AppendText and in RecolorCode. Turning it on does not
            ' recolor existing text until RecolorCode runs.
            m_TextEditor_ColorCode = Value
        End Set
    End Property
    Private m_TextEditor_ColorCode As Boolean = True

    <System.ComponentModel.Category("Text Editor"), System.ComponentModel.Description("Gets and sets if URLs should be automatically formated.")> _
   Public Property TextEditor_DetectUrls() As Boolean
        Get
            Return RTF.DetectUrls
        End Get
        Set(ByVal Value As Boolean)
            RTF.DetectUrls = Value
        End Set
    End Property

    Public Overrides Property Text() As String
        Get
            Return RTF.Text
        End Get
        Set(ByVal Value As String)
            ' Assigning the text takes no undo snapshot and does no recoloring. Only
            ' RTF_TextChanged reacts, by redrawing the sidebar.
            RTF.Text = Value
        End Set
    End Property

    Public WriteOnly Property SetRTF() As String
        Set(ByVal Value As String)
            ' Replaces the whole content as RTF. Unlike LoadFile, it leaves the undo snapshot in
            ' place.
            RTF.Rtf = Value
        End Set
    End Property

    Sub LoadFile(ByVal Path As String)
        RTF.LoadFile(Path)
        ' Dropping the snapshot keeps Undo from restoring the text of the previously loaded
        ' document, because Undo checks for Nothing.
        UndoHistory = Nothing
    End Sub

    Sub LoadFile(ByVal Path As String, ByVal FileType As RichTextBoxStreamType)
        RTF.LoadFile(Path, FileType)
        UndoHistory = Nothing
    End Sub

    Sub LoadFile(ByVal Data As System.IO.Stream, ByVal FileType As System.Windows.Forms.RichTextBoxStreamType)
        RTF.LoadFile(Data, FileType)
        UndoHistory = Nothing
    End Sub

    Sub SaveFile(ByVal Path As String)
        RTF.SaveFile(Path)
    End Sub

    Sub SaveFile(ByVal Path As String, ByVal FileType As System.Windows.Forms.RichTextBoxStreamType)
        RTF.SaveFile(Path, FileType)
    End Sub

    Sub SaveFile(ByVal Data As System.IO.Stream, ByVal FileType As System.Windows.Forms.RichTextBoxStreamType)
        RTF.SaveFile(Data, FileType)
    End Sub

    ''' <summary>
    ''' The plain text is copied into RTF_Temp, so the exporter works from uncolored text under the
    ''' current color, keyword and comment settings. Header, footer and coloring are all on.
    ''' </summary>
    Public Function ConvertToHTML() As String
        Dim HTML As String

        RTF_Temp.Clear()
        RTF_Temp.Text = RTF.Text

        HTML = Utils_ExportToHtml.GetExportCode(True, True, True, RTF_Temp, m_TextEditor_KeywordTextColor, m_TextEditor_CommentTextColor, m_TextEditor_NormalTextColor, _
                                                m_TextEditor_KeywordList, m_TextEditor_KeywordDelimiter, m_TextEditor_CommentCharacter, m_TextEditor_Font)

        Return HTML

    End Function

    Public Function ConvertToHTML(ByVal IncludeHeader As Boolean, ByVal IncludeFooter As Boolean, ByVal ColorCode As Boolean) As String
        Dim HTML As String

        RTF_Temp.Clear()
        RTF_Temp.Text = RTF.Text

        HTML = Utils_ExportToHtml.GetExportCode(IncludeHeader, IncludeFooter, ColorCode, RTF_Temp, m_TextEditor_KeywordTextColor, m_TextEditor_CommentTextColor, m_TextEditor_NormalTextColor, _
                                                m_TextEditor_KeywordList, m_TextEditor_KeywordDelimiter, m_TextEditor_CommentCharacter, m_TextEditor_Font)

        Return HTML

    End Function

    ''' <summary>
    ''' Writes the export to Path with coloring on. Like ConvertToHTML, it works from a plain-text
    ''' copy in RTF_Temp.
    ''' </summary>
    Public Sub ExportToHtml(ByVal Path As String)

        RTF_Temp.Clear()
        RTF_Temp.Text = RTF.Text

        Utils_ExportToHtml.ExportCode(Path, True, RTF_Temp, m_TextEditor_KeywordTextColor, m_TextEditor_CommentTextColor, m_TextEditor_NormalTextColor, _
                    m_TextEditor_KeywordList, m_TextEditor_KeywordDelimiter, m_TextEditor_CommentCharacter, m_TextEditor_Font)


    End Sub

    Public Sub ExportToHtml(ByVal Path As String, ByVal ColorCode As Boolean)

        RTF_Temp.Clear()
        RTF_Temp.Text = RTF.Text

        Utils_ExportToHtml.ExportCode(Path, ColorCode, RTF_Temp, m_TextEditor_KeywordTextColor, m_TextEditor_CommentTextColor, m_TextEditor_NormalTextColor, _
                    m_TextEditor_KeywordList, m_TextEditor_KeywordDelimiter, m_TextEditor_CommentCharacter, m_TextEditor_Font)

    End Sub


    Public Sub Paste()
        ' The snapshot is taken before the paste, so Undo removes the whole paste at once.
        UndoHistory = RTF.Rtf
        UndoHistoryPosition = RTF.SelectionStart

        ' When the clipboard offers HTML, only its text format is pasted. Markup formatting
        ' therefore never enters the editor, and coloring is then left to ParsePastedText.
        If Clipboard.GetDataObject.GetDataPresent(DataFormats.Html, False) = True Then
            RTF.Paste(DataFormats.GetFormat(DataFormats.Text))
        Else
            RTF.Paste()
        End If

        If m_TextEditor_ColorCode = True Then

            If IsPastedText() = True Then
                ' True shifts the caret pair: StartPosition becomes the caret recorded at the last
                ' key-up or range recolor, and CurrentPosition becomes the caret after the paste.
                ' The lines between the two are then recolored.
                ParsePastedText(True)
            End If

        End If

        ' Reset so that a following key-up does not treat its key as a paste.
        PasteFlag = False
    End Sub

    Public Sub Paste(ByVal clipFormat As DataFormats.Format)
        UndoHistory = RTF.Rtf
        UndoHistoryPosition = RTF.SelectionStart
        ' Same snapshot and recolor steps as Paste(), but with the caller's clipboard format.
        RTF.Paste(clipFormat)

        If m_TextEditor_ColorCode = True Then

            If IsPastedText() = True Then
                ParsePastedText(True)
            End If

        End If


        PasteFlag = False
    End Sub

    Public Sub Undo()
        ' -1 marks that no snapshot is held. It is set after one restore, so a second Undo does
        ' nothing until a new snapshot is taken. A new control or a loaded file holds none either.
        If UndoHistoryPosition <> -1 AndAlso UndoHistory IsNot Nothing Then
            ' Without the closing paragraph mark, as in ParseText: Mono would add a line break.
            RTF.Rtf = Regex.Replace(UndoHistory, "\\par\s*\}[\s\x00]*$", "}")
            ' The caret returns to where it was when the snapshot was taken.
            RTF.SelectionStart = UndoHistoryPosition

            If m_Sidebar_ShowLineNumbers = True Then

                Utils_LockWindowUpdate.LockUpdate(True)
                Panel_LineNumbers.Invalidate()
                Utils_LockWindowUpdate.LockUpdate(False)

            End If

            ' Clears the flag that Ctrl+Z set in RTF_KeyDown, so the next key-up does not run Undo
            ' again.
            UndoFlag = False
            UndoHistoryPosition = -1
        End If


    End Sub

    Public Sub Copy()
        ' Copy leaves the text unchanged, so it takes no snapshot.
        RTF.Copy()

    End Sub

    Public Sub Cut()
        UndoHistory = RTF.Rtf
        UndoHistoryPosition = RTF.SelectionStart
        ' Removing text can join lines but adds no new text to color, so only the sidebar is
        ' refreshed.
        RTF.Cut()

        If m_Sidebar_ShowLineNumbers = True Then
            Utils_LockWindowUpdate.LockUpdate(True)
            Panel_LineNumbers.Invalidate()
            Utils_LockWindowUpdate.LockUpdate(False)
        End If

    End Sub

    Public Sub SelectAll()
        RTF.SelectAll()
    End Sub

    Public Sub SelectText(ByVal start As Integer, ByVal length As Integer)
        ' The start is a character offset and the length is a character count, both passed
        ' straight to the box's Select.
        RTF.Select(start, length)
    End Sub

    Public Sub AppendText(ByVal text As String)
        ' A snapshot is taken first, then the lines between the last recorded caret and the
        ' current caret are recolored through ParsePastedText(True).
        UndoHistory = RTF.Rtf
        UndoHistoryPosition = RTF.SelectionStart
        RTF.AppendText(text)

        If m_TextEditor_ColorCode = True Then
            ParsePastedText(True)
        End If

    End Sub

    Public Sub Clear()
        ' The snapshot lets Undo bring back the text that was cleared.
        UndoHistory = RTF.Rtf
        UndoHistoryPosition = RTF.SelectionStart
        RTF.Clear()

        If m_Sidebar_ShowLineNumbers = True Then
            Utils_LockWindowUpdate.LockUpdate(True)
            Panel_LineNumbers.Invalidate()
            Utils_LockWindowUpdate.LockUpdate(False)
        End If

    End Sub

    Public Function Find(ByVal TextToFind As String) As Integer
        ' Forwards to RichTextBox.Find, which returns the match's index or -1 and selects the
        ' match when there is one.
        Return RTF.Find(TextToFind)
    End Function

    Public Function Find(ByVal TextToFind As String, ByVal Options As RichTextBoxFinds) As Integer
        Return RTF.Find(TextToFind, Options)
    End Function

    Public Function Find(ByVal TextToFind As String, ByVal StartPosition As Integer, ByVal Options As RichTextBoxFinds) As Integer
        Return RTF.Find(TextToFind, StartPosition, Options)
    End Function

    Public Function Find(ByVal TextToFind As String, ByVal StartPosition As Integer, ByVal EndPosition As Integer, ByVal Options As RichTextBoxFinds) As Integer
        Return RTF.Find(TextToFind, StartPosition, EndPosition, Options)
    End Function

    Public Function FirstVisibleLine() As Integer
        ' This method and the line helpers below compute their results from RTF through
        ' Utils_RichTextBox.
        Return Utils_RichTextBox.FirstVisibleLine(RTF)
    End Function

    Public Function LineCount() As Integer
        Return Utils_RichTextBox.LineCount(RTF)
    End Function

    Public Function LineLength() As Integer
        Return Utils_RichTextBox.LineLength(RTF)
    End Function

    Public Function LineNumber() As Integer
        Return Utils_RichTextBox.LineNumber(RTF)
    End Function

    Public Function LineStartPosition() As Integer
        Return Utils_RichTextBox.LineStartPosition(RTF)
    End Function

    Public Function LineText() As String
        Return Utils_RichTextBox.LineText(RTF)
    End Function

    Public Sub GoToLine(ByVal LineNumber As Integer, ByVal LinePosition As LinePosition)
        ' The cast converts by numeric value, so this class's LinePosition must keep the same
        ' numbering as Utils_RichTextBox.LinePosition.
        Utils_RichTextBox.GoToLine(RTF, LineNumber, CType(LinePosition, Utils_RichTextBox.LinePosition))
    End Sub

    Public Sub GoToLine(ByVal LineNumber As Integer)
        ' Without a position argument, the caret goes to the end of the line.
        Utils_RichTextBox.GoToLine(RTF, LineNumber, Utils_RichTextBox.LinePosition.LinePosition_End)
    End Sub

    Public Sub RecolorCode()
        If m_TextEditor_ColorCode = True Then
            Utils_LockWindowUpdate.LockUpdate(True)

            Dim CaretPosition As Integer = RTF.SelectionStart

            ' Setting the pair to offset 1 and the text length makes ParsePastedText(False) walk
            ' every line from the one holding character 1 to the one holding the end of the text.
            ' The caret saved above is restored afterwards.
            CurrentPosition = Len(RTF.Text)
            StartPosition = 1

            ParsePastedText(False)
            RTF.SelectionStart = CaretPosition
            Utils_LockWindowUpdate.LockUpdate(False)

        End If
    End Sub


    Public Sub ShowFindDialog()

        ' A new dialog is created on each call.
        Dim frm As New frmFindReplace

        ' With HideSelection off, matches stay highlighted while focus is in the dialog. The
        ' dialog is modeless and topmost, and OwnerCodeBox points it back at this control.
        RTF.HideSelection = False

        With frm
            .TopMost = True
            .DialogType = frmFindReplace.DialogTypeValue.Find
            .OwnerCodeBox = Me
            .Show()
            .txtFind.Focus()
        End With

    End Sub

    Public Sub ShowFindReplaceDialog()

        Dim frm As New frmFindReplace

        RTF.HideSelection = False

        With frm
            .TopMost = True
            .DialogType = frmFindReplace.DialogTypeValue.Replace
            .OwnerCodeBox = Me
            .Show()
            .txtFindWhat.Focus()
        End With

    End Sub

    ''' <summary>
    ''' The values match those assumed by the cast in GoToLine.
    ''' </summary>
    Enum LinePosition As Byte
        LinePosition_End = 0
        LinePosition_Front = 1
    End Enum

    ''' <summary>
    ''' Font, ForeColor, BackColor and BackgroundImage are hidden from the property grid, and their
    ''' setters discard the value. The editor's look is set through the TextEditor_ and Sidebar_
    ''' properties instead.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Overrides Property Font() As Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal Value As Font)

        End Set
    End Property
    <System.ComponentModel.Browsable(False)> Public Overrides Property ForeColor() As System.Drawing.Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal Value As System.Drawing.Color)

        End Set
    End Property
    <System.ComponentModel.Browsable(False)> Public Overrides Property BackColor() As System.Drawing.Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)

        End Set
    End Property
    <System.ComponentModel.Browsable(False)> Public Overrides Property BackgroundImage() As System.Drawing.Image
        Get
            Return MyBase.BackgroundImage
        End Get
        Set(ByVal Value As System.Drawing.Image)

        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Property SelectedText() As String
        Get
            Return RTF.SelectedText
        End Get
        Set(ByVal Value As String)
            ' Replacing the selection here takes no undo snapshot and does no recoloring.
            RTF.SelectedText = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Property SelectedRTF() As String
        Get
            Return RTF.SelectedRtf
        End Get
        Set(ByVal Value As String)
            RTF.SelectedRtf = Value
        End Set
    End Property

    ''' <summary>
    ''' Clears the sidebar, then writes one number per row from y = 1, stepping by the sidebar font
    ''' height plus 1 until within 15 pixels of the bottom. For example, a height of 200 with a font
    ''' height of 12 puts rows at 1, 14, 27 and on to 183, which is 15 rows. Rows past the last line
    ''' get an empty string. Row spacing comes from the sidebar font alone, not from the editor's
    ''' line height.
    ''' </summary>
    Private Sub DrawLineNumber(ByVal g As Graphics, ByVal LineNumber As Integer)

        Dim LineYPosition As Integer = 1
        Dim NumberOFLines As Integer = Utils_RichTextBox.LineCount(RTF)

        LineNumber = LineNumber + 1

        g.Clear(m_Sidebar_BackGroundColor)

        While LineYPosition <= (Panel_LineNumbers.DisplayRectangle.Height - 15)

            If LineNumber <= NumberOFLines Then
                g.DrawString(LineNumber.ToString, Panel_LineNumbers.Font, m_Sidebar_Brush, 3, LineYPosition)
            Else
                g.DrawString("", Panel_LineNumbers.Font, m_Sidebar_Brush, 3, LineYPosition)
            End If

            LineNumber = LineNumber + 1
            LineYPosition = LineYPosition + Panel_LineNumbers.Font.Height + 1

        End While

    End Sub

    ''' <summary>
    ''' Three passes run on a copy of the line in RTF_Temp: keywords, then quoted runs reset to the
    ''' normal color (undoing keywords inside quotes), then comments.
    ''' </summary>
    Private Sub ParseText(ByVal Text As String)

        Dim StringFound As Boolean
        Dim NextChar As String = ""
        Dim CharPosition As Integer = 0
        Dim StartIndex As Integer = 0
        Dim EndIndex As Integer = 0
        Dim Comment As Match
        Dim Quote As Boolean = False
        Dim LeftQuote As Boolean = False


        ' The trailing \s*\b pulls following whitespace into the match. For example, "If x"
        ' matches "If ", so the space after the keyword is also keyword-colored.
        Dim RegexString As String = "\b(" & RegexKeywordList & ")\s*\b"

        RTF_Temp.Clear()
        ' Mono's RTF writer ends a line at a NUL, which Mono reads in behind the designer's empty
        ' RTF; the rest of the line would be lost.
        RTF_Temp.Text = Text.Replace(ChrW(0), "")
        Utils_LockWindowUpdate.LockUpdate(True)


        With RTF_Temp

            'Format Keywords
            For Each Comment In Regex.Matches(.Text, RegexString, RegexOptions.Multiline)

                ' Comment holds each keyword match here, whatever its name suggests.
                .Select(Comment.Index, Comment.Length)
                .SelectionColor = m_TextEditor_KeywordTextColor
                StringFound = True

            Next

            'Format Quotes
            RegexString = Chr(&H22) & "+.*" & Chr(&H22) & "+"

            ' The greedy pattern with Singleline spans from the first run of quotes to the last
            ' run on the line. So in a "x" b "y", everything from the first quote to the last
            ' quote, including b, returns to the normal color.
            For Each Comment In Regex.Matches(.Text, RegexString, RegexOptions.Singleline)

                .Select(Comment.Index, Comment.Length)
                .SelectionColor = m_TextEditor_NormalTextColor
                StringFound = True
                ' LeftQuote records that the line holds a quoted run, which switches the comment
                ' pass to the character scan below.
                LeftQuote = True

            Next

            'Format Comments
            StartIndex = InStr(.Text, m_TextEditor_CommentCharacter, vbBinaryCompare)

            ' InStr is 1-based, so StartIndex - 1 is the 0-based index that Select needs. For
            ' example, with the marker "'" in "x = 1 ' c", InStr gives 7 and the selection starts
            ' at 6.
            If StartIndex > 0 AndAlso Len(m_TextEditor_CommentCharacter) > 0 Then

                'Check for quotes in comment
                If LeftQuote = False Then

                    EndIndex = Len(.Text)
                    ' The length given is the whole text length, more than enough to reach the end
                    ' of the line.
                    .Select(StartIndex - 1, EndIndex)
                    .SelectionColor = m_TextEditor_CommentTextColor
                    StringFound = True

                Else ' matching quotes and comments

                    LeftQuote = False
                    Quote = False

                    ' Quote flips at every double quote. A marker counts only when Quote is False,
                    ' meaning after an even number of quotes. In s = "a'b" ' c, only the second
                    ' marker starts comment coloring. Each qualifying marker colors from there to
                    ' the end of the line.
                    For CharPosition = 1 To Len(.Text)

                        NextChar = Mid(.Text, CharPosition, 1)

                        If NextChar = Chr(&H22) Then
                            Quote = Not Quote

                        ElseIf NextChar & Mid(.Text, CharPosition + 1, Len(m_TextEditor_CommentCharacter) - 1) = m_TextEditor_CommentCharacter Then

                            If Quote = False Then
                                .Select(CharPosition - 1, Len(.Text))
                                .SelectionColor = m_TextEditor_CommentTextColor
                                StringFound = True
                            End If

                        End If

                    Next

                End If

            End If

        End With

        ' Selecting all of RTF_Temp makes its SelectedRtf, read further down, cover the whole
        ' colored line.
        RTF_Temp.SelectAll()

        'Try to indenity no keyword tags or quotes
        If StringFound = False Then
            ' When no pass matched anything, the whole line is written back in the normal color.
            RTF_Temp.SelectAll()
            RTF_Temp.SelectionColor = m_TextEditor_NormalTextColor
        End If

        'copy formated text back to RTF
        ' Mono's RichTextBox breaks when SelectedRtf replaces the last line, so a line break
        ' stands behind the text while the line is put back.
        Dim Caret As Integer = RTF.SelectionStart
        RTF.AppendText(vbLf)
        RTF.SelectionStart = Caret
        ' The helpers locate the caret's line in RTF, so the colored copy replaces exactly that
        ' line.
        RTF.Select(Utils_RichTextBox.LineStartPosition(RTF), Utils_RichTextBox.LineLength(RTF))
        ' The stream's closing paragraph mark is left out, as RichEdit leaves it out on insert;
        ' Mono would insert it as a line break (and throw at the end of the text).
        RTF.SelectedRtf = Regex.Replace(RTF_Temp.SelectedRtf, "\\par\s*\}[\s\x00]*$", "}")
        ' The last character is the line break appended above, and it is removed again here.
        RTF.Select(RTF.TextLength - 1, 1)
        RTF.SelectedText = ""
        ' Under Mono a selection stays after the insert; the callers then move SelectionStart,
        ' which keeps SelectionLength, and the next key would overwrite that text.
        RTF.SelectionLength = 0
        Utils_LockWindowUpdate.LockUpdate(False)

        ' Clearing Modified keeps RTF_KeyUp from recoloring until a key-down sets the flag again.
        RTF.Modified = False

    End Sub

    Private Function IsPastedText() As Boolean
        ' Returns True unless the clipboard offers one of these 13 formats, without checking where
        ' the text came from. Or does not short-circuit, so all 13 queries always run, each
        ' through a fresh GetDataObject call.
        If Clipboard.GetDataObject.GetDataPresent(DataFormats.Bitmap, False) = True Or _
           Clipboard.GetDataObject.GetDataPresent(DataFormats.Dib, False) = True Or _
           Clipboard.GetDataObject.GetDataPresent(DataFormats.Dif, False) = True Or _
           Clipboard.GetDataObject.GetDataPresent(DataFormats.EnhancedMetafile, False) = True Or _
           Clipboard.GetDataObject.GetDataPresent(DataFormats.FileDrop, False) = True Or _
           Clipboard.GetDataObject.GetDataPresent(DataFormats.MetafilePict, False) = True Or _
           Clipboard.GetDataObject.GetDataPresent(DataFormats.Palette, False) = True Or _
           Clipboard.GetDataObject.GetDataPresent(DataFormats.PenData, False) = True Or _
           Clipboard.GetDataObject.GetDataPresent(DataFormats.Riff, False) = True Or _
           Clipboard.GetDataObject.GetDataPresent(DataFormats.Serializable, False) = True Or _
           Clipboard.GetDataObject.GetDataPresent(DataFormats.SymbolicLink, False) = True Or _
           Clipboard.GetDataObject.GetDataPresent(DataFormats.Tiff, False) = True Or _
           Clipboard.GetDataObject.GetDataPresent(DataFormats.WaveAudio, False) = True Then

            Return False

        Else
            Return True
        End If
    End Function

    Private Sub ParsePastedText(ByVal UpdatePositionVariables As Boolean)

        Dim Line As Integer

        Dim NumberOfLines As Integer
        Dim LineCounter As Integer

        Utils_LockWindowUpdate.LockUpdate(True)

        ' When True, the pair shifts exactly as in RTF_KeyUp, so the span becomes the last
        ' recorded caret through the current caret.
        If UpdatePositionVariables = True Then
            StartPosition = CurrentPosition
            CurrentPosition = RTF.SelectionStart
        End If

        RTF.SelectionStart = StartPosition
        ' The caret is moved to each remembered offset so that the line helper can report which
        ' line holds that offset.
        Line = Utils_RichTextBox.LineNumber(RTF)

        RTF.SelectionStart = CurrentPosition
        NumberOfLines = Utils_RichTextBox.LineNumber(RTF)

        ' Only a span running forward over more than one line is walked. When both offsets share a
        ' line, or the span runs backwards, only the current caret line is recolored.
        If NumberOfLines > Line Then

            For LineCounter = Line To NumberOfLines
                Utils_RichTextBox.GoToLine(RTF, LineCounter + 1, Utils_RichTextBox.LinePosition.LinePosition_End)
                ' StartPosition is reused for each visited line's caret. After the loop it no
                ' longer marks the span start, and the next key-up overwrites it anyway.
                StartPosition = RTF.SelectionStart
                ParseText(LineText)
                RTF.SelectionStart = StartPosition
                RTF.SelectionColor = m_TextEditor_NormalTextColor
            Next

            RTF.SelectionStart = CurrentPosition
        Else
            ParseText(LineText)
            RTF.SelectionStart = CurrentPosition
            RTF.SelectionColor = m_TextEditor_NormalTextColor
        End If

        Utils_LockWindowUpdate.LockUpdate(False)

    End Sub

    ''' <summary>
    ''' Character offsets of the caret at the previous and the latest key-up or range recolor. They
    ''' set the span that ParsePastedText recolors.
    ''' </summary>
    Private StartPosition As Integer
    Private CurrentPosition As Integer

    ''' <summary>
    ''' Set in RTF_KeyDown and read in RTF_KeyUp to choose between a line recolor, a paste recolor
    ''' and Undo.
    ''' </summary>
    Private PasteFlag As Boolean
    Private UndoFlag As Boolean

    ''' <summary>
    ''' The keyword alternation, built only by the TextEditor_KeywordList setter and Nothing until
    ''' that setter runs.
    ''' </summary>
    Private RegexKeywordList As String

    ''' <summary>
    ''' One snapshot of the box's RTF plus the caret offset to restore with it. Each public edit
    ''' method and each plain key-down overwrites the pair.
    ''' </summary>
    Private UndoHistory As String
    Private UndoHistoryPosition As Integer

End Class
