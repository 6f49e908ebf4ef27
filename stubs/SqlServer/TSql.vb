' A stand-in for Microsoft SQL Server, for running here: reads the T-SQL the program sends (tokens,
' statements, the few control-of-flow forms it uses) and rewrites each statement for SQLite.
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Tokenizes T-SQL, splits a batch into statements and control-of-flow forms, and rewrites each
''' plain statement into SQLite's dialect. Where SQL Server would run a statement itself, several
''' statements are ignored or given fixed results here, and some rewrites change how values behave.
''' </summary>
Public Enum TK
    Word
    Ident
    Str
    Num
    Var
    Sym
End Enum

Public Class Tok
    Public Kind As TK
    Public Text As String
    Public Pre As String = " "

    Public Sub New(kind As TK, text As String, Optional pre As String = " ")
        Me.Kind = kind : Me.Text = text : Me.Pre = pre
    End Sub
    Public Function IsW(ParamArray words As String()) As Boolean
        If Kind <> TK.Word Then Return False
        For Each w In words
            If String.Equals(Text, w, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function
    Public Function IsS(s As String) As Boolean
        Return Kind = TK.Sym AndAlso Text = s
    End Function
    ''' <summary>The name without brackets or quotes.</summary>
    Public ReadOnly Property Name As String
        Get
            If Kind = TK.Ident Then Return Text.Substring(1, Text.Length - 2)
            Return Text
        End Get
    End Property
    ''' <summary>A string literal's value.</summary>
    Public ReadOnly Property StrValue As String
        Get
            Return Text.Substring(1, Text.Length - 2).Replace("''", "'")
        End Get
    End Property
    Public ReadOnly Property IsName As Boolean
        Get
            Return Kind = TK.Word OrElse Kind = TK.Ident
        End Get
    End Property
End Class

''' <summary>A T-SQL error as SQL Server numbers it.</summary>
Public Class TSqlError
    Inherits Exception
    Public Number As Integer
    Public Cls As Byte = 16
    Public Sub New(number As Integer, message As String, Optional cls As Byte = 16)
        MyBase.New(message)
        Me.Number = number : Me.Cls = cls
    End Sub
End Class

Public Class Stmt
    Public Kind As String          ' sql if while block break continue return declare set exec tran use noop createproc dropproc
    Public Toks As List(Of Tok)    ' the statement, condition or expression
    Public A As Stmt
    Public B As Stmt
    Public Body As List(Of Stmt)
    Public Name As String
End Class

