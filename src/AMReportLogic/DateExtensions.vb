''' <summary>
''' Extension helpers that turn dates into fixed-pattern text for SQL strings, day-first display,
''' file names and short times, and parse two of the day-first patterns back into dates. In the
''' custom patterns, "/" and ":" are culture date and time separators, so ToString and Format write
''' them using the current culture. The two Convert functions parse with the invariant culture, so
''' they read text written by AusLongDate or ExtraLongAusDate only when the current culture also
''' uses "/" and ":".
''' </summary>
Module DateExtensions


    <Runtime.CompilerServices.Extension()>
    Function GetMidPoint(dt As Date, dtto As Date) As Date
        ' The span is negative when dtto is earlier than dt, and the midpoint still falls between
        ' them; for example, 10:00 to 12:00 gives a span of 2 hours and a midpoint of 11:00.
        Dim ts = dtto - dt
        Return dt + New TimeSpan(ts.Ticks / 2)
    End Function
    <Runtime.CompilerServices.Extension()>
    Sub Print(dt As Date)
        Console.WriteLine(dt.ToString())
    End Sub
    <Runtime.CompilerServices.Extension()>
    Public Function SQLDate(dt As DateTime) As String
        ' A colon, not a dot, separates seconds from milliseconds here, giving text such as
        ' "09:05:03:250".
        Return dt.ToString("yyyy-MM-dd HH:mm:ss:fff")
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function DevExpressLongDate(dt As DateTime) As String
        Return dt.ToString("dd/MM/yyyy HH:mm:ss")
    End Function
    <Runtime.CompilerServices.Extension()>
    Public Function AusLongDate(dt As DateTime) As String
        Return dt.ToString("dd/MM/yyyy HH:mm:ss")
    End Function
    <Runtime.CompilerServices.Extension()>
    Public Function AusPMDate(dt As DateTime) As String
        ' h is a 12-hour value with no leading zero, and tt appends the culture's AM/PM
        ' designator.
        Return dt.ToString("dd/MM/yyyy h:mm:ss tt")
    End Function
    <Runtime.CompilerServices.Extension()>
    Function ExtraLongAusDate(sdate As Date) As String
        ' This is the same pattern as AusLongDate plus milliseconds, and ConvertAusExtraLongDate
        ' reads it back.
        Return Format(sdate, "dd/MM/yyyy HH:mm:ss.fff")

    End Function
    <Runtime.CompilerServices.Extension()>
    Function ConvertAusLongDate(ByRef dt As Date, str As String) As Boolean
        ' The parsed value is written back through ByRef dt; on failure TryParseExact stores
        ' Date.MinValue and returns False.
        Return Date.TryParseExact(str, "dd/MM/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt)
    End Function

    <Runtime.CompilerServices.Extension()>
    Function FiledateHourTime(sdate As Date) As String
        Return Format(sdate, "yyyy_MM_dd_HH")
    End Function

    ''' <summary>
    ''' This is not an extension method, so it is called as a plain module function, as is
    ''' FiledateTimeWithSeconds.
    ''' </summary>
    Public Function FiledateTimeFull(sdate As Date) As String
        Return Format(sdate, "yyyy_MM_dd_HH_mm_ss")

    End Function
    Public Function FiledateTimeWithSeconds(sdate As Date) As String
        Return Format(sdate, "yyyy-MM-dd_HH_mm_ss")

    End Function

    <Runtime.CompilerServices.Extension()>
    Function ConvertAusExtraLongDate(ByRef dt As Date, str As String) As Boolean
        Return Date.TryParseExact(str, "dd/MM/yyyy HH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt)
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function AusShortTime(sdate As Date) As String
        Return Format(sdate, "HH:mm:ss")

    End Function

    Public Function UseFriendlyTime(sdate As Date) As String
        ' ddd gives the abbreviated day name and hh a zero-padded 12-hour value;
        ' UseFriendlyLongerTime uses the full day name.
        Return Format(sdate, "ddd hh:mm:ss tt")
    End Function

    Public Function UseFriendlyLongerTime(sdate As Date) As String
        Return Format(sdate, "dddd hh:mm:ss tt")
    End Function
End Module
