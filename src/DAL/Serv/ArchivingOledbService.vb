' Builds connection strings for either the main database settings or the archive settings, and
' uses OleDb against them to list table names and read column schemas. Both queries open through
' OpenOledbConnection, which only tries when EH.WaitFORSQlOnConnect returns True. A failed open
' gives an empty result, while an OleDbException during the query is logged and gives Nothing.
Imports System.Data.OleDb
Imports DAL.OBJ
Imports SQLLib
Imports CR
Imports SQLLib.SqlObject
Imports NMPApp
Imports NMPApp.AmRegistry

Namespace Serv
Public Class ArchivingOledbService
    Inherits Logging.LoggingClass

    Private Shared _inst As ArchivingOledbService
    ''' <summary>
    ''' Selectors passed to GetOledbConStr and GetDataSchema: NMCON picks DataBaseSettings, and any
    ''' other value picks the archive settings.
    ''' </summary>
    Public Const ARCHCON As Integer = 1
    Public Const NMCON As Integer = 0
    Private _Archreg As ArchiveSettings = ArchiveSettings.Inst
    Private _reg As New DataBaseSettings
    Public EH As SQLLib.Serv.Errors.ServiceErrorHandler = AlertDataSv.Inst.EH

    Public Shared ReadOnly Property Inst() As ArchivingOledbService
        Get
            If _inst Is Nothing Then
                _inst = New ArchivingOledbService
            End If
            Return _inst
        End Get
    End Property

    Private Sub New()

    End Sub

    ''' <summary>
    ''' Assembles a SQLOLEDB string from the chosen settings, e.g. index 1 with Windows
    ''' authentication gives Provider=SQLOLEDB;Data Source=&lt;server&gt; ;Initial
    ''' Catalog=&lt;db&gt;;Integrated Security=SSPI.
    ''' </summary>
    Public Function GetOledbConStr(ByVal index As Integer) As String
        Dim ConInfo As CR.Connections.IConnectionData
        If index = NMCON Then
            ConInfo = _reg
        Else
            ConInfo = _Archreg
        End If

        Dim ConStr As String = "Provider=SQLOLEDB;Data Source=" & ConInfo.ServerName & " ;Initial Catalog="
        ConStr &= ConInfo.Database

        If ConInfo.UseWindowsAuthentication Then
            ConStr &= ";Integrated Security=SSPI"
        Else
            ConStr &= ";User ID=" & ConInfo.User_Id & ";Password=" & ConInfo.Password
        End If
        Return ConStr
    End Function

    ''' <summary>
    ''' Builds a string with no Provider part, for the archive database only. With SQL
    ''' authentication, User ID and Password are added only when non-empty, and both must be
    ''' non-null because their Length is read.
    ''' </summary>
    Public Function GetArchivingConStr() As String
        Dim LclSTR As String = ""

        LclSTR = "Data Source=" & _Archreg.ServerName & ";Initial Catalog=" & _Archreg.Database

        If _Archreg.UseWindowsAuthentication Then
            LclSTR &= ";Integrated Security=True"
        Else
            LclSTR &= ";Integrated Security=False"
            If _Archreg.User_Id.Length > 0 Then
                LclSTR &= ";User ID=" & _Archreg.User_Id
            End If
            If _Archreg.Password.Length > 0 Then
                LclSTR &= ";Password=" & _Archreg.Password
            End If
        End If

        Return LclSTR
    End Function

    ''' <summary>
    ''' Returns the archive's base-table names that start with startName, in ascending order. An
    ''' empty list means the connection did not open, and Nothing means the query threw.
    ''' </summary>
    Public Function GetTables(ByVal startName As String) As List(Of String)
        Dim rv As New List(Of String)

        Dim command As New OleDbCommand
        Dim reader As OleDbDataReader
        Using con As New OleDbConnection
            con.ConnectionString = GetOledbConStr(ARCHCON)

            Try
                'Open a database connection.
                If OpenOledbConnection(con) Then
                    command.Connection = con
                    command.CommandText = "SELECT TABLE_NAME"
                    command.CommandText &= " FROM INFORMATION_SCHEMA.TABLES"
                    command.CommandText &= " WHERE(TABLE_TYPE = 'BASE TABLE') AND (TABLE_NAME LIKE ?)"
                    command.CommandText &= " ORDER BY TABLE_NAME ASC"
                    ' OleDb binds ? placeholders by position, so the parameter name is not used.
                    ' The appended % makes this a prefix match, and any % or _ inside startName
                    ' also acts as a wildcard.
                    command.Parameters.AddWithValue("@startName", startName & "%")


                    'Use a DataReader to get the database schema.
                    reader = command.ExecuteReader(CommandBehavior.KeyInfo)
                    While reader.Read

                        rv.Add(CStr(reader(0)))


                    End While
                End If
            Catch oleDbEx As OleDbException
                'Handle OleDb exceptions.
                LogException("GetMessageDataSchema", oleDbEx)
                Return Nothing
            End Try
        End Using
        Return rv
    End Function

    ''' <summary>
    ''' Reads the result schema of SELECT * on the table. GetSchemaTable gives one row per column,
    ''' and KeyInfo asks the provider to include key details.
    ''' </summary>
    Public Function GetDataSchema(ByVal tableName As String, ByVal conindex As Integer) As DataTable
        Dim command As New OleDbCommand
        Dim schemaTable As DataTable = Nothing
        Using con As New OleDbConnection
            con.ConnectionString = GetOledbConStr(conindex)

            Try
                'Open a database connection.
                If OpenOledbConnection(con) Then
                    command.Connection = con
                    ' Closing brackets are doubled so the name stays inside its brackets, e.g. a]b
                    ' becomes [dbo].[a]]b].
                    command.CommandText = "SELECT * FROM [dbo].[" & Replace(tableName, "]", "]]") & "]"

                    'Use a DataReader to get the database schema.
                    schemaTable = command.ExecuteReader(CommandBehavior.KeyInfo).GetSchemaTable
                End If
            Catch oleDbEx As OleDbException
                'Handle OleDb exceptions.
                LogException("GetMessageDataSchema", oleDbEx)
                Return Nothing
            End Try
            Return schemaTable
        End Using
    End Function

    ''' <summary>
    ''' Only an OleDbException from Open is caught and logged; any other exception reaches the
    ''' caller.
    ''' </summary>
    Public Function OpenOledbConnection(ByVal con As OleDbConnection) As Boolean
        If EH.WaitFORSQlOnConnect Then
            Try
                con.Open()
                Return True
            Catch oleDbEx As OleDbException
                If _logger IsNot Nothing Then _logger.LogException("OpenOledbConnection", oleDbEx)
            End Try
        End If
        Return False
    End Function

End Class
End Namespace
