Imports System.Data.SqlClient

Namespace Serv
''' <summary>A service on another database (GetConData) that runs commands and returns their rows.</summary>
Public MustInherit Class SimpleExService
    Inherits CR.Logging.LoggingClass

    Protected _condata As CR.Connections.IConnectionData

    Protected MustOverride Function GetConData() As CR.Connections.IConnectionData

    ''' <summary>The rows of cmd, or Nothing when it failed (logged).</summary>
    Public Function RunQueryCommand(cmd As SqlCommand) As DataTable
        Try
            If _condata Is Nothing Then _condata = GetConData()
            Dim sh As New SQLConnectStringHolder
            sh.Init(_condata)
            Using con As New SqlConnection(sh.ConnectionString)
                con.Open()
                cmd.Connection = con
                Dim dt As New DataTable
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dt)
                End Using
                cmd.Connection = Nothing
                Return dt
            End Using
        Catch ex As Exception
            LogException("RunQueryCommand " & cmd.CommandText, ex)
            Return Nothing
        End Try
    End Function
End Class
End Namespace
