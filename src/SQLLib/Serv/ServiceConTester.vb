' Tests a connection record by opening and closing a real connection, returning False with the
' exception message in serr on failure.
Imports CR

Namespace Serv
Public Class ServiceConTester

    Overridable Function TestConnection(Condata As Connections.IConnectionData, ByRef serr As String) As Boolean

        Dim csh As New SQLConnectStringHolder
        ' Init runs outside the Try, so its errors reach the caller, not serr.
        csh.Init(Condata)

        Try

            Dim constr As String = csh.ConnectionString
            Dim con As New SqlClient.SqlConnection(constr)
            con.Open()
            con.Close()
            Return True

        Catch ex As Exception

            serr = ex.Message
        End Try

        Return False

    End Function

End Class
End Namespace
