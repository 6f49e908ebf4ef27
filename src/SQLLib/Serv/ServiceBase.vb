Imports System.Data.SqlClient

Namespace Serv
''' <summary>
''' A database service: its connection data (GetCondata), connections, raw SQL and the error handler.
''' </summary>
Public MustInherit Class ServiceBase
    Inherits CR.Logging.LoggingClass

    ''' <summary>
    ''' Holds the connection string. It is filled from GetCondata only on the first read of
    ''' ConnectionString, and every later read reuses it.
    ''' </summary>
    Protected _sh As New SQLConnectStringHolder
    Private _shInit As Boolean
    Private _eh As Errors.ServiceErrorHandler

    Public MustOverride Function GetCondata() As CR.Connections.IConnectionData

    ''' <summary>Command timeout in seconds for the SQL this service runs.</summary>
    Public Property CommandTimeout As Integer = 30

    ''' <summary>
    ''' Fetched once, by GetErrhandler(0, Me), and cached in _eh. Every open and run below reports
    ''' its success or exception to this handler.
    ''' </summary>
    Public ReadOnly Property EH As Errors.ServiceErrorHandler
        Get
            If _eh Is Nothing Then _eh = CType(Errors.ServiceErrorHolder.Inst.GetErrhandler(0, Me), Errors.ServiceErrorHandler)
            Return _eh
        End Get
    End Property

    Public ReadOnly Property ConnectionString As String
        Get
            If _sh.dbdetails Is Nothing Then _sh.Init(GetCondata())
            Return _sh.ConnectionString
        End Get
    End Property

    Public ReadOnly Property SQLServiceName As String
        Get
            ' Uses the held connection data when ConnectionString has already been read, else asks
            ' GetCondata afresh. It gives "" when that data has no SQL service name.
            Dim cd = TryCast(If(_sh.dbdetails, GetCondata()), CR.Connections.IConnectionDataIndexandSQLSVName)
            If cd Is Nothing Then Return ""
            Return cd.SQLServiceName
        End Get
    End Property

    Public ReadOnly Property DatabaseName As String
        Get
            ' Reading ConnectionString here initialises _sh when needed.
            Return New SqlConnectionStringBuilder(ConnectionString).InitialCatalog
        End Get
    End Property

    ''' <summary>Whether a connection opens with condata (this service's own when Nothing).</summary>
    Public Function TestConnection(condata As CR.Connections.IConnectionData, ByRef serr As String) As Boolean
        ' Each call builds its own ServiceConTester, so no state carries between tests.
        Return New ServiceConTester().TestConnection(If(condata, GetCondata()), serr)
    End Function

    Public Function TestConnection(ByRef serr As String) As Boolean
        Return TestConnection(GetCondata(), serr)
    End Function

    ''' <summary>Opens con on this service's database; False (and ex set) when it cannot.</summary>
    Protected Overridable Function GetConnectionOpen(con As SqlConnection, ByRef ex As Exception) As Boolean
        ' An open connection is returned untouched, because its ConnectionString cannot be set
        ' while it is open.
        Try
            If con.State = ConnectionState.Open Then Return True
            con.ConnectionString = ConnectionString
            con.Open()
            EH.ConnectionOpenOK()
            Return True
        Catch exc As Exception
            ex = exc
            ' ex is set before the handler runs, so the caller sees the failure even if the
            ' handler only logs it.
            EH.HandleException("open connection", exc, True)
            Return False
        End Try
    End Function

    Public Function GetDataTable(cmd As SqlCommand, ByRef ex As Exception) As DataTable
        Using con As New SqlConnection
            If Not GetConnectionOpen(con, ex) Then Return Nothing
            Try
                cmd.Connection = con
                ' 30 is SqlCommand's default, so only a command nobody set gets this service's
                ' timeout. With CommandTimeout 60, a new command runs with 60, but
                ' GetDataTableFromsql(sql, 120) keeps 120.
                If cmd.CommandTimeout = 30 Then cmd.CommandTimeout = CommandTimeout
                Dim dt As New DataTable
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dt)
                End Using
                EH.SqlExecutedOK()
                Return dt
            Catch exc As Exception
                ex = exc
                EH.HandleException("GetDataTable " & cmd.CommandText, exc)
                Return Nothing
            Finally
                ' The connection is disposed at End Using. Detaching it lets the same command run
                ' again, and each run opens a fresh connection.
                cmd.Connection = Nothing
            End Try
        End Using
    End Function

    Public Function GetDataTableFromCommand(cmd As SqlCommand) As DataTable
        ' No exception comes back to the caller here. A failure shows only as Nothing and in EH.
        Return GetDataTable(cmd, Nothing)
    End Function

    Public Function GetDataTableFromsql(sql As String, Optional timeout As Integer = -1) As DataTable
        Dim cmd As New SqlCommand(sql)
        ' A timeout of 0 or less leaves the default 30, which GetDataTable then replaces with
        ' CommandTimeout.
        If timeout > 0 Then cmd.CommandTimeout = timeout
        Return GetDataTable(cmd, Nothing)
    End Function

    ''' <summary>Runs the command; the rows it touched, or -1 when it failed.</summary>
    Public Overridable Function ExecuteCommand(cmd As SqlCommand, Optional ByRef ex As Exception = Nothing) As Integer
        Using con As New SqlConnection
            ' A failed open also returns -1, and ex holds that open's exception.
            If Not GetConnectionOpen(con, ex) Then Return -1
            Try
                cmd.Connection = con
                If cmd.CommandTimeout = 30 Then cmd.CommandTimeout = CommandTimeout
                ' n is what ExecuteNonQuery reports. Only ex tells a failure apart from a
                ' statement that counts no rows.
                Dim n = cmd.ExecuteNonQuery()
                EH.SqlExecutedOK()
                Return n
            Catch exc As Exception
                ex = exc
                EH.HandleException("ExecuteCommand " & cmd.CommandText, exc)
                Return -1
            Finally
                cmd.Connection = Nothing
            End Try
        End Using
    End Function

    Public Overridable Function ExecuteScalar(cmd As SqlCommand, Optional ByRef ex As Exception = Nothing) As Object
        Using con As New SqlConnection
            If Not GetConnectionOpen(con, ex) Then Return Nothing
            Try
                ' Unlike the two methods above, this one keeps the command's own timeout.
                cmd.Connection = con
                ' Gives Nothing both when the query returns no row and, below, when it fails.
                ' Check ex to tell the two apart.
                Dim v = cmd.ExecuteScalar()
                EH.SqlExecutedOK()
                Return v
            Catch exc As Exception
                ex = exc
                EH.HandleException("ExecuteScalar " & cmd.CommandText, exc)
                Return Nothing
            Finally
                cmd.Connection = Nothing
            End Try
        End Using
    End Function

    Public Function RuncmdNonquery(cmd As SqlCommand) As Integer
        ' The exception is not returned to the caller; a failure shows as -1.
        Return ExecuteCommand(cmd)
    End Function

    Public Function PerformsqlNonquery(sql As String) As Integer
        ' A new command has the default 30 timeout, so ExecuteCommand switches it to
        ' CommandTimeout.
        Return ExecuteCommand(New SqlCommand(sql))
    End Function

    Public Function Executesql(sql As String, Optional ByRef ex As Exception = Nothing) As Integer
        Return ExecuteCommand(New SqlCommand(sql), ex)
    End Function

End Class
End Namespace
