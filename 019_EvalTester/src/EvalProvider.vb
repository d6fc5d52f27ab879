' Compiles a fragment of VB statements into an in-memory assembly at run time and runs it,
' returning whatever the fragment returns. Eval wraps the text as the body of an Evaluate function
' in an EvalRunTime class, compiles it, then uses reflection to create that class and invoke the
' method. Error details are left in ErrorCount and Errors for the caller to read after each call,
' and the elapsed time goes to Form1's caption.
Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports System.Reflection
Imports System.CodeDom.Compiler

Public Class EvalProvider

    Friend ErrorCount As Integer
    Friend Errors As String
    Dim CP As New RoslynVBCodeProvider()
    Dim CParams As New System.CodeDom.Compiler.CompilerParameters()
    Dim CResults As CompilerResults
    Dim oAssy As System.Reflection.Assembly
    Dim oExecInstance As Object = Nothing ' Instance of runtime code
    Dim oRetObj As Object = Nothing ' Value returned by evaluator
    Dim oMethodInfo As MethodInfo
    Dim oType As Type

    Friend Function Eval(ByVal VbCode As String) As Object

        Dim sw As New Stopwatch
        sw.Start()

        CParams.ReferencedAssemblies.Add("system.dll")
        CParams.GenerateInMemory = True

        ' This is the wrapper code which makes the
        ' simple code a working program.
        Dim Source As String = ""
        Source &= "Imports System" & vbCrLf
        Source &= "Imports System.Math" & vbCrLf
        Source &= "Class EvalRunTime" & vbCrLf
        Source &= "Function Evaluate() As Object" & vbCrLf
        ' The fragment becomes the whole function body, so it must contain its own Return; because
        ' System.Math is imported and VB names are case-insensitive, sin(3) resolves to Math.Sin.
        Source &= VbCode & vbCrLf
        Source &= "End Function" & vbCrLf
        Source &= "End Class" & vbCrLf

        CResults = CP.CompileAssemblyFromSource(CParams, New System.String() {Source})

        ErrorCount = 0
        Errors = ""

        If CResults.Errors.Count = 0 Then
            'no errors so execute
            oAssy = CResults.CompiledAssembly
            oExecInstance = oAssy.CreateInstance("EvalRunTime")
            oType = oExecInstance.GetType()
            oMethodInfo = oType.GetMethod("Evaluate")
            Try
                oRetObj = oMethodInfo.Invoke(oExecInstance, Nothing)
            Catch ex As TargetInvocationException
                oRetObj = Nothing
                ErrorCount = 1
                ' Exceptions thrown by the user's code arrive wrapped by reflection, so the inner
                ' message is the meaningful one.
                Errors = ex.InnerException.Message & vbCrLf
            End Try
        Else
            ErrorCount = CResults.Errors.Count
            Errors = ""
            For S As Integer = 0 To ErrorCount - 1
                Errors = Errors & CResults.Errors(S).ErrorText & vbCrLf
            Next
        End If
        Form1.Text = sw.Elapsed.TotalMilliseconds.ToString("0 mS")
        Return oRetObj
    End Function


End Class
