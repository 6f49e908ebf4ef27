' A stand-in for Microsoft SQL Server, for running here: one client connection - PRELOGIN, LOGIN7,
' SQL batches, RPC (sp_executesql and procedures by name), transaction requests and attention.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' Serves one client connection over TDS, answering each request in full before it reads the next,
''' and forwards the SQL to the engine through the result-sink callbacks. It covers only part of SQL
''' Server's protocol. Requests it does not handle get error 50000. It checks one fixed login and
''' reports fixed server values.
''' </summary>
Public Class Settings
    Public Port As Integer
    Public DataDir As String
    Public User As String
    Public Password As String
    Public Verbose As Boolean
End Class

Public Class TdsSession
    Implements IResultSink

    Private Const ServerName As String = "SQLSTANDIN"
    Private ReadOnly _client As TcpClient
    Private ReadOnly _tds As TdsStream
    Private ReadOnly _settings As Settings
    Private _engine As Engine
    Private _loginDb As String
    Private _w As TdsWriter
    Private _inRpc As Boolean
    Private _pendTok As Integer
    Private _pendStatus As Integer
    Private _pendCount As Long
    Private _pendCmd As Integer

    Public Sub New(client As TcpClient, settings As Settings)
        _client = client
        _settings = settings
        _tds = New TdsStream(client.GetStream())
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Byte, status As Byte
                Dim data = _tds.ReadMessage(type, status)
                If data Is Nothing Then Exit Do
                _w = New TdsWriter
                _pendTok = 0
                ' On the reset-connection flag this reopens the engine only when a transaction is
                ' open or the database is not the login database; SQL Server's reset also restores
                ' the session's SET options and other session state.
                If (status And 8) <> 0 AndAlso _engine IsNot Nothing Then ResetConnection()
                Select Case type
                    Case &H12 : PreLogin()
                    Case &H10
                        If Not Login(data) Then Exit Do
                    Case &H1 : Batch(data)
                    Case &H3 : Rpc(data)
                    Case &HE : TransMgr(data)
                    ' The attention is acknowledged but nothing is cancelled, since each request
                    ' has already been answered in full by the time the next message is read.
                    Case &H6 : WriteDone(&HFD, &H20, 0) : Send()
                    Case Else
                        ' Other request types, such as bulk load, fail here with error 50000,
                        ' while SQL Server accepts them.
                        WriteError(New TSqlError(50000, "request type " & type & " is not supported by this stand-in"))
                        WriteDone(&HFD, 2, 0) : Send()
                End Select
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine("session ended: " & ex.ToString())
        Finally
            If _engine IsNot Nothing Then _engine.Close()
            _client.Close()
        End Try
    End Sub

    Private Sub Send()
        _tds.WriteMessage(4, _w.ToArray())
    End Sub

    Private Sub ResetConnection()
        If _engine.InTran Then _engine.Close() : _engine.Open(_loginDb)
        If Not String.Equals(_engine.Db, _loginDb, StringComparison.OrdinalIgnoreCase) Then _engine.Close() : _engine.Open(_loginDb)
    End Sub

    ' ------------------------------------------------------------ login

    Private Sub PreLogin()
        ' VERSION 15.0.2000, ENCRYPTION NOT_SUP (the client then logs in in plain text), INSTOPT, THREADID, MARS off
        Dim opts As New List(Of KeyValuePair(Of Byte, Byte())) From {
            New KeyValuePair(Of Byte, Byte())(0, New Byte() {15, 0, 7, &HD0, 0, 0}),
            New KeyValuePair(Of Byte, Byte())(1, New Byte() {2}),
            New KeyValuePair(Of Byte, Byte())(2, New Byte() {0}),
            New KeyValuePair(Of Byte, Byte())(3, New Byte() {}),
            New KeyValuePair(Of Byte, Byte())(4, New Byte() {0})}
        ' The version is fixed and encryption is reported as not supported, so the login travels
        ' unencrypted; SQL Server can offer TLS.
        Dim offset = opts.Count * 5 + 1
        For Each o In opts
            _w.U8(o.Key) : _w.U8(offset >> 8) : _w.U8(offset) : _w.U8(o.Value.Length >> 8) : _w.U8(o.Value.Length)
            offset += o.Value.Length
        Next
        _w.U8(&HFF)
        For Each o In opts
            _w.Bytes(o.Value)
        Next
        Send()
    End Sub

    Private Function Login(d As Byte()) As Boolean
        Dim str = Function(at As Integer) As String
                      Dim off = BitConverter.ToUInt16(d, at)
                      Dim len = BitConverter.ToUInt16(d, at + 2)
                      Return Encoding.Unicode.GetString(d, off, len * 2)
                  End Function
        Dim user = str(40)
        Dim pwOff = BitConverter.ToUInt16(d, 44)
        Dim pwLen = BitConverter.ToUInt16(d, 46) * 2
        Dim pw(pwLen - 1) As Byte
        For i = 0 To pwLen - 1
            Dim b = d(pwOff + i) Xor &HA5
            pw(i) = CByte(((b << 4) Or (b >> 4)) And &HFF)
        Next
        Dim password = Encoding.Unicode.GetString(pw)
        Dim db = str(68)
        ' With no database named, this uses master, and master must exist as a file in the data
        ' folder; SQL Server uses the login's default database.
        If db = "" Then db = "master"
        ' Exactly one login exists, the configured user and password, and the user name is
        ' compared without case; SQL Server checks its own logins.
        If Not (String.Equals(user, _settings.User, StringComparison.OrdinalIgnoreCase) AndAlso password = _settings.Password) Then
            WriteError(New TSqlError(18456, "Login failed for user '" & user & "'.", 14))
            WriteDone(&HFD, 2, 0) : Send()
            Return False
        End If
        If Not Engine.DbExists(_settings.DataDir, db) Then
            WriteError(New TSqlError(4060, "Cannot open database """ & db & """ requested by the login. The login failed.", 11))
            WriteError(New TSqlError(18456, "Login failed for user '" & user & "'.", 14))
            WriteDone(&HFD, 2, 0) : Send()
            Return False
        End If
        _engine = New Engine(_settings.DataDir, Me)
        _engine.Open(db)
        _loginDb = _engine.Db
        EnvString(1, db, "master")
        WriteInfo(5701, "Changed database context to '" & db & "'.", 0)
        EnvString(2, "us_english", "")
        WriteInfo(5703, "Changed language setting to us_english.", 0)
        _w.LengthToken(&HE3, Sub(x)
                                 x.U8(7) : x.U8(5) : x.Bytes(TdsType.DefaultCollation) : x.U8(0)
                             End Sub)
        _w.LengthToken(&HAD, Sub(x)
                                 x.U8(1)
                                 x.Bytes(New Byte() {&H74, 0, 0, 4})
                                 x.BVarChar("Microsoft SQL Server")
                                 x.Bytes(New Byte() {15, 0, 7, &HD0})
                             End Sub)
        ' The packet size is always reported as 4096, whatever size the client asked for.
        EnvString(4, "4096", "4096")
        WriteDone(&HFD, 0, 0)
        Send()
        If _settings.Verbose Then Console.WriteLine("login " & user & " to " & db)
        Return True
    End Function

    ' ------------------------------------------------------------ requests

    Private Shared Function SkipHeaders(d As Byte()) As Integer
        If d.Length >= 4 Then
            Dim total = BitConverter.ToInt32(d, 0)
            If total >= 4 AndAlso total <= d.Length Then Return total
        End If
        Return 0
    End Function

    Private Sub Batch(d As Byte())
        Dim at = SkipHeaders(d)
        Dim sql = Encoding.Unicode.GetString(d, at, d.Length - at)
        If _settings.Verbose Then Console.WriteLine("batch: " & sql)
        _inRpc = False
        Try
            _engine.RunBatch(sql)
            If _pendTok <> 0 Then FlushPending(True) Else WriteDone(&HFD, 0, 0)
        Catch ex As Exception
            FlushPending(False)
            WriteError(AsTSql(ex))
            WriteDone(&HFD, 2, 0)
        End Try
        Send()
    End Sub

    Private Shared Function AsTSql(ex As Exception) As TSqlError
        If TypeOf ex Is TSqlError Then Return DirectCast(ex, TSqlError)
        If TypeOf ex Is Microsoft.Data.Sqlite.SqliteException Then Return Engine.MapError(DirectCast(ex, Microsoft.Data.Sqlite.SqliteException))
        Return New TSqlError(50000, ex.Message)
    End Function

    Private Class RpcParam
        Public Name As String
        Public IsOutput As Boolean
        Public Type As TdsType
        Public Value As Object
    End Class

    Private Sub Rpc(d As Byte())
        Dim r As New BinaryReader(New MemoryStream(d))
        r.BaseStream.Position = SkipHeaders(d)
        _inRpc = True
        Try
            While r.BaseStream.Position < d.Length
                Dim nameLen As Integer = r.ReadUInt16()
                Dim name As String
                If nameLen = &HFFFF Then
                    Dim id As Integer = r.ReadUInt16()
                    ' Only procedure id 10 (sp_executesql) is accepted; SQL Server also takes the
                    ' other special procedures, such as sp_prepexec.
                    If id <> 10 Then Throw New TSqlError(50000, "RPC procedure id " & id & " is not supported by this stand-in")
                    name = "sp_executesql"
                Else
                    name = Encoding.Unicode.GetString(r.ReadBytes(nameLen * 2))
                End If
                r.ReadUInt16() ' option flags
                Dim ps As New List(Of RpcParam)
                While r.BaseStream.Position < d.Length
                    Dim nx = d(CInt(r.BaseStream.Position))
                    If nx = &H80 OrElse nx = &HFF Then r.ReadByte() : Exit While
                    Dim pn = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
                    Dim st = r.ReadByte()
                    Dim ti = TdsType.Read(r)
                    ps.Add(New RpcParam With {.Name = pn, .IsOutput = (st And 1) <> 0, .Type = ti, .Value = ti.ReadValue(r)})
                End While
                If _settings.Verbose Then Console.WriteLine("rpc " & name & ": " & String.Join(", ", ps.Select(Function(p) p.Name & "=" & TdsType.ToStr(p.Value))))
                RunRpc(name, ps)
            End While
        Catch ex As Exception
            FlushPending(False)
            WriteError(AsTSql(ex))
            WriteDone(&HFE, 2, 0)
        End Try
        Send()
    End Sub

    Private Sub RunRpc(name As String, ps As List(Of RpcParam))
        Dim status As Integer
        Dim outputs As Dictionary(Of String, Object)
        If name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            Dim scope As New Scope
            If ps.Count > 1 AndAlso ps(1).Value IsNot Nothing AndAlso Not TypeOf ps(1).Value Is DBNull Then
                For Each decl In TSql.SplitCommas(TSql.Tokenize(TdsType.ToStr(ps(1).Value)))
                    If decl.Count > 1 AndAlso decl(0).Kind = TK.Var Then
                        scope.Types(decl(0).Text) = TSql.Join(decl.GetRange(1, decl.Count - 1).Where(Function(x) Not x.IsW("OUTPUT", "OUT")))
                    End If
                Next
            End If
            For Each p In ps.Skip(2)
                scope.Vars(p.Name) = p.Value
            Next
            _engine.RunBatch(TdsType.ToStr(ps(0).Value), scope)
            outputs = scope.Vars
            status = 0
        Else
            Dim args = ps.Select(Function(p) New ProcArg With {
                .Name = If(p.Name = "", Nothing, If(p.Name.StartsWith("@"), p.Name, "@" & p.Name)),
                .Value = p.Value, .IsOutput = p.IsOutput}).ToList()
            status = _engine.CallProc(name, args, outputs)
            For n = 0 To ps.Count - 1
                If ps(n).Name = "" Then ps(n).Name = args(n).Name
            Next
        End If
        FlushPending(False)
        _w.U8(&H79) : _w.I32(status)
        Dim ordinal = 0
        For Each p In ps
            If p.IsOutput Then
                Dim key = If(p.Name.StartsWith("@"), p.Name, "@" & p.Name)
                Dim v As Object = If(outputs.ContainsKey(key), outputs(key), DBNull.Value)
                _w.U8(&HAC) : _w.U16(ordinal) : _w.BVarChar(p.Name) : _w.U8(1) : _w.I32(0) : _w.U16(0)
                p.Type.Write(_w)
                p.Type.WriteValue(_w, ForType(v, p.Type))
            End If
            ordinal += 1
        Next
        WriteDone(&HFE, 0, 0)
    End Sub

    ''' <summary>A value as the parameter's type takes it (dates kept as text come back as dates).</summary>
    Private Shared Function ForType(v As Object, t As TdsType) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
        Select Case t.Id
            Case &H6F, &H3D, &H3A, &H28, &H2A : Return TdsType.ToDate(v)
            Case &HE7, &HEF, &HA7, &HAF : Return TdsType.ToStr(v)
        End Select
        Return v
    End Function

    Private Sub TransMgr(d As Byte())
        Dim at = SkipHeaders(d)
        Dim req = BitConverter.ToUInt16(d, at)
        Try
            Select Case req
                Case 5 : _engine.BeginTran()
                Case 7 : _engine.CommitTran()
                Case 8 : _engine.RollbackTran()
                ' Only begin, commit and rollback are served; SQL Server also handles requests
                ' such as save transaction.
                Case Else : Throw New TSqlError(50000, "transaction request " & req & " is not supported by this stand-in")
            End Select
            WriteDone(&HFD, 0, 0)
        Catch ex As Exception
            WriteError(AsTSql(ex))
            WriteDone(&HFD, 2, 0)
        End Try
        Send()
    End Sub

    ' ------------------------------------------------------------ tokens

    Private Sub FlushPending(final As Boolean)
        If _pendTok = 0 Then Return
        Dim tok = _pendTok
        _pendTok = 0
        WriteDone(tok, _pendStatus Or If(final, 0, 1), _pendCount, _pendCmd)
    End Sub

    Private Sub WriteDone(token As Integer, status As Integer, count As Long, Optional curCmd As Integer = 0)
        _w.U8(token) : _w.U16(status) : _w.U16(curCmd) : _w.I64(count)
    End Sub

    Private Sub WriteError(e As TSqlError)
        _w.LengthToken(&HAA, Sub(x)
                                 x.I32(e.Number) : x.U8(1) : x.U8(e.Cls) : x.UsVarChar(e.Message)
                                 ' The procedure name is always empty and the line number always
                                 ' 1, where SQL Server reports where the error arose.
                                 x.BVarChar(ServerName) : x.BVarChar("") : x.I32(1)
                             End Sub)
        If _settings.Verbose Then Console.WriteLine("error " & e.Number & ": " & e.Message & If(_engine IsNot Nothing, " [sqlite: " & _engine.LastSql & "]", ""))
    End Sub

    Private Sub WriteInfo(number As Integer, msg As String, cls As Integer)
        _w.LengthToken(&HAB, Sub(x)
                                 x.I32(number) : x.U8(1) : x.U8(cls) : x.UsVarChar(msg)
                                 x.BVarChar(ServerName) : x.BVarChar("") : x.I32(1)
                             End Sub)
    End Sub

    Private Sub EnvString(type As Integer, newValue As String, oldValue As String)
        _w.LengthToken(&HE3, Sub(x)
                                 x.U8(type) : x.BVarChar(newValue) : x.BVarChar(oldValue)
                             End Sub)
    End Sub

    Public Sub ResultSet(cols As List(Of ColumnInfo), rows As List(Of Object())) Implements IResultSink.ResultSet
        FlushPending(False)
        _w.U8(&H81) : _w.U16(cols.Count)
        For Each c In cols
            _w.I32(0) : _w.U16(If(c.Nullable, 1, 0) Or 8)
            c.Type.Write(_w)
            _w.BVarChar(c.Name)
        Next
        For Each row In rows
            _w.U8(&HD1)
            For i = 0 To cols.Count - 1
                cols(i).Type.WriteValue(_w, row(i))
            Next
        Next
    End Sub

    Public Sub Done(count As Long, curCmd As Integer) Implements IResultSink.Done
        FlushPending(False)
        _pendTok = If(_inRpc OrElse _engine.ProcDepth > 0, &HFF, &HFD)
        _pendStatus = &H10
        _pendCmd = curCmd
        _pendCount = count
    End Sub

    Public Sub TranChanged(kind As Integer, descriptor As Long) Implements IResultSink.TranChanged
        FlushPending(False)
        _w.LengthToken(&HE3, Sub(x)
                                 x.U8(kind)
                                 If kind = 8 Then
                                     x.U8(8) : x.I64(descriptor) : x.U8(0)
                                 Else
                                     x.U8(0) : x.U8(8) : x.I64(descriptor)
                                 End If
                             End Sub)
    End Sub

    Public Sub DbChanged(oldDb As String, newDb As String) Implements IResultSink.DbChanged
        FlushPending(False)
        EnvString(1, newDb, oldDb)
        WriteInfo(5701, "Changed database context to '" & newDb & "'.", 0)
    End Sub
End Class
