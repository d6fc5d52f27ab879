Option Strict Off
Option Explicit On 

Imports Microsoft.VisualBasic.Compatibility

Module mod_TimeFormat

	'get time formats
	Public Structure GET_DAYHOURMINSSEC
		Dim Days As String
		Dim Hours As String
		Dim Minutes As String
		Dim Seconds As String
	End Structure
	''' <summary>
	''' A single module-wide result that each call overwrites; read it straight after calling.
	''' </summary>
	Public DHMS As GET_DAYHOURMINSSEC

    Public Sub Get_TimeFormat(ByRef sTime As String, ByRef bSetFormat As Boolean)
        'get time is milliseconds and outputs to time formats

        'used to determine if numbers will be formatted as
        'ie. 00, 01, 02, 03, 04, etc or 0, 1, 2, 3, 4, etc.
        ' you'll have to call it from the load event of your form
        ' before you call this procedure

        Dim sTmp As String
        Dim Seconds As String, SecondsTotal As String

        'get seconds
        sTmp = sTime
        ' Int drops the milliseconds, e.g. 90061500 gives 90061 seconds, which splits into 1 day,
        ' 1 hour, 1 minute and 1 second.
        Seconds = Int(sTmp / 1000) 'seconds
        SecondsTotal = Seconds


        If bSetFormat = False Then
            'don't format the numbers, sent them out as is
            DHMS.Days = CStr(Int(SecondsTotal / 86400)) ' Days
            DHMS.Hours = CStr(Int(SecondsTotal / 3600) Mod 24) 'hours
            DHMS.Minutes = CStr(Int(SecondsTotal / 60) Mod 60) 'minutes
            DHMS.Seconds = CStr(SecondsTotal Mod 60) 'seconds
        ElseIf bSetFormat = True Then
            'format the numbers to follow the 0# rule

            DHMS.Days = CStr(Int(SecondsTotal / 86400)) ' Days
            ' "0#" pads to two digits, e.g. 5 becomes "05"; days are never padded.
            DHMS.Hours = VB6.Format(Int(SecondsTotal / 3600) Mod 24, "0#") 'hours
            DHMS.Minutes = VB6.Format(Int(SecondsTotal / 60) Mod 60, "0#") 'minutes
            DHMS.Seconds = VB6.Format(SecondsTotal Mod 60, "0#") 'seconds

        End If

    End Sub
End Module
