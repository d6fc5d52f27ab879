' Declares the form's controls (an ordinary Button, labels, panels, group boxes, two check boxes,
' an ImageList and many CustomControlsLib.MyButton instances) and manages their lifetime. The
' constructor builds them through InitializeComponent, which must run before any of these fields
' is used. Dispose releases the components container before handing off to the base form. Because
' the fields are WithEvents, Handles clauses elsewhere in the class can attach to their events.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1

   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Every control field below starts as Nothing, and InitializeComponent is the only call here
   ''' that can fill them, so any constructor code that touches a control belongs after this call.
   ''' </summary>
   Public Sub New()
      InitializeComponent()
   End Sub

   'after the form no longer needs the components that were
   'dynamically allocated we need to dispose of them.
   <System.Diagnostics.DebuggerNonUserCode()>
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      Try
         ' disposing is False when the call comes from a finalizer; other managed objects must be
         ' left alone then, so the container is released only on an explicit Dispose.
         If disposing Then
            ' components may still be Nothing here, so the check avoids a NullReferenceException.
            If Not (components Is Nothing) Then
               components.Dispose()
            End If
         End If
      Finally
         ' Because this call sits in Finally, it runs even if disposing the container throws, so
         ' the base form still releases its own resources.
         MyBase.Dispose(disposing)
      End Try
   End Sub

   ''' <summary>
   ''' Holds designer components that are not controls; Dispose releases whatever it contains.
   ''' </summary>
   Private components As System.ComponentModel.IContainer

   ''' <summary>
   ''' WithEvents lets methods with Handles clauses bind to this control's events, and assigning a
   ''' new instance to the field moves those handlers to that instance.
   ''' </summary>
   Friend WithEvents Button1 As System.Windows.Forms.Button
   Friend WithEvents MyButtonCustom As CustomControlsLib.MyButton
   Friend WithEvents MyButtonOverPanel3 As CustomControlsLib.MyButton
   Friend WithEvents MyButtonRound As CustomControlsLib.MyButton
   Friend WithEvents Panel2 As System.Windows.Forms.Panel
   Friend WithEvents MyButtonOverPanel1 As CustomControlsLib.MyButton
   Friend WithEvents MyButtonOverPanel2 As CustomControlsLib.MyButton
   Friend WithEvents MyButtonRound2 As CustomControlsLib.MyButton
   Friend WithEvents MyButtonEllipse As CustomControlsLib.MyButton
   Friend WithEvents MyButtonJack As CustomControlsLib.MyButton
   Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
   Friend WithEvents MyButtonBB As CustomControlsLib.MyButton
   Friend WithEvents MyButtonHHG As CustomControlsLib.MyButton
   Friend WithEvents MyButtonBob As CustomControlsLib.MyButton
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents MyButton2 As CustomControlsLib.MyButton
   Friend WithEvents MyButton3 As CustomControlsLib.MyButton
   Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
   Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
   Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
   Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
   Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
   Friend WithEvents MyButtonON As CustomControlsLib.MyButton
   Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
   Friend WithEvents MyButtonBubble As CustomControlsLib.MyButton
   Friend WithEvents MyButtonDuhMan As CustomControlsLib.MyButton
   Friend WithEvents MyButtonGDExit As CustomControlsLib.MyButton
   Friend WithEvents MyButton4 As CustomControlsLib.MyButton
   Friend WithEvents MyButton6 As CustomControlsLib.MyButton
   Friend WithEvents MyButton5 As CustomControlsLib.MyButton
   Friend WithEvents MyButton7 As CustomControlsLib.MyButton
   Friend WithEvents MyButton1 As CustomControlsLib.MyButton
   Friend WithEvents MyButtonMoveLeft As CustomControlsLib.MyButton
   Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
   Friend WithEvents MyButtonMoveDn As CustomControlsLib.MyButton
   Friend WithEvents MyButtonMoveUp As CustomControlsLib.MyButton
   Friend WithEvents MyButtonMoveRight As CustomControlsLib.MyButton
   Friend WithEvents panMoveLabel As System.Windows.Forms.Panel
   Friend WithEvents lblMove As System.Windows.Forms.Label
   Friend WithEvents MyButtonMoveCenter As CustomControlsLib.MyButton
   Friend WithEvents MyButton8 As CustomControlsLib.MyButton
   Friend WithEvents MyButton9 As CustomControlsLib.MyButton
   Friend WithEvents chkEnabledExamples As System.Windows.Forms.CheckBox
   Friend WithEvents chkPanelBack As System.Windows.Forms.CheckBox
   Friend WithEvents MyButton10 As CustomControlsLib.MyButton
   Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
   Friend WithEvents MyButton13 As CustomControlsLib.MyButton
   Friend WithEvents MyButton12 As CustomControlsLib.MyButton
   Friend WithEvents MyButton11 As CustomControlsLib.MyButton
   Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
   Friend WithEvents MyButton14 As CustomControlsLib.MyButton
   Friend WithEvents MyButton15 As CustomControlsLib.MyButton
   Friend WithEvents MyButton17 As CustomControlsLib.MyButton
   Friend WithEvents MyButton16 As CustomControlsLib.MyButton
End Class
