' Builds a SQL Server connection string from a connection record and also turns any connection
' string into a loggable description without credentials. Init must run before ConnectionString is
' read, because the builder it reads is created only in Init.
Imports CR

Namespace Serv
Public Class SQLConnectStringHolder
    Implements IConnectStringHolder
    Dim builder As Data.SqlClient.SqlConnectionStringBuilder
    Dim _dbdetails As Connections.IConnectionData

    ''' <summary>
    ''' Human-readable description of a SQL Server connection string — safe to log.
    ''' Never includes password or user ID of SQL logins.
    ''' </summary>
    Public Shared Function DescribeConnection(ByVal connectionString As String) As String
        Try
            Dim b As New Data.SqlClient.SqlConnectionStringBuilder(connectionString)
            ' Integrated security wins over any login; for example, "Data Source=db1;Initial
            ' Catalog=Sales;User ID=u" gives "server db1, database Sales, SQL login".
            Dim auth As String = If(b.IntegratedSecurity, "Windows authentication", If(String.IsNullOrEmpty(b.UserID), "SQL login (none set)", "SQL login"))
            Return "server " & If(b.DataSource = "", "(local)", b.DataSource) & ", database " & b.InitialCatalog & ", " & auth
        Catch
            Return "(connection details could not be read)"
        End Try
    End Function

    Public Sub Init(ByVal dbdetails As Connections.IConnectionData) Implements IConnectStringHolder.Init
        _dbdetails = dbdetails

        builder = New Data.SqlClient.SqlConnectionStringBuilder

        builder.DataSource = dbdetails.ServerName
        builder.InitialCatalog = dbdetails.Database
        builder.IntegratedSecurity = dbdetails.UseWindowsAuthentication

        ' Credentials are set only for SQL logins, and an empty user ID or password leaves that
        ' key out of the string.
        If Not builder.IntegratedSecurity Then

            If dbdetails.User_Id.Length > 0 Then
                builder.UserID = dbdetails.User_Id
            End If

            If dbdetails.Password.Length > 0 Then
                builder.Password = dbdetails.Password
            End If

        End If

    End Sub

    Public ReadOnly Property ConnectionString As String Implements IConnectStringHolder.ConnectionString
        Get
            Return builder.ConnectionString
        End Get
    End Property

    Public ReadOnly Property dbdetails As Connections.IConnectionData

        Get
            Return _dbdetails
        End Get

    End Property

End Class
End Namespace
