''' <summary>
''' Shuts down, restarts or logs off Windows: DoExitWindows opens the current process token, looks
''' up the shutdown privilege and enables it, then calls ExitWindowsEx with the given flags and
''' closes the token.
''' </summary>
Module Module_WindowsShutDown

    Private Const SE_PRIVILEGE_ENABLED As Integer = &H2
    Private Const TOKEN_QUERY As Integer = &H8
    Private Const TOKEN_ADJUST_PRIVILEGES As Integer = &H20
    Private Const SE_SHUTDOWN_NAME As String = "SeShutdownPrivilege"

    Private Const EWX_LOGOFF As Integer = 0
    Private Const EWX_SHUTDOWN As Integer = 1
    Private Const EWX_REBOOT As Integer = 2
    Private Const EWX_FORCE As Integer = 4
    Private Const EWX_POWEROFF As Integer = 8
    Private Const EWX_FORCEIFHUNG As Integer = &H10


    ''' <summary>
    ''' Matches TOKEN_PRIVILEGES with one entry: count, 64-bit LUID and attributes; Pack 1 leaves no
    ''' padding between them.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, Pack:=1)> _
    Private Structure TokPriv1Luid
        Public Count As Integer
        Public Luid As Long
        Public Attr As Integer
    End Structure

    <Runtime.InteropServices.DllImport("kernel32.dll", ExactSpelling:=True)> _
    Private Function GetCurrentProcess() As IntPtr
    End Function

    Private Declare Auto Function OpenProcessToken Lib "advapi32.dll" (ByVal h As IntPtr, ByVal acc As Integer, ByRef phtok As IntPtr) As Boolean

    Private Declare Auto Function LookupPrivilegeValue Lib "advapi32.dll" (ByVal host As String, ByVal name As String, ByRef pluid As Long) As Boolean

    Private Declare Function AdjustTokenPrivileges Lib "advapi32.dll" (ByVal htok As IntPtr, ByVal disall As Boolean, ByRef newst As TokPriv1Luid, ByVal len As Integer, ByVal prev As IntPtr, ByVal relen As IntPtr) As Boolean

    Private Declare Function ExitWindowsEx Lib "user32.dll" (ByVal flg As Integer, ByVal rea As Integer) As Boolean

    Private Declare Function CloseHandle Lib "kernel32.dll" (ByVal h As IntPtr) As Boolean

    'This is the function that exits Windows according to the given flags:
    Private Sub DoExitWindows(ByVal flg As Integer)
        Dim TKP As TokPriv1Luid
        Dim hdlProcessHandle As IntPtr = GetCurrentProcess()
        Dim hdlTokenHandle As IntPtr = IntPtr.Zero
        OpenProcessToken(hdlProcessHandle, (TOKEN_ADJUST_PRIVILEGES Or TOKEN_QUERY), hdlTokenHandle)
        TKP.Count = 1
        TKP.Luid = 0
        TKP.Attr = SE_PRIVILEGE_ENABLED
        ' A Nothing host name looks the privilege up on the local system.
        LookupPrivilegeValue(Nothing, SE_SHUTDOWN_NAME, TKP.Luid)
        ' False keeps other privileges unchanged; zero length and null pointers ask for no
        ' previous state.
        AdjustTokenPrivileges(hdlTokenHandle, False, TKP, 0, IntPtr.Zero, IntPtr.Zero)
        ExitWindowsEx(flg, 0)
        ' Closes the token handle only if OpenProcessToken set it.
        If hdlTokenHandle <> IntPtr.Zero Then CloseHandle(hdlTokenHandle)
    End Sub

End Module
