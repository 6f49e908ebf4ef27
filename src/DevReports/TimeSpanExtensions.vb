Module TimeSpanextensions


    ''<summary>
    ''Repeated here as it is better to be within the framework
    ''This was initially for a strange usage
    ''</summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function hhmmssString(ts As TimeSpan) As String
        ' Days are folded into hours, e.g. 1 day 2h 3m 4s gives "26:03:04".
        Dim ihours As Integer = ts.Days * 24 '' only want the length in hours here
        ihours += ts.Hours

        Return ihours.ToString("00") & ":" & ts.Minutes.ToString("00") & ":" & ts.Seconds.ToString("00")
    End Function

    ''<summary>
    ''for charts
    ''</summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function mmssString(ts As TimeSpan) As String
        ' Hours and days are dropped, e.g. 1h 2m 3s gives "02:03".
        Return ts.Minutes.ToString("00") & ":" & ts.Seconds.ToString("00")

    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function HoursmmssString(ts As TimeSpan) As String
        ' Days are dropped, so durations of a day or more wrap.
        Return ts.ToString("hh\:mm\:ss")
    End Function


    ''Get the number of hours with  dd->hh:mm:ss
    <System.Runtime.CompilerServices.Extension>
    Public Function DDHoursmmssString(ts As TimeSpan) As String
        ' Days are padded to at least two digits. This is also the format CSV exports use for
        ' TimeSpan columns.
        Return ts.ToString("dd\.hh\:mm\:ss")
    End Function


End Module
