Imports System.Data.SqlClient
Module CommandExtensions


    <Runtime.CompilerServices.Extension()>
    Public Sub Print(ByVal cmd As SqlCommand)
        ' Writes the command text with each parameter name replaced by its literal value, as built
        ' by GetsqlRaw.
        Console.WriteLine(cmd.GetsqlRaw)
    End Sub
    <Runtime.CompilerServices.Extension()>
    Public Function GetsqlRaw(ByVal cmd As SqlCommand) As String

        Dim str = cmd.CommandText
        ' Longer names go first, so with @id and @id2 the text @id2 is replaced whole before the
        ' replacement of @id could leave a stray 2.
        For Each p As SqlParameter In cmd.Parameters.Cast(Of SqlParameter)().OrderByDescending(Function(x) x.ParameterName.Length)

            ' String.Replace is plain and case-sensitive, so every occurrence of the name is
            ' replaced.
            str = str.Replace(p.ParameterName, GetValuestring(p))
        Next

        Return str
    End Function
    Private Function GetValuestring(param As SqlParameter) As String

        Dim str As string
        Select Case True
            ' A parameter without a value (an output parameter) prints NULL.
            Case param.Value Is Nothing OrElse param.Value Is DBNull.Value
                str = "NULL"
            ' Dates become quoted text, year first, down to milliseconds.
            Case param.Value.GetType Is GetType(Date)
                str = "'" & SQLDate(CDate(param.Value)) & "'"
            Case param.Value.GetType Is GetType(String)
                ' Single quotes are doubled so the literal stays intact.
                str = "'" & CStr(param.Value).Replace("'", "''") & "'"
            Case param.Value.GetType Is GetType(Boolean)
                If CBool(param.Value) Then
                    ' Booleans are written as 1 or 0, as SQL bit values.
                    str = 1

                Else
                    str = 0
                End If
            Case Else
                ' Other values, such as numbers, go in unquoted through ToString.
                str = param.Value.ToString
        End Select

        Return str
    End Function
    Private Function SQLDate(sdate As Date) As String
        Return Format(sdate, "yyyy-MM-dd HH:mm:ss.fff")
    End Function
End Module
