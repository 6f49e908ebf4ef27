' Extension methods that render a Date as fixed-pattern text for display, SQL-style strings and
' file names. They also find the midpoint between two dates and parse two of the patterns back
' into a Date. Each method stands alone with no shared state. The formatting methods use the
' current culture's names and AM/PM designators, while the two parsers use InvariantCulture.
Imports System.Globalization
Module DateExtensions
    <Runtime.CompilerServices.Extension()>
    Function Fulldate(dt As Date) As String
        Return dt.ToString("F")

    End Function
 <Runtime.CompilerServices.Extension()>
    Function GetMidPoint(dt As Date,dtto As Date) as Date
        ' If dtto is earlier than dt the span is negative, and the result still lands halfway
        ' between them; for example, 10:00 to 12:00 gives 11:00.
        Dim len As TimeSpan = dtto- dt
        ' Ticks / 2 is a Double, which is narrowed back to a Long tick count, so an odd tick count
        ' is rounded rather than truncated.
        Return dt +New Timespan(len.ticks/ 2)
    End Function
     <Runtime.CompilerServices.Extension()>
    Sub Print(dt As Date)
        Console.writeline(dt.ToString())
    End Sub
    ''' <summary>
    ''' 2014-12-31 23:59:59:998
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Runtime.CompilerServices.Extension()>
    Public Function SQLDate(ByVal dt As DateTime) As String
        ' A colon, not a dot, separates milliseconds here, as in the summary's example, and HH
        ' gives the 24-hour clock.
        Return dt.ToString("yyyy-MM-dd HH:mm:ss:fff")

    End Function
    <Runtime.CompilerServices.Extension()>
 Function DevExpressLongDate (dt As DateTime) As String
        Return dt.ToString("dd/MM/yyyy HH:mm:ss")
    End Function
        <Runtime.CompilerServices.Extension()>
 Function AusLongDate (dt As DateTime) As String
        ' The same pattern as DevExpressLongDate, so the two return identical text.
        Return dt.ToString("dd/MM/yyyy HH:mm:ss")
    End Function
    <Runtime.CompilerServices.Extension()>
 Function AusPMDate(dt As DateTime) As String
        ' h drops the leading zero on the 12-hour clock, so 09:05 pm becomes "9:05:00 PM" in an
        ' English culture.
        Return dt.ToString("dd/MM/yyyy h:mm:ss tt")
    End Function
    <Runtime.CompilerServices.Extension()>
    Public Function ExtraLongAusDate(sdate As DateTime) As String
        ' A dot precedes milliseconds, which is exactly the shape ConvertAusExtraLongDate parses
        ' back.
        Return Format(sdate, "dd/MM/yyyy HH:mm:ss.fff")
    End Function
     <Runtime.CompilerServices.Extension()>
 Function ConvertAusLongDate (ByRef dt As DateTime, str As String) As Boolean
        ' The text must match the pattern exactly, so "1/02/2014 09:00:00" fails on the one-digit
        ' day. On failure the method returns False and dt is set to DateTime.MinValue.
        Return DateTime.TryParseExact(str, "dd/MM/yyyy HH:mm:ss",
                                           CultureInfo.InvariantCulture, DateTimeStyles.None, dt)
    End Function
    <Runtime.CompilerServices.Extension()>
    Function FiledateHourTime(sdate As Date) As String
        ' Underscores instead of slashes and colons keep the text valid in a file name, and the
        ' year-first order makes names sort chronologically as text.
        Return Format(sdate, "yyyy_MM_dd_HH")
    End Function
    <Runtime.CompilerServices.Extension()>
    Function FiledateTimeFull(sdate As Date) As String
        Return Format(sdate, "yyyy_MM_dd_HH_mm_ss")
    End Function
    <Runtime.CompilerServices.Extension()>
    Function FiledateTimeWithSeconds(sdate As Date) As String
        Return Format(sdate, "yyyy-MM-dd_HH_mm_ss")
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function ConvertAusExtraLongDate(ByRef dt As DateTime, str As String) As Boolean
        ' The round-trip partner of ExtraLongAusDate; the three fraction digits are required.
        Return DateTime.TryParseExact(str, "dd/MM/yyyy HH:mm:ss.fff",
                                           CultureInfo.InvariantCulture, DateTimeStyles.None, dt)
    End Function
    <System.Runtime.CompilerServices.Extension()>
    Public Function AusShortTime(sdate As Date) As String
        Return Format(sdate, "HH:mm:ss")
    End Function
  <System.Runtime.CompilerServices.Extension()>
    Public Function UseFriendlyTime(sdate As Date) As String
        ' ddd is the abbreviated day name and hh is a zero-padded 12-hour clock, for example "Mon
        ' 03:07:09 PM".
        Return Format(sdate, "ddd hh:mm:ss tt")
    End Function
     <System.Runtime.CompilerServices.Extension()>
    Public Function UseFriendlyLongerTime(sdate As Date) As String
        Return Format(sdate, "dddd hh:mm:ss tt")
    End Function


End Module
