Namespace Connections

    ''' <summary>
    ''' Where a database is and how to log in to it.
    ''' </summary>
    Public Interface IConnectionData
        Property ServerName As String
        Property Database As String
        Property User_Id As String
        Property Password As String
        Property UseWindowsAuthentication As Boolean
        Property DSN As String
    End Interface

    ''' <summary>
    ''' Connection data with the SQL Server service name and an index.
    ''' </summary>
    Public Interface IConnectionDataIndexandSQLSVName
        Inherits IConnectionData
        Property SQLServiceName As String
        Property Index As Integer
    End Interface

End Namespace

''' <summary>
''' Turns connection data into a connection string.
''' </summary>
Public Interface IConnectStringHolder
    Sub Init(dbdetails As Connections.IConnectionData)
    ReadOnly Property ConnectionString As String
End Interface
