Option Strict On
Option Explicit On


Namespace My
    
    Partial Friend Class MyApplication
        
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.MyWS.frmMain
        End Sub
    End Class
End Namespace
