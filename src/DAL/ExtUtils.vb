''' <summary>
''' Holds two modules of helpers: date formatting and parsing with fixed patterns, and SqlCommand
''' extensions that print a command's text with its parameter values written inline. The two Convert
''' functions parse exactly the text that AusLongDate and ExtraLongAusDate produce. GetsqlRaw calls
''' GetValuestring for each parameter, and GetValuestring calls SQLDate for dates.
''' </summary>
Module DateExtensions

    <System.Runtime.CompilerServices.Extension>
    Public Sub Print(dt As Date)
        Console.WriteLine(dt.ToString())
    End Sub
    <System.Runtime.CompilerServices.Extension()>
    Public Function Sqlstring(dt As Date) As String

        ' Wrapped in single quotes so the result drops straight into SQL text as a date literal.
        Return "'" + dt.ToString("yyyy-MM-dd HH:mm:ss") + "'"

    End Function

    Public Function DevExpressLongDate(ByVal dt As Date) As String
        Return dt.ToString("dd/MM/yyyy HH:mm:ss")
    End Function

    Public Function AusLongDate(ByVal dt As Date) As String
        Return dt.ToString("dd/MM/yyyy HH:mm:ss")
    End Function

    Public Function AusPMDate(ByVal dt As Date) As String
        Return dt.ToString("dd/MM/yyyy h:mm:ss tt")
    End Function

    Public Function ExtraLongAusDate(ByVal sdate As Date) As String
        Return Format(sdate, "dd/MM/yyyy HH:mm:ss.fff")

    End Function

    ''' <summary>
    ''' Returns False and leaves dt at Date.MinValue unless str matches the pattern exactly,
    ''' two-digit day and month included.
    ''' </summary>
    Public Function ConvertAusLongDate(ByRef dt As Date, str As String) As Boolean
        Return DateTime.TryParseExact(str, "dd/MM/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, dt)
    End Function

    ''' <summary>
    ''' The file stamps put the year first and avoid slashes and colons, so names are valid on disk
    ''' and sort by time.
    ''' </summary>
    Public Function FiledateHourTime(ByVal sdate As Date) As String
        Return Format(sdate, "yyyy_MM_dd_HH")
    End Function
    Public Function FiledateTimeFull(ByVal sdate As Date) As String
        Return Format(sdate, "yyyy_MM_dd_HH_mm_ss")
    End Function
    Public Function FiledateTimeWithSeconds(ByVal sdate As Date) As String
        Return Format(sdate, "yyyy-MM-dd_HH_mm_ss")
    End Function

    Public Function ConvertAusExtraLongDate(ByRef dt As Date, str As String) As Boolean
        Return DateTime.TryParseExact(str, "dd/MM/yyyy HH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, dt)
    End Function

    Public Function AusShortTime(ByVal sdate As Date) As String
        Return Format(sdate, "HH:mm:ss")

    End Function


End Module

Module CommandExtensions

    <System.Runtime.CompilerServices.Extension>
    Public Sub Print(cmd As SqlClient.SqlCommand)
        Console.WriteLine(cmd.GetsqlRaw())
    End Sub

    <System.Runtime.CompilerServices.Extension>
    Public Function GetsqlRaw(cmd As SqlClient.SqlCommand) As String
        Dim sql As String
        sql = cmd.CommandText
        ' Longest names go first: with @id and @id2 both present and @id = 5, replacing @id first
        ' would turn @id2 into 52.
        For Each param As SqlClient.SqlParameter In cmd.Parameters.Cast(Of SqlClient.SqlParameter)().OrderByDescending(Function(x) x.ParameterName.Length)
            sql = sql.Replace(param.ParameterName, GetValuestring(param))
        Next
        Return sql
    End Function

    Private Function GetValuestring(param As SqlClient.SqlParameter) As String
        ' Values are chosen by runtime type, so a Date parameter gets quotes and milliseconds via
        ' SQLDate.
        If param.Value.GetType() Is GetType(Date) Then
            Return "'" + SQLDate(param.Value) + "'"
        ElseIf param.Value.GetType() Is GetType(String) Then
            Return "'" & param.Value & "'"
        ElseIf (param.Value.GetType() Is GetType(Boolean)) Then
            ' Booleans print as 1 or 0, matching SQL bit values.
            If CType(param.Value, Boolean) Then
                Return 1
            Else
                Return 0
            End If
        Else
            Return param.Value.ToString()
        End If
    End Function


    Private Function SQLDate(ByVal sdate As Date) As String
        Return Format(sdate, "yyyy-MM-dd HH:mm:ss.fff")

    End Function

End Module