Public Module TSql
    Private ReadOnly StmtWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "INSERT", "UPDATE", "DELETE", "DECLARE", "SET", "IF", "ELSE", "WHILE", "BEGIN", "END", "EXEC", "EXECUTE",
        "RETURN", "BREAK", "CONTINUE", "PRINT", "USE", "CREATE", "DROP", "ALTER", "COMMIT", "ROLLBACK", "TRUNCATE"}

    Public Function Tokenize(sql As String) As List(Of Tok)
        Dim r As New List(Of Tok)
        Dim i = 0
        Dim n = sql.Length
        Dim pre As New StringBuilder
        While i < n
            Dim c = sql(i)
            If Char.IsWhiteSpace(c) Then
                pre.Append(c) : i += 1 : Continue While
            End If
            If c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
                While i < n AndAlso sql(i) <> vbLf(0) : i += 1 : End While
                pre.Append(" ") : Continue While
            End If
            If c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                Dim e = sql.IndexOf("*/", i + 2, StringComparison.Ordinal)
                i = If(e < 0, n, e + 2)
                pre.Append(" ") : Continue While
            End If
            Dim start = i
            Dim kind As TK
            Dim text As String
            If c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                Dim s = i
                i += 1
                Do
                    If i >= n Then Throw New TSqlError(105, "Unclosed quotation mark after the character string '" & sql.Substring(s + 1) & "'.", 15)
                    If sql(i) = "'"c Then
                        If i + 1 < n AndAlso sql(i + 1) = "'"c Then i += 2 : Continue Do
                        i += 1 : Exit Do
                    End If
                    i += 1
                Loop
                kind = TK.Str : text = sql.Substring(s, i - s)
            ElseIf c = "["c Then
                Dim e = sql.IndexOf("]"c, i)
                ' An unclosed bracket runs to the end of the text instead of raising an error as
                ' SQL Server does.
                If e < 0 Then e = n - 1
                i = e + 1 : kind = TK.Ident : text = sql.Substring(start, i - start)
            ElseIf c = """"c Then
                ' Double quotes always delimit an identifier here; in SQL Server this holds only
                ' while QUOTED_IDENTIFIER is ON.
                Dim e = sql.IndexOf(""""c, i + 1)
                If e < 0 Then e = n - 1
                i = e + 1 : kind = TK.Ident : text = "[" & sql.Substring(start + 1, i - start - 2) & "]"
            ElseIf c = "@"c Then
                i += 1
                If i < n AndAlso sql(i) = "@"c Then i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c OrElse sql(i) = "#"c OrElse sql(i) = "$"c) : i += 1 : End While
                kind = TK.Var : text = sql.Substring(start, i - start)
            ElseIf c = "0"c AndAlso i + 1 < n AndAlso (sql(i + 1) = "x"c OrElse sql(i + 1) = "X"c) Then
                i += 2
                While i < n AndAlso Uri.IsHexDigit(sql(i)) : i += 1 : End While
                kind = TK.Num : text = "X'" & sql.Substring(start + 2, i - start - 2) & "'"
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                While i < n AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c) : i += 1 : End While
                If i < n AndAlso (sql(i) = "e"c OrElse sql(i) = "E"c) Then
                    i += 1
                    If i < n AndAlso (sql(i) = "+"c OrElse sql(i) = "-"c) Then i += 1
                    While i < n AndAlso Char.IsDigit(sql(i)) : i += 1 : End While
                End If
                kind = TK.Num : text = sql.Substring(start, i - start)
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c OrElse sql(i) = "#"c OrElse sql(i) = "$"c) : i += 1 : End While
                kind = TK.Word : text = sql.Substring(start, i - start)
                If text.StartsWith("#") Then kind = TK.Ident : text = "[" & text & "]"
            Else
                Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                If two = "<>" OrElse two = "!=" OrElse two = "<=" OrElse two = ">=" OrElse two = "+=" OrElse two = "-=" OrElse two = "||" Then
                    i += 2 : text = two
                Else
                    i += 1 : text = c
                End If
                kind = TK.Sym
            End If
            r.Add(New Tok(kind, text, If(r.Count > 0 AndAlso pre.Length = 0, "", " ")))
            pre.Clear()
        End While
        Return r
    End Function

    Public Function Join(toks As IEnumerable(Of Tok)) As String
        Dim sb As New StringBuilder
        For Each t In toks
            If sb.Length > 0 Then sb.Append(t.Pre)
            sb.Append(t.Text)
        Next
        Return sb.ToString()
    End Function

    ' ---------------------------------------------------------------- statements

    Public Class Parser
        Private ReadOnly TT As List(Of Tok)
        Private P As Integer
        Private ReadOnly Source As String

        Public Sub New(sql As String)
            Source = sql
            TT = Tokenize(sql)
        End Sub

        Private Function Peek(Optional k As Integer = 0) As Tok
            If P + k < TT.Count Then Return TT(P + k)
            Return New Tok(TK.Sym, "")
        End Function

        Public Function ParseBatch() As List(Of Stmt)
            Dim r As New List(Of Stmt)
            While P < TT.Count
                If Peek().IsS(";") Then P += 1 : Continue While
                r.Add(ParseStmt())
            End While
            Return r
        End Function

        Private Function NewStmt(kind As String, Optional toks As List(Of Tok) = Nothing) As Stmt
            Return New Stmt With {.Kind = kind, .Toks = toks}
        End Function

        Private Function ParseStmt() As Stmt
            Dim t = Peek()
            If t.IsW("IF") Then
                P += 1
                Dim s = NewStmt("if", ReadUntilStmt())
                s.A = ParseStmt()
                While Peek().IsS(";") : P += 1 : End While
                If Peek().IsW("ELSE") Then P += 1 : s.B = ParseStmt()
                Return s
            ElseIf t.IsW("WHILE") Then
                P += 1
                Dim s = NewStmt("while", ReadUntilStmt())
                s.A = ParseStmt()
                Return s
            ElseIf t.IsW("BEGIN") Then
                If Peek(1).IsW("TRAN", "TRANSACTION") Then
                    P += 2
                    If Peek().Kind = TK.Word AndAlso Not StmtWords.Contains(Peek().Text) Then P += 1
                    Return New Stmt With {.Kind = "tran", .Name = "begin"}
                End If
                P += 1
                Dim s = NewStmt("block")
                s.Body = New List(Of Stmt)
                While P < TT.Count AndAlso Not Peek().IsW("END")
                    If Peek().IsS(";") Then P += 1 : Continue While
                    s.Body.Add(ParseStmt())
                End While
                P += 1
                Return s
            ElseIf t.IsW("COMMIT", "ROLLBACK") Then
                P += 1
                If Peek().IsW("TRAN", "TRANSACTION", "WORK") Then P += 1
                If Peek().Kind = TK.Word AndAlso Not StmtWords.Contains(Peek().Text) Then P += 1
                Return New Stmt With {.Kind = "tran", .Name = t.Text.ToLowerInvariant()}
            ElseIf t.IsW("BREAK", "CONTINUE") Then
                P += 1
                Return NewStmt(t.Text.ToLowerInvariant())
            ElseIf t.IsW("RETURN") Then
                P += 1
                Return NewStmt("return", ReadUntilStmt())
            ElseIf t.IsW("DECLARE") Then
                P += 1
                Return NewStmt("declare", ReadUntilStmt())
            ElseIf t.IsW("SET") Then
                P += 1
                If Peek().Kind = TK.Var AndAlso Not Peek().Text.StartsWith("@@") Then
                    Dim s = NewStmt("set")
                    s.Name = Peek().Text
                    Dim op = Peek(1).Text
                    P += 2
                    s.Toks = ReadUntilStmt()
                    If op = "+=" OrElse op = "-=" Then
                        s.Toks.Insert(0, New Tok(TK.Sym, "("))
                        s.Toks.Add(New Tok(TK.Sym, ")"))
                        s.Toks.Insert(0, New Tok(TK.Sym, op.Substring(0, 1)))
                        s.Toks.Insert(0, New Tok(TK.Var, s.Name))
                    End If
                    Return s
                End If
                ' Every other SET (NOCOUNT, ANSI options and so on) is read and ignored; SQL
                ' Server applies them, and NOCOUNT changes the done tokens it sends.
                ReadUntilStmt()
                Return NewStmt("noop")
            ElseIf t.IsW("EXEC", "EXECUTE") Then
                P += 1
                Return NewStmt("exec", ReadUntilStmt())
            ElseIf t.IsW("USE") Then
                P += 1
                Dim s = NewStmt("use")
                s.Name = Peek().Name
                ReadUntilStmt()
                Return s
            ElseIf t.IsW("PRINT") Then
                P += 1
                ' PRINT is dropped, so no message reaches the client as it would from SQL Server.
                ReadUntilStmt()
                Return NewStmt("noop")
            ElseIf (t.IsW("CREATE", "ALTER") AndAlso (Peek(1).IsW("PROC", "PROCEDURE") OrElse
                    (Peek(1).IsW("OR") AndAlso Peek(3).IsW("PROC", "PROCEDURE")))) Then
                ' CREATE PROCEDURE takes the rest of the batch, as in SQL Server.
                Dim s = NewStmt("createproc", TT.GetRange(P, TT.Count - P))
                P = TT.Count
                Return s
            ElseIf t.IsW("DROP") AndAlso Peek(1).IsW("PROC", "PROCEDURE") Then
                P += 2
                Return NewStmt("dropproc", ReadUntilStmt())
            End If
            Return NewStmt("sql", ReadSql())
        End Function

        ''' <summary>Tokens up to the next statement at depth 0 (conditions, expressions).</summary>
        Private Function ReadUntilStmt() As List(Of Tok)
            Dim r As New List(Of Tok)
            Dim depth = 0
            Dim cases = 0
            While P < TT.Count
                Dim t = TT(P)
                If depth = 0 AndAlso cases = 0 AndAlso (t.IsS(";") OrElse (t.Kind = TK.Word AndAlso StmtWords.Contains(t.Text) AndAlso
                        Not (t.IsW("SELECT") AndAlso r.Count > 0 AndAlso r(r.Count - 1).IsW("UNION", "ALL", "EXCEPT", "INTERSECT")))) Then Exit While
                If t.IsS("(") Then depth += 1
                If t.IsS(")") Then depth -= 1
                If t.IsW("CASE") Then cases += 1
                If t.IsW("END") AndAlso cases > 0 Then cases -= 1
                r.Add(t) : P += 1
            End While
            Return r
        End Function

        ''' <summary>One plain SQL statement.</summary>
        Private Function ReadSql() As List(Of Tok)
            Dim r As New List(Of Tok)
            Dim first = Peek()
            r.Add(first) : P += 1
            Dim depth = 0, cases = 0
            Dim valuesSeen = False, setSeen = False
            While P < TT.Count
                Dim t = TT(P)
                If depth = 0 AndAlso cases = 0 Then
                    If t.IsS(";") Then Exit While
                    If t.Kind = TK.Word AndAlso StmtWords.Contains(t.Text) Then
                        Dim prev = r(r.Count - 1)
                        Dim goesOn = False
                        If t.IsW("SELECT") Then
                            goesOn = prev.IsW("UNION", "ALL", "EXCEPT", "INTERSECT", "AS") OrElse
                                (first.IsW("INSERT") AndAlso Not valuesSeen)
                        ElseIf t.IsW("SET") Then
                            goesOn = first.IsW("UPDATE") AndAlso Not setSeen
                            setSeen = True
                        ElseIf t.IsW("IF") Then
                            goesOn = prev.IsW("TABLE", "VIEW", "INDEX", "TRIGGER")
                        End If
                        If Not goesOn Then Exit While
                    End If
                    If t.IsW("VALUES") Then valuesSeen = True
                End If
                If t.IsS("(") Then depth += 1
                If t.IsS(")") Then depth -= 1
                If t.IsW("CASE") Then cases += 1
                If t.IsW("END") AndAlso cases > 0 Then cases -= 1
                r.Add(t) : P += 1
            End While
            Return r
        End Function
    End Class

    ''' <summary>Splits tokens on commas at depth 0.</summary>
    Public Function SplitCommas(toks As List(Of Tok)) As List(Of List(Of Tok))
        Dim r As New List(Of List(Of Tok))
        Dim cur As New List(Of Tok)
        Dim depth = 0
        For Each t In toks
            If t.IsS("(") Then depth += 1
            If t.IsS(")") Then depth -= 1
            If depth = 0 AndAlso t.IsS(",") Then r.Add(cur) : cur = New List(Of Tok) : Continue For
            cur.Add(t)
        Next
        If cur.Count > 0 Then r.Add(cur)
        Return r
    End Function

    ''' <summary>Index of the parenthesis that closes the one at <paramref name="open"/>.</summary>
    Public Function CloseOf(toks As List(Of Tok), open As Integer) As Integer
        Dim depth = 0
        For i = open To toks.Count - 1
            If toks(i).IsS("(") Then depth += 1
            If toks(i).IsS(")") Then
                depth -= 1
                If depth = 0 Then Return i
            End If
        Next
        Return toks.Count - 1
    End Function

    ' ---------------------------------------------------------------- rewrites for SQLite

    Private ReadOnly DateLiteral As New Regex("^'(\d{4}-\d{2}-\d{2})[ T](\d{1,2}):(\d{2})(:(\d{2})(\.(\d{1,7}))?)?'$")
    Private ReadOnly CharTypes As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "char", "varchar", "nchar", "nvarchar", "text", "ntext", "sysname"}
    Private ReadOnly DateTypes As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "datetime", "datetime2", "smalldatetime", "date"}

    ''' <summary>
    ''' Rewrites one statement's tokens for SQLite: names (dbo., three-part names), functions, TOP,
    ''' DELETE with an alias or TOP, CAST to dates, CREATE TABLE column types and IDENTITY.
    ''' <paramref name="dbName"/> is the session's database; <paramref name="attach"/> is told
    ''' of any other database named.
    ''' </summary>
    Public Function Rewrite(src As List(Of Tok), dbName As String, tableVars As ICollection(Of String), attach As Action(Of String),
                            Optional isText As Func(Of String, Boolean) = Nothing) As List(Of Tok)
        Dim t As New List(Of Tok)(src.Select(Function(x) New Tok(x.Kind, x.Text, x.Pre)))
        ' a + b joins text when either side is a string literal or a text variable
        For j = 1 To t.Count - 2
            ' Only a literal or a known text variable next to + makes it ||; two text columns are
            ' still added as numbers by SQLite, while SQL Server joins them.
            If Not t(j).IsS("+") Then Continue For
            Dim a = t(j - 1), b = t(j + 1)
            If a.Kind = TK.Str OrElse b.Kind = TK.Str OrElse
                    (isText IsNot Nothing AndAlso ((a.Kind = TK.Var AndAlso isText(a.Text)) OrElse (b.Kind = TK.Var AndAlso isText(b.Text)))) Then
                t(j).Text = "||"
            End If
        Next
        Dim i = 0
        ' names, functions and literals
        While i < t.Count
            Dim k = t(i)
            Dim nx = If(i + 1 < t.Count, t(i + 1), Nothing)
            ' [db].[dbo].[x], db..x, dbo.x
            If k.IsName AndAlso nx IsNot Nothing AndAlso nx.IsS(".") AndAlso i + 2 < t.Count Then
                Dim third = t(i + 2)
                If third.IsName AndAlso third.Name.Equals("dbo", StringComparison.OrdinalIgnoreCase) AndAlso i + 3 < t.Count AndAlso t(i + 3).IsS(".") Then
                    If String.Equals(k.Name, dbName, StringComparison.OrdinalIgnoreCase) Then
                        If i + 4 < t.Count Then t(i + 4).Pre = k.Pre
                        t.RemoveRange(i, 4)
                    Else
                        attach(k.Name) : t.RemoveRange(i + 2, 2)
                    End If
                    Continue While
                ElseIf third.IsS(".") AndAlso Not k.Name.Equals("dbo", StringComparison.OrdinalIgnoreCase) Then
                    If String.Equals(k.Name, dbName, StringComparison.OrdinalIgnoreCase) Then
                        If i + 3 < t.Count Then t(i + 3).Pre = k.Pre
                        t.RemoveRange(i, 3)
                    Else
                        attach(k.Name) : t.RemoveAt(i + 2)
                    End If
                    Continue While
                End If
            End If
            If k.IsName AndAlso k.Name.Equals("dbo", StringComparison.OrdinalIgnoreCase) AndAlso nx IsNot Nothing AndAlso nx.IsS(".") AndAlso
                    (i = 0 OrElse Not t(i - 1).IsS(".")) Then
                If i + 2 < t.Count Then t(i + 2).Pre = k.Pre
                t.RemoveRange(i, 2) : Continue While
            End If
            If k.IsW("INFORMATION_SCHEMA") AndAlso nx IsNot Nothing AndAlso nx.IsS(".") AndAlso i + 2 < t.Count AndAlso t(i + 2).IsW("TABLES") Then
                t.RemoveRange(i, 3)
                t.InsertRange(i, Tokenize("(SELECT '" & dbName & "' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, name AS TABLE_NAME, " &
                    "CASE type WHEN 'view' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE FROM sqlite_master " &
                    "WHERE type IN ('table','view') AND substr(name, 1, 2) <> '__' AND name NOT LIKE 'sqlite%')"))
                t(i).Pre = k.Pre
                Continue While
            End If
            If k.IsW("sys") AndAlso nx IsNot Nothing AndAlso nx.IsS(".") AndAlso i + 2 < t.Count AndAlso t(i + 2).IsW("database_files") Then
                t.RemoveRange(i, 3)
                ' One fixed row replaces the view; SQL Server lists each file of the database.
                t.InsertRange(i, Tokenize("(SELECT 'data' AS name, 0 AS type)"))
                t(i).Pre = k.Pre
                Continue While
            End If
            If k.Kind = TK.Str Then
                Dim m = DateLiteral.Match(k.Text)
                If m.Success Then
                    ' Fractions are cut to three digits, so datetime2 literals lose the precision
                    ' SQL Server keeps (up to seven digits).
                    Dim frac = (m.Groups(7).Value & "000").Substring(0, 3)
                    k.Text = "'" & m.Groups(1).Value & " " & m.Groups(2).Value.PadLeft(2, "0"c) & ":" & m.Groups(3).Value & ":" &
                        If(m.Groups(5).Success, m.Groups(5).Value, "00") & "." & frac & "'"
                End If
            ElseIf k.Kind = TK.Var Then
                If k.Text.Equals("@@ROWCOUNT", StringComparison.OrdinalIgnoreCase) Then
                    ' last_insert_rowid() is per connection and not limited to the current scope
                    ' the way SCOPE_IDENTITY is, and it gives 0 rather than NULL when nothing was
                    ' inserted.
                    k.Text = "@__rowcount"
                ElseIf k.Text.Equals("@@IDENTITY", StringComparison.OrdinalIgnoreCase) Then
                    k.Kind = TK.Word : k.Text = "last_insert_rowid()"
                ElseIf k.Text.Equals("@@SPID", StringComparison.OrdinalIgnoreCase) Then
                    ' @@SPID is always 51 here, not the session's id.
                    k.Kind = TK.Num : k.Text = "51"
                ElseIf tableVars IsNot Nothing AndAlso tableVars.Contains(k.Text) Then
                    k.Kind = TK.Ident : k.Text = "[__tv_" & k.Text.Substring(1) & "]"
                End If
            ElseIf k.IsS("{") AndAlso nx IsNot Nothing AndAlso nx.IsW("fn") Then
                ' ODBC escape { fn X(..) }
                Dim close = i + 2
                While close < t.Count AndAlso Not t(close).IsS("}") : close += 1 : End While
                If close < t.Count Then t.RemoveAt(close)
                t(i + 2).Pre = k.Pre
                t.RemoveRange(i, 2) : Continue While
            ElseIf k.Kind = TK.Word AndAlso nx IsNot Nothing AndAlso nx.IsS("(") Then
                Dim fn = k.Text.ToUpperInvariant()
                Select Case fn
                    ' IFNULL does not convert the result to the first argument's type, as ISNULL
                    ' does in SQL Server.
                    Case "ISNULL" : k.Text = "IFNULL"
                    Case "LEN" : k.Text = "T_LEN"
                    Case "LEFT", "RIGHT"
                        If i = 0 OrElse Not t(i - 1).IsW("JOIN") Then k.Text = "T_" & fn
                    Case "SCOPE_IDENTITY"
                        Dim c = CloseOf(t, i + 1)
                        t.RemoveRange(i + 1, c - i)
                        k.Text = "last_insert_rowid()"
                    Case "DATEADD", "DATEDIFF", "DATEPART", "DATENAME"
                        If i + 2 < t.Count AndAlso t(i + 2).Kind = TK.Word Then t(i + 2).Kind = TK.Str : t(i + 2).Text = "'" & t(i + 2).Text & "'"
                        k.Text = "T_" & fn
                    Case "YEAR", "MONTH", "DAY"
                        t.Insert(i + 2, New Tok(TK.Str, "'" & fn & "'", "")) : t.Insert(i + 3, New Tok(TK.Sym, ",", ""))
                        k.Text = "T_DATEPART"
                    Case "OBJECT_ID"
                        ' OBJECT_ID(name[, type]): non-NULL when a table, view or procedure of that name exists
                        k.Text = "T_OBJECT_ID"
                    Case "CAST"
                        ' CAST(x AS date|datetime) -> T_DATE(x) / T_DATETIME(x): dates are kept as canonical text.
                        Dim c = CloseOf(t, i + 1)
                        Dim asAt = -1
                        Dim depth = 0
                        For j = i + 1 To c
                            If t(j).IsS("(") Then depth += 1
                            If t(j).IsS(")") Then depth -= 1
                            If depth = 1 AndAlso t(j).IsW("AS") Then asAt = j
                        Next
                        If asAt > 0 AndAlso asAt + 1 < t.Count AndAlso t(asAt + 1).Kind = TK.Word AndAlso DateTypes.Contains(t(asAt + 1).Text) Then
                            k.Text = If(t(asAt + 1).IsW("date"), "T_DATE", "T_DATETIME")
                            t.RemoveRange(asAt, c - asAt)
                        ElseIf asAt > 0 AndAlso asAt + 4 < t.Count AndAlso t(asAt + 1).Kind = TK.Word AndAlso CharTypes.Contains(t(asAt + 1).Text) AndAlso
                                t(asAt + 2).IsS("(") AndAlso t(asAt + 3).Kind = TK.Num AndAlso t(asAt + 3).Text <> "-1" Then
                            ' CAST(x AS varchar(n)) cuts to n characters, as SQL Server does
                            Dim n = t(asAt + 3).Text
                            t.RemoveRange(asAt + 1, c - asAt - 1)
                            t.Insert(asAt + 1, New Tok(TK.Word, "TEXT"))
                            t.InsertRange(i, Tokenize("substr("))
                            t(i).Pre = k.Pre : k.Pre = ""
                            Dim close2 = CloseOf(t, i + 2)
                            t.InsertRange(close2 + 1, Tokenize(", 1, " & n & ")"))
                            t(close2 + 1).Pre = ""
                        End If
                    Case "CONVERT"
                        ' CONVERT(type, x[, style]) -> CAST(x AS type)
                        Dim c = CloseOf(t, i + 1)
                        Dim parts = SplitCommas(t.GetRange(i + 2, c - i - 2))
                        If parts.Count >= 2 Then
                            Dim ty = parts(0)
                            ty(0).Pre = " "
                            Dim repl As New List(Of Tok) From {New Tok(TK.Word, "CAST", k.Pre), New Tok(TK.Sym, "(", "")}
                            repl.AddRange(parts(1))
                            repl.Add(New Tok(TK.Word, "AS"))
                            repl.AddRange(ty)
                            repl.Add(New Tok(TK.Sym, ")", ""))
                            t.RemoveRange(i, c - i + 1)
                            t.InsertRange(i, repl)
                            Continue While
                        End If
                End Select
            ElseIf k.IsW("max") AndAlso i > 0 AndAlso t(i - 1).IsS("(") AndAlso nx IsNot Nothing AndAlso nx.IsS(")") Then
                k.Kind = TK.Num : k.Text = "-1"
            ElseIf k.IsW("WITH") AndAlso nx IsNot Nothing AndAlso nx.IsS("(") AndAlso i + 2 < t.Count AndAlso t(i + 2).IsW("NOLOCK", "ROWLOCK", "UPDLOCK", "HOLDLOCK", "READPAST", "TABLOCK", "TABLOCKX", "XLOCK", "READUNCOMMITTED") Then
                t.RemoveRange(i, CloseOf(t, i + 1) - i + 1) : Continue While
            ElseIf k.IsW("NOLOCK") AndAlso i > 0 AndAlso t(i - 1).IsS("(") Then
                t.RemoveRange(i - 1, 3) : i -= 1 : Continue While
            End If
            i += 1
        End While

        If t.Count > 0 AndAlso t(0).IsW("CREATE") Then Return RewriteCreate(t)
        If t.Count > 0 AndAlso t(0).IsW("DELETE") Then t = RewriteDelete(t)
        If t.Count > 0 AndAlso t(0).IsW("UPDATE") Then t = RewriteUpdateFrom(t)
        RewriteTop(t)
        Return t
    End Function

    ''' <summary>SELECT [DISTINCT] TOP n ... -> SELECT ... LIMIT n, for every SELECT.</summary>
    Private Sub RewriteTop(t As List(Of Tok))
        For i = t.Count - 1 To 0 Step -1
            If Not t(i).IsW("SELECT") Then Continue For
            Dim at = i + 1
            If at < t.Count AndAlso t(at).IsW("DISTINCT", "ALL") Then at += 1
            If at >= t.Count OrElse Not t(at).IsW("TOP") Then Continue For
            Dim countToks As List(Of Tok)
            Dim endAt As Integer
            If at + 1 < t.Count AndAlso t(at + 1).IsS("(") Then
                endAt = CloseOf(t, at + 1)
                countToks = t.GetRange(at + 1, endAt - at)
            Else
                endAt = at + 1
                countToks = New List(Of Tok) From {t(at + 1)}
            End If
            Dim removed = endAt - at + 1
            t.RemoveRange(at, removed)
            ' PERCENT is dropped, so TOP 10 PERCENT becomes LIMIT 10 rows.
            If at + 1 < t.Count AndAlso t(at).IsW("PERCENT") Then t.RemoveAt(at)
            ' the end of this SELECT: the parenthesis that closes around it, or the end
            Dim depth = 0
            Dim j = i + 1
            While j < t.Count
                If t(j).IsS("(") Then depth += 1
                If t(j).IsS(")") Then
                    If depth = 0 Then Exit While
                    depth -= 1
                End If
                If depth = 0 AndAlso t(j).IsS(";") Then Exit While
                j += 1
            End While
            Dim lim As New List(Of Tok) From {New Tok(TK.Word, "LIMIT")}
            lim.AddRange(countToks.Select(Function(x) New Tok(x.Kind, x.Text, x.Pre)))
            t.InsertRange(j, lim)
        Next
    End Sub

    ''' <summary>DELETE [TOP (n)] alias FROM t alias ... -> DELETE FROM t WHERE rowid IN (SELECT alias.rowid FROM t alias ... LIMIT n)</summary>
    Private Function RewriteDelete(t As List(Of Tok)) As List(Of Tok)
        Dim i = 1
        Dim top As List(Of Tok) = Nothing
        If i < t.Count AndAlso t(i).IsW("TOP") Then
            If t(i + 1).IsS("(") Then
                Dim c = CloseOf(t, i + 1)
                top = t.GetRange(i + 1, c - i)
                i = c + 1
            Else
                top = New List(Of Tok) From {t(i + 1)}
                i += 2
            End If
        End If
        Dim alias1 As String = Nothing
        If i < t.Count AndAlso Not t(i).IsW("FROM") Then
            ' DELETE t WHERE ... (FROM left out) or DELETE alias FROM ...
            If i + 1 < t.Count AndAlso t(i + 1).IsW("FROM") Then
                alias1 = t(i).Text : i += 1
            Else
                t.Insert(i, New Tok(TK.Word, "FROM"))
            End If
        End If
        If alias1 Is Nothing AndAlso top Is Nothing Then Return t
        ' i is at FROM; the table follows
        Dim tableStart = i + 1
        Dim tableEnd = tableStart
        While tableEnd + 2 < t.Count AndAlso t(tableEnd + 1).IsS(".") : tableEnd += 2 : End While
        Dim table = t.GetRange(tableStart, tableEnd - tableStart + 1)
        Dim rest = t.GetRange(tableEnd + 1, t.Count - tableEnd - 1)
        If alias1 Is Nothing Then alias1 = table(table.Count - 1).Text
        Dim r As New List(Of Tok) From {New Tok(TK.Word, "DELETE", ""), New Tok(TK.Word, "FROM")}
        r.AddRange(table)
        r.AddRange(Tokenize(" WHERE rowid IN (SELECT " & alias1 & ".rowid FROM"))
        r.AddRange(table.Select(Function(x) New Tok(x.Kind, x.Text, x.Pre)))
        r.AddRange(rest)
        If top IsNot Nothing Then
            r.Add(New Tok(TK.Word, "LIMIT"))
            r.AddRange(top)
        End If
        r.Add(New Tok(TK.Sym, ")"))
        Return r
    End Function

    ''' <summary>UPDATE alias SET ... FROM t alias [INNER] JOIN u ON c WHERE w -> UPDATE t AS alias SET ... FROM u WHERE c AND w</summary>
    Private Function RewriteUpdateFrom(t As List(Of Tok)) As List(Of Tok)
        ' find FROM at depth 0 after SET
        Dim depth = 0, fromAt = -1, setAt = -1
        For j = 1 To t.Count - 1
            If t(j).IsS("(") Then depth += 1
            If t(j).IsS(")") Then depth -= 1
            If depth = 0 AndAlso t(j).IsW("SET") AndAlso setAt < 0 Then setAt = j
            If depth = 0 AndAlso setAt > 0 AndAlso t(j).IsW("FROM") Then fromAt = j : Exit For
        Next
        If fromAt < 0 OrElse setAt <> 2 Then Return t
        Dim target = t(1).Name
        ' FROM list: find the source whose name or alias is the target
        Dim afterFrom = t.GetRange(fromAt + 1, t.Count - fromAt - 1)
        Dim whereAt = -1
        depth = 0
        For j = 0 To afterFrom.Count - 1
            If afterFrom(j).IsS("(") Then depth += 1
            If afterFrom(j).IsS(")") Then depth -= 1
            If depth = 0 AndAlso afterFrom(j).IsW("WHERE") Then whereAt = j : Exit For
        Next
        Dim fromList = If(whereAt < 0, afterFrom, afterFrom.GetRange(0, whereAt))
        Dim whereList = If(whereAt < 0, New List(Of Tok), afterFrom.GetRange(whereAt + 1, afterFrom.Count - whereAt - 1))
        ' first source: name [AS] alias
        Dim srcName = fromList(0)
        Dim k = 1
        Dim srcAlias = srcName.Name
        If k < fromList.Count AndAlso fromList(k).IsW("AS") Then k += 1
        If k < fromList.Count AndAlso fromList(k).IsName AndAlso Not fromList(k).IsW("INNER", "JOIN", "LEFT", "CROSS", "WHERE") Then srcAlias = fromList(k).Name : k += 1
        If Not (srcAlias.Equals(target, StringComparison.OrdinalIgnoreCase) OrElse srcName.Name.Equals(target, StringComparison.OrdinalIgnoreCase)) Then Return t
        Dim others = fromList.GetRange(k, fromList.Count - k)
        Dim conds As New List(Of Tok)
        Dim rest As New List(Of Tok)
        ' turn "[INNER] JOIN u ON c" into "u" with c moved to WHERE
        Dim j2 = 0
        Dim d2 = 0
        While j2 < others.Count
            Dim o = others(j2)
            If d2 = 0 AndAlso o.IsW("INNER") Then j2 += 1 : Continue While
            If d2 = 0 AndAlso o.IsW("JOIN") Then
                If rest.Count > 0 Then rest.Add(New Tok(TK.Sym, ",", ""))
                j2 += 1 : Continue While
            End If
            If d2 = 0 AndAlso o.IsW("ON") Then
                depth = 0
                Dim e = j2 + 1
                While e < others.Count
                    If others(e).IsS("(") Then depth += 1
                    If others(e).IsS(")") Then depth -= 1
                    If depth = 0 AndAlso others(e).IsW("INNER", "JOIN", "LEFT") Then Exit While
                    e += 1
                End While
                If conds.Count > 0 Then conds.Add(New Tok(TK.Word, "AND"))
                conds.Add(New Tok(TK.Sym, "(")) : conds.AddRange(others.GetRange(j2 + 1, e - j2 - 1)) : conds.Add(New Tok(TK.Sym, ")"))
                j2 = e : Continue While
            End If
            If o.IsS("(") Then d2 += 1
            If o.IsS(")") Then d2 -= 1
            rest.Add(o) : j2 += 1
        End While
        ' SET alias.col = ... : SQLite names the column alone
        Dim sets = t.GetRange(2, fromAt - 2)
        depth = 0
        Dim q = 0
        While q < sets.Count
            If sets(q).IsS("(") Then depth += 1
            If sets(q).IsS(")") Then depth -= 1
            If depth = 0 AndAlso q + 2 < sets.Count AndAlso (sets(q).IsW("SET") OrElse sets(q).IsS(",")) AndAlso sets(q + 1).IsName AndAlso sets(q + 2).IsS(".") Then
                If q + 3 < sets.Count Then sets(q + 3).Pre = sets(q + 1).Pre
                sets.RemoveRange(q + 1, 2)
            End If
            q += 1
        End While
        Dim r As New List(Of Tok) From {New Tok(TK.Word, "UPDATE", ""), srcName, New Tok(TK.Word, "AS"), New Tok(TK.Ident, "[" & srcAlias & "]")}
        r.AddRange(sets)
        If whereList.Count > 0 Then
            If conds.Count > 0 Then conds.Add(New Tok(TK.Word, "AND"))
            conds.Add(New Tok(TK.Sym, "(")) : conds.AddRange(whereList) : conds.Add(New Tok(TK.Sym, ")"))
        End If
        If rest.Count > 0 Then
            If rest(0).IsS(",") Then rest.RemoveAt(0)
            r.Add(New Tok(TK.Word, "FROM")) : r.AddRange(rest)
        End If
        If conds.Count > 0 Then r.Add(New Tok(TK.Word, "WHERE")) : r.AddRange(conds)
        Return r
    End Function

    ''' <summary>CREATE TABLE / INDEX: text columns COLLATE NOCASE, IDENTITY as INTEGER PRIMARY KEY
    ''' AUTOINCREMENT, DEFAULT f() in parentheses, and SQL Server's storage words left out.</summary>
    Private Function RewriteCreate(t As List(Of Tok)) As List(Of Tok)
        ' storage words SQLite does not know
        Dim i = 0
        While i < t.Count
            If t(i).IsW("CLUSTERED", "NONCLUSTERED") Then t.RemoveAt(i) : Continue While
            If t(i).IsW("ON", "TEXTIMAGE_ON") AndAlso i + 1 < t.Count AndAlso t(i + 1).IsName AndAlso t(i + 1).Name.Equals("PRIMARY", StringComparison.OrdinalIgnoreCase) Then
                t.RemoveRange(i, 2) : Continue While
            End If
            If t(i).IsW("WITH") AndAlso i + 1 < t.Count AndAlso t(i + 1).IsS("(") Then
                t.RemoveRange(i, CloseOf(t, i + 1) - i + 1) : Continue While
            End If
            i += 1
        End While
        Dim isTable = t.Count > 2 AndAlso (t(1).IsW("TABLE") OrElse (t(1).IsW("TEMP", "TEMPORARY") AndAlso t(2).IsW("TABLE")))
        If Not isTable Then Return t
        Dim open = t.FindIndex(Function(x) x.IsS("("))
        If open < 0 Then Return t
        Dim close = CloseOf(t, open)
        Dim defs = SplitCommas(t.GetRange(open + 1, close - open - 1))
        Dim identityCol As String = Nothing
        Dim outDefs As New List(Of List(Of Tok))
        For Each d In defs
            If d.Count = 0 Then Continue For
            If d(0).IsW("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK", "INDEX") Then outDefs.Add(d) : Continue For
            Dim idAt = d.FindIndex(Function(x) x.IsW("IDENTITY"))
            If idAt > 0 Then
                identityCol = d(0).Name
                ' The seed and increment of IDENTITY are ignored, and the column becomes SQLite's
                ' rowid key.
                outDefs.Add(New List(Of Tok) From {d(0), New Tok(TK.Word, "INTEGER"), New Tok(TK.Word, "PRIMARY"), New Tok(TK.Word, "KEY"), New Tok(TK.Word, "AUTOINCREMENT")})
                Continue For
            End If
            Dim nd As New List(Of Tok)(d)
            ' text types compare without case, as SQL Server's CI collation does
            If nd.Count > 1 AndAlso nd(1).Kind = TK.Word AndAlso CharTypes.Contains(nd(1).Text) AndAlso Not nd.Any(Function(x) x.IsW("COLLATE")) Then
                Dim after = 2
                If after < nd.Count AndAlso nd(after).IsS("(") Then after = CloseOf(nd, after) + 1
                ' NOCASE folds only ASCII letters, unlike SQL Server's case-insensitive
                ' collations, which fold all letters.
                nd.Insert(after, New Tok(TK.Word, "COLLATE")) : nd.Insert(after + 1, New Tok(TK.Word, "NOCASE"))
            ElseIf nd.Any(Function(x) x.IsW("COLLATE")) Then
                Dim c = nd.FindIndex(Function(x) x.IsW("COLLATE"))
                ' Any named collation becomes NOCASE, even one that is case-sensitive in SQL
                ' Server.
                If c + 1 < nd.Count Then nd(c + 1) = New Tok(TK.Word, "NOCASE")
            End If
            Dim df = nd.FindIndex(Function(x) x.IsW("DEFAULT"))
            If df > 0 AndAlso df + 2 < nd.Count AndAlso nd(df + 1).Kind = TK.Word AndAlso nd(df + 2).IsS("(") Then
                Dim c = CloseOf(nd, df + 2)
                nd.Insert(c + 1, New Tok(TK.Sym, ")", ""))
                nd.Insert(df + 1, New Tok(TK.Sym, "("))
            End If
            outDefs.Add(nd)
        Next
        If identityCol IsNot Nothing Then
            ' the identity column is the key already
            outDefs.RemoveAll(Function(d) d.Any(Function(x) x.IsW("PRIMARY")) AndAlso (d(0).IsW("CONSTRAINT") OrElse d(0).IsW("PRIMARY")))
        End If
        Dim r As New List(Of Tok)(t.GetRange(0, open + 1))
        For n = 0 To outDefs.Count - 1
            If n > 0 Then r.Add(New Tok(TK.Sym, ",", ""))
            r.AddRange(outDefs(n))
        Next
        r.AddRange(t.GetRange(close, t.Count - close))
        Return r
    End Function
End Module
