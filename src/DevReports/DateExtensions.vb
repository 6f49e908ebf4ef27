''' <summary>
''' Extension methods that turn a Date into fixed text patterns and parse two of those patterns
''' back. The day-first dd/MM/yyyy HH:mm:ss pattern matches the one CSObject uses for dates.
''' ConvertAusLongDate and ConvertAusExtraLongDate read the long form and the millisecond form back
''' with the invariant culture, so the parse does not depend on the machine's culture.
''' </summary>
Module DateExtensions

    <System.Runtime.CompilerServices.Extension>
    Public Sub Print(dt As Date)
        Console.WriteLine(dt.ToString())
    End Sub

    ''dev express long date
    <System.Runtime.CompilerServices.Extension>
    Public Function DevExpressLongDate(dt As Date) As String
        Return dt.ToString("dd/MM/yyyy HH:mm:ss")

    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function Sqlstring(ByVal dt As Date) As String
        ' Wrapped in single quotes with the year first, so the result can be placed as a literal
        ' in SQL text.
        Return "'" & dt.ToString("yyyy-MM-dd HH:mm:ss") & "'"
    End Function


    <System.Runtime.CompilerServices.Extension>
    Public Function AusLongDate(dt As DateTime) As String
        Return dt.ToString("dd/MM/yyyy HH:mm:ss")
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function AusPMDate(dt As DateTime) As String
        ' Uses a 12-hour clock with an AM/PM designator, and the hour is not zero-padded.
        Return dt.ToString("dd/MM/yyyy h:mm:ss tt")
    End Function


    <System.Runtime.CompilerServices.Extension>
    Public Function ExtraLongAusDate(sdate As DateTime) As String
        Return Format(sdate, "dd/MM/yyyy HH:mm:ss.fff")
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function ConvertAusLongDate(ByRef dt As Date, ByVal str As String) As Boolean
        ' Returns False when str does not match the pattern exactly, and dt then receives the
        ' default date. On success dt receives the parsed value through ByRef.
        Return Date.TryParseExact(str, "dd/MM/yyyy HH:mm:ss",
          System.Globalization.CultureInfo.InvariantCulture,
          System.Globalization.DateTimeStyles.None, dt)
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function FiledateHourTime(sdate As DateTime) As String
        ' Separated by underscores with no slashes or colons, so the text can sit in a file name.
        Return Format(sdate, "yyyy_MM_dd_HH")
        ''same for start and end
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function FiledateTimeFull(sdate As DateTime) As String
        Return Format(sdate, "yyyy_MM_dd_HH_mm_ss")
        ''same for start and end
    End Function


    <System.Runtime.CompilerServices.Extension>
    Public Function FiledateTimeWithSeconds(sdate As DateTime) As String
        ' Unlike FiledateTimeFull, the date part here is separated by hyphens.
        Return Format(sdate, "yyyy-MM-dd_HH_mm_ss")
        ''same for start and end
    End Function
    <System.Runtime.CompilerServices.Extension>
    Public Function ConvertAusExtraLongDate(ByRef dt As Date, ByVal str As String) As Boolean
        Return Date.TryParseExact(str, "dd/MM/yyyy HH:mm:ss.fff",
                                  System.Globalization.CultureInfo.InvariantCulture,
                                  System.Globalization.DateTimeStyles.None, dt)
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function AusShortTime(sdate As DateTime) As String
        Return Format(sdate, "HH:mm:ss")
    End Function


End Module
