' Declares the designer-managed half of a Windows Forms window, which holds the controls for an
' image filter tester and releases its components on disposal. WithEvents fields hold toolbar
' buttons and menu entries. Several filters (HSL, oil painting, two-tone, fontify) are each laid
' out as a group of labelled separators, parameter sliders or toggles, a preview image and a Go
' item. One private string field sits outside the designer's field list.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTest
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base class still disposes the form even if disposing the
        ' component container throws.
        Try
            ' Components are released only on an explicit Dispose (disposing is True), not from
            ' finalization. The container can be Nothing when no component needed one, hence the
            ' check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles attach to these fields and move automatically
    ''' whenever a field is reassigned.
    ''' </summary>
    Friend WithEvents MenuTextSeperator22 As ImageFilters.MenuTextSeperator
    Friend WithEvents tsiHSLHue As tsiSlider
    Friend WithEvents MenuTextSeperator23 As ImageFilters.MenuTextSeperator
    Friend WithEvents tsiHSLSaturation As tsiSlider
    Friend WithEvents MenuTextSeperator24 As ImageFilters.MenuTextSeperator
    Friend WithEvents tsiHSLLuminance As tsiSlider
    Friend WithEvents MenuTextSeperator25 As ImageFilters.MenuTextSeperator
    Friend WithEvents tsiHSLPreview As tsiImage
    Friend WithEvents MenuTextSeperator26 As ImageFilters.MenuTextSeperator
    Friend WithEvents tsiHSLGo As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This drop shadow slider stands alone here, with no separator, preview or Go item declared
    ''' next to it.
    ''' </summary>
    Friend WithEvents tsiDropShadowTrans As tsiSlider
    Friend WithEvents tsiSimpleTest As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsiAbout As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsiOilPainting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTextSeperator27 As ImageFilters.MenuTextSeperator
    Friend WithEvents tsiOilPaintingAmount As tsiSlider
    Friend WithEvents MenuTextSeperator28 As ImageFilters.MenuTextSeperator
    Friend WithEvents tsiOilPaintingPreview As tsiImage
    Friend WithEvents MenuTextSeperator29 As ImageFilters.MenuTextSeperator
    Friend WithEvents tsiOilPaintingGo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' The second toolbar groups a stats label, a Save split button whose drop-down holds Save As,
    ''' and an Undo button.
    ''' </summary>
    Friend WithEvents tsiStats As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsiSave As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsiSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiUndo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsiTwoTone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTextSeperator30 As ImageFilters.MenuTextSeperator
    Friend WithEvents tsiTwoToneAmount As tsiSlider
    Friend WithEvents MenuTextSeperator31 As ImageFilters.MenuTextSeperator
    Friend WithEvents tsiTwoTonePreview As tsiImage
    Friend WithEvents MenuTextSeperator32 As ImageFilters.MenuTextSeperator
    Friend WithEvents tsiTwoToneGo As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Fontify takes its settings from a font face combo box, font size and color count sliders,
    ''' and persistent toggle items for colorize, underline, bold, italic and strikeout.
    ''' </summary>
    Friend WithEvents tsiFontify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTextSeperator33 As ImageFilters.MenuTextSeperator
    Friend WithEvents tsiFontifyFontFace As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents MenuTextSeperator34 As ImageFilters.MenuTextSeperator
    Friend WithEvents tsiFontifyPreview As tsiImage
    Friend WithEvents MenuTextSeperator35 As ImageFilters.MenuTextSeperator
    Friend WithEvents tsiFontifyGo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTextSeperator36 As ImageFilters.MenuTextSeperator
    Friend WithEvents tsiFontifyColorCount As tsiSlider
    Friend WithEvents tsiFontifyColorize As PersistentToolStripMenuItem
    Friend WithEvents tsiFontifyFontUnderline As PersistentToolStripMenuItem
    Friend WithEvents tsiFontifyFontBold As PersistentToolStripMenuItem
    Friend WithEvents tsiFontifyFontItalic As PersistentToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsiFontifyFontSize As tsiSlider
    Friend WithEvents tsiFontifyFontStrikeout As PersistentToolStripMenuItem
    Friend WithEvents tsiEdgeDetection As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' This plain field is not declared WithEvents and has no initializer, so it stays Nothing
    ''' until code assigns it.
    ''' </summary>
    Private OrigionalFormText As String

End Class
