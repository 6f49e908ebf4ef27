''' <summary>
''' Extension helpers that turn TimeSpan and Date values into fixed-pattern strings for display, SQL
''' text and file names, and parse the display and file-name patterns back. Formatting and parsing
''' pair up by pattern string, such as FileDate with ConvertFileDate and AusLongDate with
''' ConvertAusLongDate.
''' </summary>
Module TimeSpanextensions
    <Runtime.CompilerServices.Extension()>
    Function hhmmssString(ts As TimeSpan) As String
        ' Days fold into the hour count, so 1 day 2:03:04 gives "26:03:04"; hours above 99 simply
        ' print more digits.
        Dim hrss As Int32 = ts.Days * 24
        hrss += ts.Hours
        hhmmssString = hrss.ToString("00") & ":" & ts.Minutes.ToString("00") & ":" & ts.Seconds.ToString("00")
    End Function
    <Runtime.CompilerServices.Extension()>
    Function mmssString(ts As TimeSpan) As String
        ' Hours and days are dropped, so 1:05:30 gives "05:30".
        mmssString = ts.Minutes.ToString("00") & ":" & ts.Seconds.ToString("00")
    End Function
    <Runtime.CompilerServices.Extension()>
    Function MinssecMillString(ts As TimeSpan) As String
        Return ts.ToString("mm\:ss\.fff")
    End Function
End Module

Module DateExtensions
    <Runtime.CompilerServices.Extension>
    Public Function GetMidPoint(dt As Date, dtto As Date) As Date
        Dim ts As TimeSpan = dtto - dt
        ' Half the span is added to the start, so 10:00 to 10:30 gives 10:15. A reversed pair also
        ' works, since the span is then negative.
        Dim t2 As New TimeSpan(ts.Ticks / 2)
        Return dt + t2
    End Function
    <Runtime.CompilerServices.Extension()>
    Sub Print(dt As Date)
        ' Output the DateTime to the Console window.
        Console.WriteLine(dt.ToString())
    End Sub
    <Runtime.CompilerServices.Extension()>
    Function SQLDate(dt As Date) As String
        ' A colon, not a dot, separates the seconds from the milliseconds here.
        SQLDate = dt.ToString("yyyy-MM-dd HH:mm:ss:fff")
    End Function
    <Runtime.CompilerServices.Extension()>
    Function DevExpressLongDate(dt As Date) As String
        DevExpressLongDate = dt.ToString("dd/MM/yyyy HH:mm:ss")
    End Function
    <Runtime.CompilerServices.Extension()>
    Function AusLongDate(dt As Date) As String
        ' In ToString, "/" is the current culture's date separator, whereas the parse below uses
        ' the invariant culture.
        Return dt.ToString("dd/MM/yyyy HH:mm:ss")
    End Function
    <Runtime.CompilerServices.Extension()>
    Function AusPMDate(dt As Date) As String
        Return dt.ToString("dd/MM/yyyy h:mm:ss tt")
    End Function

    <Runtime.CompilerServices.Extension()>
    Function ExtraLongAusDate(sdate As Date) As String
        ExtraLongAusDate = Format(sdate, "dd/MM/yyyy HH:mm:ss.fff")
    End Function

    <Runtime.CompilerServices.Extension()>
    Function ConvertAusLongDate(ByRef dt As Date, str As String) As Boolean
        ' On failure dt is set to Date.MinValue and False is returned.
        Return Date.TryParseExact(str, "dd/MM/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt)
    End Function
    <Runtime.CompilerServices.Extension()>
    Function ConvertFileDate(dt As Date, str As String) As Date
        ' dt is passed by value, so the caller's date is untouched. The parsed result is returned,
        ' or Date.MinValue when the text doesn't match.
        Date.TryParseExact(str, "yyyy_MM_dd", System.Globalization.CultureInfo.InvariantCulture,
                           Globalization.DateTimeStyles.None, dt)
        Return dt
    End Function

    <Runtime.CompilerServices.Extension()>
    Function FileDateHour(sdate As Date) As String
        ' FiledateHourTime below produces the same pattern.
        Return Format(sdate, "yyyy_MM_dd_HH")
    End Function
    <Runtime.CompilerServices.Extension()>
    Function FileDate(sdate As Date) As String
        Return Format(sdate, "yyyy_MM_dd")
    End Function
    <Runtime.CompilerServices.Extension()>
    Function FiledateHourTime(sdate As Date) As String
        Return Format(sdate, "yyyy_MM_dd_HH")
    End Function
    <Runtime.CompilerServices.Extension()>
    Function FiledateTimeFull(sdate As Date) As String
        Return Format(sdate, "yyyy_MM_dd_HH_mm_ss")
    End Function

    <Runtime.CompilerServices.Extension()>
    Function FiledateTimeWithSeconds(sdate As Date) As String
        ' This uses hyphens in the date part, unlike the underscore-only patterns above.
        Return Format(sdate, "yyyy-MM-dd_HH_mm_ss")
    End Function

    <Runtime.CompilerServices.Extension()>
    Function ConvertAusExtraLongDate(ByRef dt As Date, str As String) As Boolean
        Return Date.TryParseExact(str, "dd/MM/yyyy HH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt)
    End Function
    <Runtime.CompilerServices.Extension()>
    Function AusShortTime(sdate As Date) As String
        AusShortTime = Format(sdate, "HH:mm:ss")
    End Function

    <Runtime.CompilerServices.Extension()>
    Function AusShortTimeMs(sdate As Date) As String
        AusShortTimeMs = Format(sdate, "HH:mm:ss.fff")
    End Function

End Module
