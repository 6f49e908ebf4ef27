' A stand-in for Microsoft SQL Server, for running here: runs T-SQL batches on SQLite (one file per
' database), with the variables, IF/WHILE, @@ROWCOUNT, transactions and stored procedures the
' program's SQL uses.
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

''' <summary>
''' Runs T-SQL batches against SQLite, with one file per database. RunBatch walks the statements
''' from the parser through RunList and RunStmt, which keep variables in a Scope. Prepare rewrites
''' each statement's tokens for SQLite, and the rows, done counts, transaction changes and database
''' changes go to an IResultSink. Open registers the functions SQLite lacks on each connection it
''' opens. Procedures are stored as text in __procedures, and IDENTITY column types are kept in
''' __identity so that Describe can report them. Open must run before any batch, since statements
''' execute on Conn.
''' </summary>
Public Class ColumnInfo
    Public Name As String
    Public Type As TdsType
    Public Nullable As Boolean
End Class

''' <summary>Where the results of a batch go: the TDS session, or the schema loader.</summary>
Public Interface IResultSink
    Sub ResultSet(cols As List(Of ColumnInfo), rows As List(Of Object()))
    ''' <summary>A statement ended; curCmd is TDS's SELECT/INSERT/DELETE/UPDATE code (C1/C3/C4/C5).</summary>
    Sub Done(count As Long, curCmd As Integer)
    Sub TranChanged(kind As Integer, descriptor As Long)
    Sub DbChanged(oldDb As String, newDb As String)
End Interface

Public Class Scope
    Public ReadOnly Vars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Types As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly TableVars As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Public ReturnValue As Integer
End Class

Public Class ProcArg
    Public Name As String
    Public Value As Object
    Public IsOutput As Boolean
    Public VarName As String
End Class

Public Class Engine
    Private Enum Flow
        Normal
        Break
        [Continue]
        Ret
    End Enum

    Public Const DateFormat As String = "yyyy-MM-dd HH:mm:ss.fff"
    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private Shared ReadOnly CanonicalDate As New Regex("^\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}\.\d{3}$")
    Private Shared ReadOnly PlainName As New Regex("^[A-Za-z_#$][A-Za-z0-9_#@$ ]*$")
    Private Shared _tranCounter As Long

    Public ReadOnly DataDir As String
    Public Db As String
    Public Conn As SqliteConnection
    Public Sink As IResultSink
    Public InTran As Boolean
    Public TranId As Long
    Public ProcDepth As Integer
    ''' <summary>The last SQL handed to SQLite (shown with --verbose when it fails).</summary>
    Public LastSql As String
    Private _rowcount As Long
    Private ReadOnly _attached As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(dataDir As String, sink As IResultSink)
        Me.DataDir = dataDir
        Me.Sink = sink
    End Sub

    Public Shared Function DbFile(dataDir As String, name As String) As String
        Return Path.Combine(dataDir, name & ".db")
    End Function

    ''' <summary>True when the database has a file (master always has).</summary>
    Public Shared Function DbExists(dataDir As String, name As String) As Boolean
        If Directory.Exists(dataDir) Then
            For Each f In Directory.GetFiles(dataDir, "*.db")
                If String.Equals(Path.GetFileNameWithoutExtension(f), name, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
        End If
        Return String.Equals(name, "master", StringComparison.OrdinalIgnoreCase)
    End Function

    Private Function FileOf(name As String) As String
        For Each f In Directory.GetFiles(DataDir, "*.db")
            If String.Equals(Path.GetFileNameWithoutExtension(f), name, StringComparison.OrdinalIgnoreCase) Then Return f
        Next
        Return DbFile(DataDir, name)
    End Function

    ''' <summary>Opens (and creates if needed) the database's file.</summary>
    Public Sub Open(name As String)
        If Conn IsNot Nothing Then Conn.Dispose()
        _attached.Clear()
        Directory.CreateDirectory(DataDir)
        Db = name
        Conn = New SqliteConnection("Data Source=" & FileOf(name) & ";Default Timeout=30;Pooling=False")
        Conn.Open()
        Run("PRAGMA journal_mode=WAL")
        Run("CREATE TABLE IF NOT EXISTS __procedures (Name TEXT PRIMARY KEY COLLATE NOCASE, Params TEXT, Body TEXT)")
        ' an IDENTITY column is SQLite's INTEGER PRIMARY KEY; its declared type (bigint, ...) is kept here
        Run("CREATE TABLE IF NOT EXISTS __identity (TableName TEXT COLLATE NOCASE, ColumnName TEXT COLLATE NOCASE, TypeName TEXT, PRIMARY KEY (TableName, ColumnName))")
        RegisterFunctions()
    End Sub

    Public Sub Close()
        If InTran Then Try : Run("ROLLBACK") : Catch : End Try
        InTran = False
        If Conn IsNot Nothing Then Conn.Dispose() : Conn = Nothing
    End Sub

    Private Sub Run(sql As String)
        Using c = Conn.CreateCommand()
            c.CommandText = sql
            c.ExecuteNonQuery()
        End Using
    End Sub

    ' ------------------------------------------------------------ functions SQLite lacks

    Public Shared Function Fmt(d As Date) As String
        Return d.ToString(DateFormat, Inv)
    End Function

    Private Shared Function AsDate(v As Object) As Date?
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
        If TypeOf v Is String Then
            Dim d As Date
            If Date.TryParse(DirectCast(v, String), Inv, DateTimeStyles.None, d) Then Return d
            Return Nothing
        End If
        Return TdsType.ToDate(v)
    End Function

    Private Shared Function Unit(u As Object) As String
        Dim s = CStr(u).ToLowerInvariant()
        Select Case s
            Case "yy", "yyyy", "year" : Return "year"
            Case "qq", "q", "quarter" : Return "quarter"
            Case "mm", "m", "month" : Return "month"
            Case "dy", "y", "dayofyear" : Return "dayofyear"
            Case "dd", "d", "day" : Return "day"
            Case "wk", "ww", "week" : Return "week"
            Case "dw", "w", "weekday" : Return "weekday"
            Case "hh", "hour" : Return "hour"
            Case "mi", "n", "minute" : Return "minute"
            Case "ss", "s", "second" : Return "second"
            Case "ms", "millisecond" : Return "millisecond"
        End Select
        Return s
    End Function

    Private Sub RegisterFunctions()
        Dim now As Func(Of Object(), Object) = Function(a) Fmt(Date.Now)
        Conn.CreateFunction(Of Object)("GETDATE", now)
        Conn.CreateFunction(Of Object)("SYSDATETIME", now)
        Conn.CreateFunction(Of Object)("GETUTCDATE", Function(a As Object()) CObj(Fmt(Date.UtcNow)))
        Conn.CreateFunction(Of Object)("T_LEN", Function(a As Object()) If(a(0) Is Nothing OrElse TypeOf a(0) Is DBNull, CObj(DBNull.Value), CObj(CLng(TdsType.ToStr(a(0)).TrimEnd(" "c).Length))))
        Conn.CreateFunction(Of Object)("T_LEFT", Function(a As Object())
                                                      If a(0) Is Nothing OrElse TypeOf a(0) Is DBNull Then Return DBNull.Value
                                                      Dim s = TdsType.ToStr(a(0))
                                                      Return s.Substring(0, CInt(Math.Max(0, Math.Min(s.Length, TdsType.ToLong(a(1))))))
                                                  End Function)
        Conn.CreateFunction(Of Object)("T_RIGHT", Function(a As Object())
                                                       If a(0) Is Nothing OrElse TypeOf a(0) Is DBNull Then Return DBNull.Value
                                                       Dim s = TdsType.ToStr(a(0))
                                                       Dim n = CInt(Math.Max(0, Math.Min(s.Length, TdsType.ToLong(a(1)))))
                                                       Return s.Substring(s.Length - n)
                                                   End Function)
        ' The search always ignores case, whatever the collation; SQL Server follows the
        ' collation, so under a case-sensitive one it would not match where this stub does.
        Conn.CreateFunction(Of Object)("CHARINDEX", Function(a As Object())
                                                         If a(0) Is Nothing OrElse TypeOf a(0) Is DBNull OrElse a(1) Is Nothing OrElse TypeOf a(1) Is DBNull Then Return DBNull.Value
                                                         Dim start = If(a.Length > 2, CInt(Math.Max(1, TdsType.ToLong(a(2)))) - 1, 0)
                                                         Dim s = TdsType.ToStr(a(1))
                                                         If start > s.Length Then Return 0L
                                                         Return CLng(s.IndexOf(TdsType.ToStr(a(0)), start, StringComparison.OrdinalIgnoreCase) + 1)
                                                     End Function)
        ' This counts characters rather than bytes, so an nvarchar value gives half of SQL
        ' Server's figure. Every value that is neither text nor binary gives 8, where SQL Server
        ' gives the type's size, for example 4 for int.
        Conn.CreateFunction(Of Object)("DATALENGTH", Function(a As Object())
                                                          If a(0) Is Nothing OrElse TypeOf a(0) Is DBNull Then Return DBNull.Value
                                                          If TypeOf a(0) Is Byte() Then Return CLng(DirectCast(a(0), Byte()).Length)
                                                          If TypeOf a(0) Is String Then Return CLng(DirectCast(a(0), String).Length)
                                                          Return 8L
                                                      End Function)
        Conn.CreateFunction(Of Object)("T_DATE", Function(a As Object())
                                                      Dim d = AsDate(a(0))
                                                      Return If(d.HasValue, CObj(Fmt(d.Value.Date)), DBNull.Value)
                                                  End Function)
        Conn.CreateFunction(Of Object)("T_DATETIME", Function(a As Object())
                                                          Dim d = AsDate(a(0))
                                                          Return If(d.HasValue, CObj(Fmt(d.Value)), DBNull.Value)
                                                      End Function)
        Conn.CreateFunction(Of Object)("T_DATEADD", Function(a As Object())
                                                         Dim d = AsDate(a(2))
                                                         If Not d.HasValue OrElse a(1) Is Nothing OrElse TypeOf a(1) Is DBNull Then Return DBNull.Value
                                                         ' CInt rounds a fractional count to the nearest
                                                         ' whole number, with ties going to even, while SQL
                                                         ' Server's DATEADD truncates it. Adding 1.5 days
                                                         ' adds 2 here and 1 in SQL Server.
                                                         Dim n = Convert.ToDouble(a(1), Inv)
                                                         Dim r As Date
                                                         Select Case Unit(a(0))
                                                             Case "year" : r = d.Value.AddYears(CInt(n))
                                                             Case "quarter" : r = d.Value.AddMonths(CInt(n) * 3)
                                                             Case "month" : r = d.Value.AddMonths(CInt(n))
                                                             Case "week" : r = d.Value.AddDays(7 * CInt(n))
                                                             Case "hour" : r = d.Value.AddHours(CInt(n))
                                                             Case "minute" : r = d.Value.AddMinutes(CInt(n))
                                                             Case "second" : r = d.Value.AddSeconds(CInt(n))
                                                             Case "millisecond" : r = d.Value.AddMilliseconds(CInt(n))
                                                             Case Else : r = d.Value.AddDays(CInt(n))
                                                         End Select
                                                         Return Fmt(r)
                                                     End Function)
        Conn.CreateFunction(Of Object)("T_DATEDIFF", Function(a As Object())
                                                          Dim x = AsDate(a(1)), y = AsDate(a(2))
                                                          If Not x.HasValue OrElse Not y.HasValue Then Return DBNull.Value
                                                          Dim p = x.Value, q = y.Value
                                                          Select Case Unit(a(0))
                                                              Case "year" : Return CLng(q.Year - p.Year)
                                                              Case "quarter" : Return CLng((q.Year - p.Year) * 4 + (q.Month - 1) \ 3 - (p.Month - 1) \ 3)
                                                              Case "month" : Return CLng((q.Year - p.Year) * 12 + q.Month - p.Month)
                                                              ' This counts whole seven-day spans, while SQL
                                                              ' Server's DATEDIFF(week) counts the Sunday
                                                              ' boundaries crossed. From a Saturday to the next
                                                              ' day gives 0 here and 1 in SQL Server.
                                                              Case "week" : Return CLng(Math.Floor((q.Date - p.Date).TotalDays / 7))
                                                              Case "hour" : Return CLng(Math.Floor((q - p.Date.AddHours(p.Hour)).TotalHours))
                                                              Case "minute" : Return CLng(Math.Floor((New Date(q.Year, q.Month, q.Day, q.Hour, q.Minute, 0) - New Date(p.Year, p.Month, p.Day, p.Hour, p.Minute, 0)).TotalMinutes))
                                                              Case "second" : Return CLng(Math.Floor((New Date(q.Year, q.Month, q.Day, q.Hour, q.Minute, q.Second) - New Date(p.Year, p.Month, p.Day, p.Hour, p.Minute, p.Second)).TotalSeconds))
                                                              Case "millisecond" : Return CLng((q - p).TotalMilliseconds)
                                                              Case Else : Return CLng((q.Date - p.Date).TotalDays)
                                                          End Select
                                                      End Function)
        Conn.CreateFunction(Of Object)("T_DATEPART", Function(a As Object())
                                                          Dim d = AsDate(a(1))
                                                          If Not d.HasValue Then Return DBNull.Value
                                                          Select Case Unit(a(0))
                                                              Case "year" : Return CLng(d.Value.Year)
                                                              Case "quarter" : Return CLng((d.Value.Month - 1) \ 3 + 1)
                                                              Case "month" : Return CLng(d.Value.Month)
                                                              Case "dayofyear" : Return CLng(d.Value.DayOfYear)
                                                              Case "weekday" : Return CLng(d.Value.DayOfWeek) + 1
                                                              Case "week" : Return CLng(CultureInfo.InvariantCulture.Calendar.GetWeekOfYear(d.Value, CalendarWeekRule.FirstDay, DayOfWeek.Sunday))
                                                              Case "hour" : Return CLng(d.Value.Hour)
                                                              Case "minute" : Return CLng(d.Value.Minute)
                                                              Case "second" : Return CLng(d.Value.Second)
                                                              Case "millisecond" : Return CLng(d.Value.Millisecond)
                                                              Case Else : Return CLng(d.Value.Day)
                                                          End Select
                                                      End Function)
        Conn.CreateFunction(Of Object)("T_DATENAME", Function(a As Object())
                                                          Dim d = AsDate(a(1))
                                                          If Not d.HasValue Then Return DBNull.Value
                                                          Select Case Unit(a(0))
                                                              Case "month" : Return d.Value.ToString("MMMM", Inv)
                                                              Case "weekday" : Return d.Value.ToString("dddd", Inv)
                                                              Case "year" : Return d.Value.Year.ToString(Inv)
                                                              ' Every unit other than month, weekday and year
                                                              ' falls back to the day number, so DATENAME(hour,
                                                              ' ...) or DATENAME(quarter, ...) gives the day here,
                                                              ' unlike SQL Server.
                                                              Case Else : Return d.Value.Day.ToString(Inv)
                                                          End Select
                                                      End Function)
        ' Only the name argument is read, and SQL Server's optional object-type argument is
        ' ignored. The id returned is a SQLite rowid, not SQL Server's object_id.
        Conn.CreateFunction(Of Object)("T_OBJECT_ID", Function(a As Object()) ObjectId(a(0)))
        Conn.CreateFunction(Of Object)("DB_NAME", Function(a As Object()) CObj(Db))
        Conn.CreateFunction(Of Object)("NEWID", Function(a As Object()) CObj(Guid.NewGuid().ToString().ToUpperInvariant()))
        Conn.CreateFunction(Of Object)("HOST_NAME", Function(a As Object()) CObj(Environment.MachineName))
        Conn.CreateFunction(Of Object)("SERVERPROPERTY", Function(a As Object())
                                                              Select Case TdsType.ToStr(a(0)).ToLowerInvariant()
                                                                  Case "machinename", "servername" : Return Environment.MachineName
                                                                  Case "engineedition" : Return 2L
                                                                  ' These properties return fixed values rather than
                                                                  ' anything read from a running server.
                                                                  Case "productversion" : Return "15.0.2000.5"
                                                                  Case "edition" : Return "Standard Edition (64-bit)"
                                                              End Select
                                                              Return DBNull.Value
                                                          End Function)
        Conn.CreateFunction(Of Object)("FILEPROPERTY", Function(a As Object())
                                                            ' Both arguments are ignored. The result is the
                                                            ' current database file's size divided by 8192,
                                                            ' whereas SQL Server's FILEPROPERTY returns the
                                                            ' named property of the named file.
                                                            Dim f = New FileInfo(FileOf(Db))
                                                            Return If(f.Exists, f.Length \ 8192, 0L)
                                                        End Function)
    End Sub

    ''' <summary>OBJECT_ID: the rowid of a table, view or procedure named [db.][schema.]name, else NULL.</summary>
    Private Function ObjectId(v As Object) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
        Dim parts = TdsType.ToStr(v).Split("."c).Select(Function(p) p.Trim().Trim("["c, "]"c)).ToList()
        Dim name = parts(parts.Count - 1)
        Dim dbName = If(parts.Count >= 3, parts(0), Db)
        Dim lookFor = Function(c As SqliteConnection, withProcs As Boolean) As Object
                          Using cmd = c.CreateCommand()
                              cmd.CommandText = "SELECT rowid FROM sqlite_master WHERE type IN ('table','view') AND name = @n COLLATE NOCASE" &
                                  If(withProcs, " UNION ALL SELECT rowid FROM __procedures WHERE Name = @n", "")
                              cmd.Parameters.AddWithValue("@n", name)
                              Return If(cmd.ExecuteScalar(), DBNull.Value)
                          End Using
                      End Function
        If String.Equals(dbName, Db, StringComparison.OrdinalIgnoreCase) Then Return lookFor(Conn, True)
        If Not DbExists(DataDir, dbName) Then Return DBNull.Value
        Using other As New SqliteConnection("Data Source=" & FileOf(dbName) & ";Mode=ReadOnly;Pooling=False")
            other.Open()
            Return lookFor(other, False)
        End Using
    End Function

    ' ------------------------------------------------------------ running batches

    ''' <summary>Runs a batch; the parameters (sp_executesql's or a procedure's) are its variables.
    ''' Gives back the scope, from which output parameters are read.</summary>
    Public Function RunBatch(sql As String, Optional scope As Scope = Nothing) As Scope
        If scope Is Nothing Then scope = New Scope
        Dim stmts = New TSql.Parser(sql).ParseBatch()
        Try
            RunList(stmts, scope)
        Finally
            For Each tv In scope.TableVars
                Try : Run("DROP TABLE IF EXISTS temp.[__tv_" & tv.Substring(1) & "]") : Catch : End Try
            Next
        End Try
        Return scope
    End Function

    Private Function RunList(stmts As List(Of Stmt), scope As Scope) As Flow
        For Each s In stmts
            Dim f = RunStmt(s, scope)
            If f <> Flow.Normal Then Return f
        Next
        Return Flow.Normal
    End Function

    Private Function RunStmt(s As Stmt, scope As Scope) As Flow
        Select Case s.Kind
            Case "sql" : ExecSql(s.Toks, scope)
            Case "block" : Return RunList(s.Body, scope)
            Case "if"
                If EvalBool(s.Toks, scope) Then
                    Return RunStmt(s.A, scope)
                ElseIf s.B IsNot Nothing Then
                    Return RunStmt(s.B, scope)
                End If
            Case "while"
                Dim guard = 0
                While EvalBool(s.Toks, scope)
                    guard += 1
                    ' SQL Server sets no limit on WHILE iterations; this stub stops a loop after a
                    ' million passes with error 50000.
                    If guard > 1000000 Then Throw New TSqlError(50000, "WHILE ran a million times.")
                    Dim f = RunStmt(s.A, scope)
                    If f = Flow.Break Then Exit While
                    If f = Flow.Ret Then Return f
                End While
            Case "break" : Return Flow.Break
            Case "continue" : Return Flow.Continue
            Case "return"
                If s.Toks.Count > 0 Then scope.ReturnValue = CInt(TdsType.ToLong(Eval(s.Toks, scope)))
                Return Flow.Ret
            Case "declare" : DeclareVars(s.Toks, scope)
            Case "set"
                If Not scope.Vars.ContainsKey(s.Name) Then Throw New TSqlError(137, "Must declare the scalar variable """ & s.Name & """.", 15)
                scope.Vars(s.Name) = Coerce(Eval(s.Toks, scope), scope.Types.GetValueOrDefault(s.Name))
            Case "exec" : ExecProcStmt(s.Toks, scope)
            Case "tran"
                Select Case s.Name
                    Case "begin" : BeginTran()
                    Case "commit" : CommitTran()
                    Case Else : RollbackTran()
                End Select
            Case "use" : UseDb(s.Name)
            Case "createproc" : CreateProc(s.Toks)
            Case "dropproc"
                Dim names = s.Toks.Where(Function(x) x.IsName AndAlso Not x.IsW("IF", "EXISTS")).ToList()
                If names.Count > 0 Then
                    Using c = Conn.CreateCommand()
                        c.CommandText = "DELETE FROM __procedures WHERE Name = @n"
                        c.Parameters.AddWithValue("@n", names(names.Count - 1).Name)
                        If c.ExecuteNonQuery() = 0 AndAlso Not s.Toks.Any(Function(x) x.IsW("EXISTS")) Then
                            Throw New TSqlError(3701, "Cannot drop the procedure '" & names(names.Count - 1).Name & "', because it does not exist or you do not have permission.", 11)
                        End If
                    End Using
                End If
        End Select
        Return Flow.Normal
    End Function

    Private Sub DeclareVars(toks As List(Of Tok), scope As Scope)
        For Each part In TSql.SplitCommas(toks)
            If part.Count = 0 OrElse part(0).Kind <> TK.Var Then Throw New TSqlError(102, "Incorrect syntax near 'DECLARE'.", 15)
            Dim name = part(0).Text
            Dim k = 1
            If k < part.Count AndAlso part(k).IsW("AS") Then k += 1
            If k < part.Count AndAlso part(k).IsW("TABLE") Then
                Dim tv = "[__tv_" & name.Substring(1) & "]"
                Run("DROP TABLE IF EXISTS temp." & tv)
                Dim create = TSql.Tokenize("CREATE TEMP TABLE " & tv)
                create.AddRange(part.GetRange(k + 1, part.Count - k - 1))
                Run(TSql.Join(TSql.Rewrite(create, Db, Nothing, AddressOf Attach)))
                scope.TableVars.Add(name)
                Continue For
            End If
            Dim eq = part.FindIndex(Function(x) x.IsS("="))
            Dim typeToks = part.GetRange(k, If(eq < 0, part.Count, eq) - k)
            scope.Types(name) = TSql.Join(typeToks)
            scope.Vars(name) = If(eq < 0, DBNull.Value, Coerce(Eval(part.GetRange(eq + 1, part.Count - eq - 1), scope), scope.Types(name)))
        Next
    End Sub

    ''' <summary>Makes a value fit a declared T-SQL type, as an assignment in SQL Server does.</summary>
    Public Shared Function Coerce(v As Object, type As String) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull OrElse String.IsNullOrEmpty(type) Then Return If(v, DBNull.Value)
        Dim t = type.ToLowerInvariant()
        If t.StartsWith("bit") Then Return TdsType.ToBool(v)
        If t.StartsWith("int") OrElse t.StartsWith("bigint") OrElse t.StartsWith("smallint") OrElse t.StartsWith("tinyint") Then Return TdsType.ToLong(v)
        If t.StartsWith("date") OrElse t.StartsWith("smalldate") Then
            Dim d = AsDate(v)
            Return If(d.HasValue, CObj(If(t = "date", d.Value.Date, d.Value)), DBNull.Value)
        End If
        If t.StartsWith("decimal") OrElse t.StartsWith("numeric") OrElse t.StartsWith("money") Then Return Convert.ToDecimal(v, Inv)
        If t.StartsWith("float") OrElse t.StartsWith("real") Then Return Convert.ToDouble(v, Inv)
        ' A declared length is not applied. Assigning 'abcdef' to a varchar(3) variable keeps all
        ' six characters here, where SQL Server truncates to 'abc'. Integer types are not
        ' range-checked either.
        If t.Contains("char") OrElse t.Contains("text") OrElse t = "sysname" Then Return TdsType.ToStr(v)
        Return v
    End Function

    ''' <summary>A value as SQLite stores it: dates as canonical text, booleans as 0/1.</summary>
    Public Shared Function ToSqlite(v As Object) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
        If TypeOf v Is Boolean Then Return If(DirectCast(v, Boolean), 1L, 0L)
        If TypeOf v Is Date Then Return Fmt(DirectCast(v, Date))
        ' Decimals are stored as doubles, so digits beyond double precision are lost, unlike SQL
        ' Server's exact decimal.
        If TypeOf v Is Decimal Then Return CDbl(DirectCast(v, Decimal))
        If TypeOf v Is Guid Then Return DirectCast(v, Guid).ToString().ToUpperInvariant()
        If TypeOf v Is TimeSpan Then Return DirectCast(v, TimeSpan).ToString()
        If TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then Return Convert.ToInt64(v)
        If TypeOf v Is Single Then Return CDbl(DirectCast(v, Single))
        Return v
    End Function

    Private Function Prepare(toks As List(Of Tok), scope As Scope) As SqliteCommand
        Dim rw = TSql.Rewrite(toks, Db, scope.TableVars, AddressOf Attach,
            Function(v) (scope.Types.ContainsKey(v) AndAlso (scope.Types(v).ToLowerInvariant().Contains("char") OrElse scope.Types(v).ToLowerInvariant().Contains("text"))) OrElse
                        (scope.Vars.ContainsKey(v) AndAlso TypeOf scope.Vars(v) Is String))
        Dim c = Conn.CreateCommand()
        Dim seen As New HashSet(Of String)
        For Each t In rw
            If t.Kind <> TK.Var Then Continue For
            t.Text = t.Text.ToLowerInvariant()
            If Not seen.Add(t.Text) Then Continue For
            If t.Text = "@__rowcount" Then
                c.Parameters.AddWithValue(t.Text, _rowcount)
            ElseIf scope.Vars.ContainsKey(t.Text) Then
                c.Parameters.AddWithValue(t.Text, ToSqlite(scope.Vars(t.Text)))
            Else
                Throw New TSqlError(137, "Must declare the scalar variable """ & t.Text & """.", 15)
            End If
        Next
        c.CommandText = TSql.Join(rw)
        LastSql = c.CommandText
        Return c
    End Function

    Private Function Eval(toks As List(Of Tok), scope As Scope) As Object
        Dim q As New List(Of Tok) From {New Tok(TK.Word, "SELECT", "")}
        q.AddRange(toks)
        Using c = Prepare(q, scope)
            Return Wrap(Function() c.ExecuteScalar())
        End Using
    End Function

    Private Function EvalBool(toks As List(Of Tok), scope As Scope) As Boolean
        Dim q = TSql.Tokenize("SELECT CASE WHEN")
        q.AddRange(toks)
        q.AddRange(TSql.Tokenize("THEN 1 ELSE 0 END"))
        Using c = Prepare(q, scope)
            Return TdsType.ToLong(Wrap(Function() c.ExecuteScalar())) = 1
        End Using
    End Function

    ''' <summary>Turns SQLite's errors into SQL Server's numbers.</summary>
    Private Shared Function Wrap(Of T)(f As Func(Of T)) As T
        Try
            Return f()
        Catch ex As SqliteException
            Throw MapError(ex)
        End Try
    End Function

    Public Shared Function MapError(ex As SqliteException) As TSqlError
        Dim m = ex.Message
        Dim msg = m
        Dim p = m.IndexOf("'"c)
        If p >= 0 Then msg = m.Substring(p + 1).TrimEnd("."c, "'"c)
        Dim mm = Regex.Match(m, "no such table: ([^'\s]+)")
        If mm.Success Then Return New TSqlError(208, "Invalid object name '" & mm.Groups(1).Value.Replace("main.", "") & "'.")
        mm = Regex.Match(m, "no such column: ([^'\s]+)")
        If mm.Success Then Return New TSqlError(207, "Invalid column name '" & mm.Groups(1).Value.Split("."c).Last() & "'.")
        mm = Regex.Match(m, "UNIQUE constraint failed: ([^'\s]+)")
        If mm.Success Then Return New TSqlError(2627, "Violation of PRIMARY KEY or UNIQUE KEY constraint. Cannot insert duplicate key in object '" & mm.Groups(1).Value & "'.", 14)
        mm = Regex.Match(m, "NOT NULL constraint failed: ([^'\s]+)")
        If mm.Success Then Return New TSqlError(515, "Cannot insert the value NULL into column '" & mm.Groups(1).Value & "'; column does not allow nulls. INSERT fails.")
        If m.Contains("FOREIGN KEY constraint failed") Then Return New TSqlError(547, "The statement conflicted with a FOREIGN KEY constraint.")
        If m.Contains("syntax error") Then Return New TSqlError(102, "Incorrect syntax: " & m, 15)
        If m.Contains("no such function") Then Return New TSqlError(195, m, 15)
        If m.Contains("already exists") Then Return New TSqlError(2714, "There is already an object named in the database: " & m)
        Return New TSqlError(50000, m)
    End Function

    Private Sub Attach(name As String)
        If _attached.Contains(name) Then Return
        If Not DbExists(DataDir, name) Then Throw New TSqlError(208, "Invalid object name '" & name & "'.")
        Using c = Conn.CreateCommand()
            c.CommandText = "ATTACH DATABASE @f AS [" & name & "]"
            c.Parameters.AddWithValue("@f", FileOf(name))
            c.ExecuteNonQuery()
        End Using
        _attached.Add(name)
    End Sub

    Private Sub ExecSql(toks As List(Of Tok), scope As Scope)
        Dim assign As List(Of String) = Nothing
        Dim work = toks
        If toks(0).IsW("SELECT") AndAlso toks.Count > 2 AndAlso toks(1).Kind = TK.Var AndAlso Not toks(1).Text.StartsWith("@@") AndAlso toks(2).IsS("=") Then
            ' SELECT @a = x, @b = y FROM ...: the values of the last row go to the variables
            assign = New List(Of String)
            work = New List(Of Tok) From {toks(0)}
            Dim depth = 0
            Dim itemStart = True
            Dim j = 1
            While j < toks.Count
                Dim t = toks(j)
                If depth = 0 AndAlso itemStart AndAlso t.Kind = TK.Var AndAlso j + 1 < toks.Count AndAlso toks(j + 1).IsS("=") Then
                    assign.Add(t.Text) : j += 2 : itemStart = False : Continue While
                End If
                itemStart = False
                If t.IsS("(") Then depth += 1
                If t.IsS(")") Then depth -= 1
                If depth = 0 AndAlso t.IsS(",") Then itemStart = True
                work.Add(t) : j += 1
            End While
        End If
        Dim isDml = toks(0).IsW("INSERT", "UPDATE", "DELETE")
        If toks(0).IsW("CREATE") AndAlso toks.Count > 3 AndAlso toks(1).IsW("TABLE") Then NoteIdentity(toks)
        ' what CAST(... AS bigint) items say, since SQLite's values do not tell int from bigint
        Dim hints As New List(Of String)
        If toks(0).IsW("SELECT") Then
            Dim fromAt = work.FindIndex(Function(x) x.IsW("FROM"))
            Dim depth = 0
            For j = 1 To work.Count - 1
                If work(j).IsS("(") Then depth += 1
                If work(j).IsS(")") Then depth -= 1
                If depth = 0 AndAlso work(j).IsW("FROM", "WHERE", "ORDER", "GROUP", "UNION") Then fromAt = j : Exit For
            Next
            If fromAt < 0 Then fromAt = work.Count
            For Each item In TSql.SplitCommas(work.GetRange(1, fromAt - 1))
                Dim big = False
                For j = 1 To item.Count - 1
                    If item(j).IsW("bigint") AndAlso item(j - 1).IsW("AS") Then big = True
                Next
                hints.Add(If(big OrElse item.Any(Function(x) x.IsW("COUNT_BIG")), "bigint", Nothing))
            Next
        End If
        Using c = Prepare(work, scope)
            Wrap(Function()
                     Using rd = c.ExecuteReader()
                         If rd.FieldCount > 0 Then
                             Dim rows As New List(Of Object())
                             While rd.Read()
                                 Dim row(rd.FieldCount - 1) As Object
                                 rd.GetValues(row)
                                 rows.Add(row)
                             End While
                             If assign IsNot Nothing Then
                                 If rows.Count > 0 Then
                                     Dim last = rows(rows.Count - 1)
                                     For n = 0 To Math.Min(assign.Count, last.Length) - 1
                                         If Not scope.Vars.ContainsKey(assign(n)) Then Throw New TSqlError(137, "Must declare the scalar variable """ & assign(n) & """.", 15)
                                         scope.Vars(assign(n)) = Coerce(last(n), scope.Types.GetValueOrDefault(assign(n)))
                                     Next
                                 End If
                             Else
                                 Sink.ResultSet(Describe(rd, rows, hints), rows)
                                 Sink.Done(rows.Count, &HC1)
                             End If
                             _rowcount = rows.Count
                         Else
                             _rowcount = Math.Max(0, rd.RecordsAffected)
                             If isDml Then Sink.Done(_rowcount, If(toks(0).IsW("INSERT"), &HC3, If(toks(0).IsW("DELETE"), &HC4, &HC5)))
                         End If
                     End Using
                     Return 0
                 End Function)
        End Using
    End Sub

    ''' <summary>Keeps the declared type of a CREATE TABLE's IDENTITY column.</summary>
    Private Sub NoteIdentity(toks As List(Of Tok))
        Dim open = toks.FindIndex(Function(x) x.IsS("("))
        If open < 0 Then Return
        Dim table = toks(open - 1).Name
        For Each d In TSql.SplitCommas(toks.GetRange(open + 1, TSql.CloseOf(toks, open) - open - 1))
            Dim idAt = d.FindIndex(Function(x) x.IsW("IDENTITY"))
            If idAt < 2 Then Continue For
            Using c = Conn.CreateCommand()
                c.CommandText = "INSERT OR REPLACE INTO __identity (TableName, ColumnName, TypeName) VALUES (@t, @c, @y)"
                c.Parameters.AddWithValue("@t", table)
                c.Parameters.AddWithValue("@c", d(0).Name)
                c.Parameters.AddWithValue("@y", d(1).Name)
                c.ExecuteNonQuery()
            End Using
        Next
    End Sub

    ''' <summary>The TDS columns of a result: declared types where SQLite knows them, else what
    ''' the values are. NOT NULL columns get SQL Server's fixed-length types.</summary>
    Private Function Describe(rd As SqliteDataReader, rows As List(Of Object()), hints As List(Of String)) As List(Of ColumnInfo)
        Dim schema As DataTable = Nothing
        Try : schema = rd.GetSchemaTable() : Catch : End Try
        Dim cols As New List(Of ColumnInfo)
        Dim tableTypes As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)
        For i = 0 To rd.FieldCount - 1
            Dim name = rd.GetName(i)
            If Not PlainName.IsMatch(name) Then name = ""
            Dim decl As String = ""
            Dim allowNull = True
            If schema IsNot Nothing AndAlso i < schema.Rows.Count Then
                Dim sr = schema.Rows(i)
                If Not IsDBNull(sr("BaseColumnName")) AndAlso Not IsDBNull(sr("BaseTableName")) Then
                    ' the type as the table declares it, with its length, precision and scale
                    Dim key = If(IsDBNull(sr("BaseCatalogName")), "main", CStr(sr("BaseCatalogName"))) & "." & CStr(sr("BaseTableName"))
                    If Not tableTypes.ContainsKey(key) Then
                        Dim types As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                        Using c = Conn.CreateCommand()
                            c.CommandText = "PRAGMA [" & key.Split("."c)(0) & "].table_info([" & CStr(sr("BaseTableName")) & "])"
                            Using tr = c.ExecuteReader()
                                While tr.Read()
                                    types(tr.GetString(1)) = tr.GetString(2)
                                End While
                            End Using
                        End Using
                        tableTypes(key) = types
                    End If
                    decl = tableTypes(key).GetValueOrDefault(CStr(sr("BaseColumnName")), "")
                    If decl = "INTEGER" Then
                        Using c = Conn.CreateCommand()
                            c.CommandText = "SELECT TypeName FROM [" & key.Split("."c)(0) & "].__identity WHERE TableName = @t AND ColumnName = @c"
                            c.Parameters.AddWithValue("@t", CStr(sr("BaseTableName")))
                            c.Parameters.AddWithValue("@c", CStr(sr("BaseColumnName")))
                            decl = If(TryCast(c.ExecuteScalar(), String), decl)
                        End Using
                    End If
                End If
                If Not IsDBNull(sr("AllowDBNull")) Then allowNull = CBool(sr("AllowDBNull"))
            End If
            Dim values = rows.Select(Function(r) r(i)).Where(Function(v) v IsNot Nothing AndAlso Not TypeOf v Is DBNull).ToList()
            Dim anyNull = values.Count < rows.Count
            Dim nullable = allowNull OrElse anyNull OrElse decl = ""
            If decl = "" AndAlso hints.Count = rd.FieldCount AndAlso hints(i) IsNot Nothing Then decl = hints(i)
            cols.Add(New ColumnInfo With {.Name = name, .Nullable = nullable, .Type = TypeFor(decl, values, nullable)})
        Next
        Return cols
    End Function

    Private Shared Function TypeFor(decl As String, values As List(Of Object), nullable As Boolean) As TdsType
        Dim d = decl.ToLowerInvariant().Trim()
        Dim args As String = ""
        Dim p = d.IndexOf("("c)
        If p >= 0 Then args = d.Substring(p + 1).TrimEnd(")"c) : d = d.Substring(0, p).Trim()
        Dim maxText = values.OfType(Of String)().Select(Function(s) s.Length).DefaultIfEmpty(0).Max()
        Dim maxBin = values.OfType(Of Byte())().Select(Function(b) b.Length).DefaultIfEmpty(0).Max()
        Select Case d
            Case "int", "integer" : Return If(nullable, New TdsType(&H26, 4), New TdsType(&H38, 4))
            Case "bigint" : Return If(nullable, New TdsType(&H26, 8), New TdsType(&H7F, 8))
            Case "smallint" : Return If(nullable, New TdsType(&H26, 2), New TdsType(&H34, 2))
            Case "tinyint" : Return If(nullable, New TdsType(&H26, 1), New TdsType(&H30, 1))
            Case "bit" : Return If(nullable, New TdsType(&H68, 1), New TdsType(&H32, 1))
            Case "datetime", "datetime2", "smalldatetime", "date" : Return If(nullable, New TdsType(&H6F, 8), New TdsType(&H3D, 8))
            Case "float", "real", "double" : Return If(nullable, New TdsType(&H6D, 8), New TdsType(&H3E, 8))
            Case "decimal", "numeric", "money", "smallmoney"
                ' Precision is always reported as 38, whatever the column declares; SQL Server
                ' reports the declared precision.
                Dim t As New TdsType(&H6A, 17) With {.Precision = 38, .Scale = 0}
                If d.Contains("money") Then t.Scale = 4
                Dim ps = args.Split(","c)
                If ps.Length > 1 Then t.Scale = CByte(Integer.Parse(ps(1).Trim()))
                Return t
            Case "uniqueidentifier" : Return New TdsType(&H24, 16)
            Case "char", "varchar", "nchar", "nvarchar", "text", "ntext", "sysname", "xml"
                Return New TdsType(&HE7, If(args = "-1" OrElse d.Contains("text") OrElse d = "xml" OrElse maxText > 4000, &HFFFF, 8000))
            Case "binary", "varbinary", "image", "blob"
                Return New TdsType(&HA5, If(args = "-1" OrElse d = "image" OrElse d = "blob" OrElse maxBin > 8000, &HFFFF, 8000))
        End Select
        ' no declared type: what the values are
        If values.Count = 0 Then Return New TdsType(&H26, 4)
        If values.All(Function(v) TypeOf v Is Long) Then
            Dim big = values.Any(Function(v) DirectCast(v, Long) > Integer.MaxValue OrElse DirectCast(v, Long) < Integer.MinValue)
            Return New TdsType(&H26, If(big, 8, 4))
        End If
        If values.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Double) Then Return New TdsType(&H6D, 8)
        If values.All(Function(v) TypeOf v Is String AndAlso CanonicalDate.IsMatch(DirectCast(v, String))) Then Return New TdsType(&H6F, 8)
        If values.All(Function(v) TypeOf v Is Byte()) Then Return New TdsType(&HA5, If(maxBin > 8000, &HFFFF, 8000))
        Return New TdsType(&HE7, If(maxText > 4000, &HFFFF, 8000))
    End Function

    ' ------------------------------------------------------------ transactions and databases

    Public Sub BeginTran()
        ' A nested BEGIN TRAN is ignored here, so the first COMMIT ends the whole transaction. SQL
        ' Server counts nesting in @@TRANCOUNT and commits only at the outermost COMMIT.
        If InTran Then Return
        Run("BEGIN IMMEDIATE")
        InTran = True
        TranId = Threading.Interlocked.Increment(_tranCounter)
        Sink.TranChanged(8, TranId)
    End Sub

    Public Sub CommitTran()
        If Not InTran Then Throw New TSqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        Run("COMMIT")
        InTran = False
        Sink.TranChanged(9, TranId)
    End Sub

    Public Sub RollbackTran()
        If Not InTran Then Throw New TSqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        Run("ROLLBACK")
        InTran = False
        Sink.TranChanged(10, TranId)
    End Sub

    Public Sub UseDb(name As String)
        If String.Equals(name, Db, StringComparison.OrdinalIgnoreCase) Then Return
        If Not DbExists(DataDir, name) Then Throw New TSqlError(911, "Database '" & name & "' does not exist. Make sure that the name is entered correctly.")
        Dim old = Db
        ' Close rolls back any open transaction, unlike SQL Server, where USE leaves the
        ' transaction open.
        Close()
        Open(name)
        Sink.DbChanged(old, name)
    End Sub

    ' ------------------------------------------------------------ stored procedures

    ''' <summary>CREATE [OR ALTER] PROCEDURE name params AS body: kept in __procedures as T-SQL text.</summary>
    Private Sub CreateProc(t As List(Of Tok))
        Dim i = 1
        If t(i).IsW("OR") Then i += 2
        i += 1 ' PROC / PROCEDURE
        Dim name = t(i).Name
        While i + 2 < t.Count AndAlso t(i + 1).IsS(".")
            i += 2 : name = t(i).Name
        End While
        i += 1
        Dim asAt = i
        Dim depth = 0
        While asAt < t.Count AndAlso Not (depth = 0 AndAlso t(asAt).IsW("AS"))
            If t(asAt).IsS("(") Then depth += 1
            If t(asAt).IsS(")") Then depth -= 1
            asAt += 1
        End While
        Dim ps = t.GetRange(i, asAt - i)
        Dim w = ps.FindIndex(Function(x) x.IsW("WITH"))
        If w >= 0 Then ps = ps.GetRange(0, w)
        If ps.Count > 0 AndAlso ps(0).IsS("(") AndAlso ps(ps.Count - 1).IsS(")") Then ps = ps.GetRange(1, ps.Count - 2)
        Dim body = If(asAt + 1 < t.Count, t.GetRange(asAt + 1, t.Count - asAt - 1), New List(Of Tok))
        Using c = Conn.CreateCommand()
            ' INSERT OR REPLACE lets a plain CREATE PROCEDURE overwrite an existing procedure,
            ' where SQL Server raises error 2714. Any schema prefix was dropped above, so
            ' same-named procedures in different schemas overwrite each other.
            c.CommandText = "INSERT OR REPLACE INTO __procedures (Name, Params, Body) VALUES (@n, @p, @b)"
            c.Parameters.AddWithValue("@n", name)
            c.Parameters.AddWithValue("@p", TSql.Join(ps))
            c.Parameters.AddWithValue("@b", TSql.Join(body))
            c.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>EXEC [@r =] proc [@p =] value [OUTPUT], ... inside a batch.</summary>
    Private Sub ExecProcStmt(t As List(Of Tok), scope As Scope)
        If t.Count > 0 AndAlso t(0).IsS("(") Then
            ' EXEC (@sql): dynamic SQL runs in a scope of its own
            RunBatch(TdsType.ToStr(Eval(t, scope)))
            Return
        End If
        Dim j = 0
        Dim retVar As String = Nothing
        If t.Count > 1 AndAlso t(0).Kind = TK.Var AndAlso t(1).IsS("=") Then retVar = t(0).Text : j = 2
        Dim name = t(j).Name
        While j + 2 < t.Count AndAlso t(j + 1).IsS(".")
            j += 2 : name = t(j).Name
        End While
        j += 1
        Dim args As New List(Of ProcArg)
        For Each a In TSql.SplitCommas(t.GetRange(j, t.Count - j))
            Dim pa As New ProcArg
            If a.Count > 1 AndAlso a(0).Kind = TK.Var AndAlso a(1).IsS("=") Then pa.Name = a(0).Text : a = a.GetRange(2, a.Count - 2)
            If a.Count > 0 AndAlso a(a.Count - 1).IsW("OUTPUT", "OUT") Then pa.IsOutput = True : a = a.GetRange(0, a.Count - 1)
            If a.Count = 1 AndAlso a(0).Kind = TK.Var Then pa.VarName = a(0).Text
            pa.Value = If(a.Count = 1 AndAlso a(0).Kind = TK.Word AndAlso Not a(0).IsW("NULL"), a(0).Text, Eval(a, scope))
            args.Add(pa)
        Next
        Dim outputs As Dictionary(Of String, Object) = Nothing
        Dim status = CallProc(name, args, outputs)
        For Each pa In args
            If pa.IsOutput AndAlso pa.VarName IsNot Nothing AndAlso outputs.ContainsKey(pa.Name) Then scope.Vars(pa.VarName) = outputs(pa.Name)
        Next
        If retVar IsNot Nothing Then scope.Vars(retVar) = CLng(status)
    End Sub

    ''' <summary>Runs a stored procedure; fills <paramref name="outputs"/> with its OUTPUT
    ''' parameters by name and gives back its return status. Arguments without a name are
    ''' matched by position and get their name here.</summary>
    Public Function CallProc(name As String, args As List(Of ProcArg), ByRef outputs As Dictionary(Of String, Object)) As Integer
        outputs = New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Select Case name.ToLowerInvariant()
            Case "sp_getapplock", "sp_releaseapplock"
                ' one process, one writer: the lock is always granted
                Return 0
            Case "sp_executesql"
                Dim sc As New Scope
                ' The parameter definition in the second argument is skipped, so values keep the
                ' types they were passed with instead of being converted to the declared types as
                ' in SQL Server. Arguments without a name are dropped.
                For Each a In args.Skip(2)
                    If a.Name IsNot Nothing Then sc.Vars(a.Name) = a.Value
                Next
                RunBatch(TdsType.ToStr(args(0).Value), sc)
                Return 0
        End Select
        Dim params As String, body As String
        Using c = Conn.CreateCommand()
            c.CommandText = "SELECT Params, Body FROM __procedures WHERE Name = @n"
            c.Parameters.AddWithValue("@n", name)
            Using rd = c.ExecuteReader()
                If Not rd.Read() Then Throw New TSqlError(2812, "Could not find stored procedure '" & name & "'.")
                params = rd.GetString(0) : body = rd.GetString(1)
            End Using
        End Using
        Dim scope As New Scope
        Dim declared = TSql.SplitCommas(TSql.Tokenize(params)).Where(Function(p) p.Count > 0).ToList()
        Dim outNames As New List(Of String)
        For n = 0 To declared.Count - 1
            Dim p = declared(n)
            Dim pname = p(0).Text
            Dim eq = p.FindIndex(Function(x) x.IsS("="))
            Dim isOut = p.Any(Function(x) x.IsW("OUTPUT", "OUT"))
            Dim typeEnd = If(eq >= 0, eq, p.FindIndex(Function(x) x.IsW("OUTPUT", "OUT", "READONLY")))
            If typeEnd < 0 Then typeEnd = p.Count
            Dim k = 1
            If k < p.Count AndAlso p(k).IsW("AS") Then k += 1
            scope.Types(pname) = TSql.Join(p.GetRange(k, typeEnd - k))
            Dim arg = args.FirstOrDefault(Function(a) String.Equals(a.Name, pname, StringComparison.OrdinalIgnoreCase))
            If arg Is Nothing AndAlso n < args.Count AndAlso args(n).Name Is Nothing Then arg = args(n) : arg.Name = pname
            If arg IsNot Nothing Then
                scope.Vars(pname) = Coerce(arg.Value, scope.Types(pname))
            ElseIf eq >= 0 Then
                Dim defToks = p.GetRange(eq + 1, p.Count - eq - 1).Where(Function(x) Not x.IsW("OUTPUT", "OUT", "READONLY")).ToList()
                scope.Vars(pname) = Coerce(Eval(defToks, New Scope), scope.Types(pname))
            ElseIf isOut Then
                scope.Vars(pname) = DBNull.Value
            Else
                Throw New TSqlError(201, "Procedure or function '" & name & "' expects parameter '" & pname & "', which was not supplied.")
            End If
            If isOut Then outNames.Add(pname)
        Next
        For Each a In args
            If a.Name IsNot Nothing AndAlso Not scope.Vars.ContainsKey(a.Name) Then
                Throw New TSqlError(8145, a.Name & " is not a parameter for procedure " & name & ".")
            End If
        Next
        ProcDepth += 1
        Try
            RunBatch(body, scope)
        Finally
            ProcDepth -= 1
        End Try
        For Each o In outNames
            outputs(o) = scope.Vars(o)
        Next
        Return scope.ReturnValue
    End Function
End Class
