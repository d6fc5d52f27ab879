' Keeps the form's open image; replacing it disposes the old one and refreshes the view, title,
' undo label, toolbar buttons and status text.
Imports System.IO
Imports Microsoft.Win32

Partial Public Class frmTest
    Inherits System.Windows.Forms.Form

#Region " File opening and closing functions "

    Private WithEvents mc_OpenFile As CustomImageFile 'custom image class
    Private Property OpenFile() As CustomImageFile
        Get
            Return mc_OpenFile
        End Get
        Set(ByVal value As CustomImageFile)
            ' The old image is disposed before replacement, so callers must not reuse the previous
            ' image after assigning a new one.
            If mc_OpenFile IsNot Nothing Then mc_OpenFile.Dispose()
            mc_OpenFile = value

            ' Reuses the ImageChanged handler with Nothing args to redraw, even when the new value
            ' is Nothing.
            Me.mc_OpenFile_ImageChanged(mc_OpenFile, Nothing)

            Me.UpdateFormText()
            Me.tsiUndo.Text = "&Undo"

            If OpenFile Is Nothing Then 'update toolbars / ect
                Me.tsiSave.Enabled = False
                Me.tsiUndo.Enabled = False
                Me.tsiFilters.Enabled = False
            Else
                Me.tsiSave.Enabled = Not mc_OpenFile.Saved
                Me.tsiUndo.Enabled = Not (mc_OpenFile.UndoStates.Count = 0)
                Me.tsiFilters.Enabled = True
            End If

            If mc_OpenFile IsNot Nothing Then Me.tsiStats.Text = "Opened " & Me.mc_OpenFile.Filename
        End Set
    End Property

#End Region

End Class
