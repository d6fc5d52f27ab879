''' <summary>
''' State shared by Form1's find procedures.
''' </summary>
Module FindFiles_Native

    ''' <summary>
    ''' Set by Stop search; a running search ends at its next file and clears nothing itself
    ''' (Form1 resets it when a search begins).
    ''' </summary>
    Public TimerStopRequested As Boolean

End Module
