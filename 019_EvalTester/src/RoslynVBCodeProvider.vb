Imports System.CodeDom.Compiler
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Microsoft.CodeAnalysis
Imports Microsoft.CodeAnalysis.VisualBasic

' VBCodeProvider whose compile step runs the Roslyn Visual Basic compiler in this process
' (package Microsoft.CodeAnalysis.VisualBasic), as Mono has no vbnc to start.
Public Class RoslynVBCodeProvider
    Inherits VBCodeProvider

    Public Overrides Function CompileAssemblyFromSource(ByVal options As CompilerParameters, ByVal ParamArray sources() As String) As CompilerResults
        ' Like vbc, mscorlib and Microsoft.VisualBasic are referenced without being named.
        Dim Names As New List(Of String) From {"mscorlib.dll", "Microsoft.VisualBasic.dll"}
        For Each Name As String In options.ReferencedAssemblies
            Names.Add(Name)
        Next
        Dim Refs As New List(Of MetadataReference)
        For Each Path As String In Names.Select(AddressOf FindAssembly).Distinct(StringComparer.OrdinalIgnoreCase)
            Refs.Add(MetadataReference.CreateFromFile(Path))
        Next
        Dim Trees = sources.Select(Function(s) VisualBasicSyntaxTree.ParseText(s))
        Dim Compilation = VisualBasicCompilation.Create("EvalRunTime" & Guid.NewGuid().ToString("N"), Trees, Refs,
            New VisualBasicCompilationOptions(OutputKind.DynamicallyLinkedLibrary))

        Dim Results As New CompilerResults(options.TempFiles)
        Using Image As New MemoryStream()
            Dim Emitted = Compilation.Emit(Image)
            For Each D As Diagnostic In Emitted.Diagnostics
                If D.Severity = DiagnosticSeverity.Error OrElse D.Severity = DiagnosticSeverity.Warning Then
                    Dim Pos = D.Location.GetLineSpan().StartLinePosition
                    Dim Err As New CompilerError("", Pos.Line + 1, Pos.Character + 1, D.Id, D.GetMessage())
                    Err.IsWarning = D.Severity = DiagnosticSeverity.Warning
                    Results.Errors.Add(Err)
                End If
            Next
            If Emitted.Success Then Results.CompiledAssembly = Assembly.Load(Image.ToArray())
        End Using
        Return Results
    End Function

    ' A bare file name such as "system.dll" is looked up in the framework folder, in any letter case.
    Private Shared Function FindAssembly(ByVal Name As String) As String
        If File.Exists(Name) Then Return Path.GetFullPath(Name)
        Dim Dir As String = RuntimeEnvironment.GetRuntimeDirectory()
        For Each F As String In Directory.GetFiles(Dir, "*.dll")
            If String.Equals(Path.GetFileName(F), Name, StringComparison.OrdinalIgnoreCase) Then Return F
        Next
        Return Path.Combine(Dir, Name)
    End Function

End Class
