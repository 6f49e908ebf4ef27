Imports System.Data.SqlClient

Namespace Archiving
''' <summary>Lists the tables of the main or the archive database.</summary>
Public Class ArchOledbHelper
    ''' <summary>
    ''' Chooses the database that GetTables lists. Main uses the main service's connection string,
    ''' and Archive builds one from _archcd.
    ''' </summary>
    Public Enum Connections
        Main
        Archive
    End Enum

    Private ReadOnly _main As Serv.ServiceBase
    Private ReadOnly _archcd As CR.Connections.IConnectionData

    Public Sub New(mainService As Serv.ServiceBase, archcd As CR.Connections.IConnectionData)
        _main = mainService
        _archcd = archcd
    End Sub

    ''' <summary>The names of the tables that start with startletters; Nothing when they cannot be read.</summary>
    Public Function GetTables(startletters As String, con As Connections) As List(Of String)
        Dim cs As String
        If con = Connections.Archive Then
            Dim sh As New Serv.SQLConnectStringHolder
            sh.Init(_archcd)
            cs = sh.ConnectionString
        Else
            cs = _main.ConnectionString
        End If
        Try
            Using sc As New SqlConnection(cs)
                sc.Open()
                Dim cmd As New SqlCommand("SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME LIKE @p0", sc)
                ' The prefix goes in as a parameter with % appended, so "WGD" matches every table
                ' whose name begins with WGD, such as WGD_ArchTables. An underscore inside
                ' startletters still acts as a LIKE wildcard for any single character.
                cmd.Parameters.AddWithValue("@p0", startletters & "%")
                Dim lst As New List(Of String)
                Using rd = cmd.ExecuteReader()
                    Do While rd.Read()
                        lst.Add(rd.GetString(0))
                    Loop
                End Using
                Return lst
            End Using
        Catch ex As Exception
            ' Any failure, from opening the connection to reading rows, gives Nothing rather than
            ' an empty list. Callers can therefore tell an unreadable database apart from one that
            ' has no matching tables.
            Return Nothing
        End Try
    End Function
End Class
End Namespace
