' A stand-in for Microsoft SQL Server, for running here (SQL Server can't be had on this machine).
' It listens on 127.0.0.1 for the program's System.Data.SqlClient (TDS 7.4) and hands the SQL to
' SQLite, one file per database in the data folder. Start:
'   dotnet SqlServer.dll --port 14330 --data DIR --user NAME --password SECRET [--verbose]
' Create a database from T-SQL files (every *.sql of the folder in name order, batches split on GO):
'   dotnet SqlServer.dll --data DIR --load ValraNia=FOLDER
' or an empty one: --create ValraNia. Both may go with --port (loaded first, then served).
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.Threading

Module Program
    Function Main(args As String()) As Integer
        Dim s As New Settings
        Dim loads As New List(Of String)
        Dim i = 0
        While i < args.Length
            Dim a = args(i).ToLowerInvariant()
            Dim v = If(i + 1 < args.Length, args(i + 1), "")
            Select Case a
                Case "--port" : s.Port = Integer.Parse(v) : i += 1
                Case "--data" : s.DataDir = Path.GetFullPath(v) : i += 1
                Case "--user" : s.User = v : i += 1
                Case "--password" : s.Password = v : i += 1
                Case "--load" : loads.Add(v) : i += 1
                Case "--create" : loads.Add(v & "=") : i += 1
                Case "--verbose" : s.Verbose = True
                Case Else
                    Console.Error.WriteLine("unknown option " & args(i))
                    Return 2
            End Select
            i += 1
        End While
        If s.DataDir Is Nothing OrElse (s.Port = 0 AndAlso loads.Count = 0) Then
            Console.Error.WriteLine("usage: SqlServer --data DIR [--create DB]... [--load DB=FOLDER]... [--port N --user NAME --password SECRET] [--verbose]")
            Return 2
        End If
        Directory.CreateDirectory(s.DataDir)
        For Each l In loads
            Dim eq = l.IndexOf("="c)
            If eq <= 0 Then Console.Error.WriteLine("--load wants DB=FOLDER") : Return 2
            If Not Load(s.DataDir, l.Substring(0, eq), l.Substring(eq + 1)) Then Return 1
        Next
        If s.Port = 0 Then Return 0
        If String.IsNullOrEmpty(s.User) OrElse s.Password Is Nothing Then
            Console.Error.WriteLine("--user and --password are required: the login is checked against them")
            Return 2
        End If
        Dim listener As New TcpListener(IPAddress.Loopback, s.Port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1," & s.Port & ", data in " & s.DataDir)
        Do
            Dim client = listener.AcceptTcpClient()
            client.NoDelay = True
            Dim session As New TdsSession(client, s)
            Dim t As New Thread(AddressOf session.Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Function

    ''' <summary>Runs every .sql file of the folder in name order into the database (made if
    ''' missing), batch by batch as sqlcmd splits them on GO lines.</summary>
    Private Function Load(dataDir As String, db As String, folder As String) As Boolean
        Dim sink As New LoadSink
        Dim e As New Engine(dataDir, sink)
        e.Open(db)
        Try
            If folder = "" Then Return True
            For Each f In Directory.GetFiles(folder, "*.sql").OrderBy(Function(x) Path.GetFileName(x), StringComparer.OrdinalIgnoreCase)
                Dim n = 0
                For Each b In Regex.Split(File.ReadAllText(f), "^[ \t]*GO[ \t]*(?:--[^\r\n]*)?\r?$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                    n += 1
                    If b.Trim() = "" Then Continue For
                    Try
                        e.RunBatch(b)
                    Catch ex As Exception
                        Dim num = If(TypeOf ex Is TSqlError, DirectCast(ex, TSqlError).Number, 0)
                        Console.Error.WriteLine(Path.GetFileName(f) & ", batch " & n & ": error " & num & ": " & ex.Message)
                        Return False
                    End Try
                Next
                Console.WriteLine("loaded " & Path.GetFileName(f) & " into " & db)
            Next
        Finally
            e.Close()
        End Try
        Return True
    End Function

    Private Class LoadSink
        Implements IResultSink
        Public Sub ResultSet(cols As List(Of ColumnInfo), rows As List(Of Object())) Implements IResultSink.ResultSet
        End Sub
        Public Sub Done(count As Long, curCmd As Integer) Implements IResultSink.Done
        End Sub
        Public Sub TranChanged(kind As Integer, descriptor As Long) Implements IResultSink.TranChanged
        End Sub
        Public Sub DbChanged(oldDb As String, newDb As String) Implements IResultSink.DbChanged
        End Sub
    End Class
End Module
