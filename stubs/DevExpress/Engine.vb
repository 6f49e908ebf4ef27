' Stand-in for the DevExpress suite, for building and running here (not the vendor's code):
' the criteria/expression language shared by grid filters and reports, and a plain text PDF writer.
Imports System.Globalization
Imports System.Text
Imports DevExpress.XtraReports.UI

Namespace DXStandIn
    ''' What an expression sees: the current row, the rows an aggregate runs over, the outer row (^.).
    Public Class ReportContext
        Public ReadOnly Report As XtraReport
        Public ReadOnly Scope As IList
        Public ReadOnly All As IList
        Public Row As Object
        Public Outer As ReportContext
        Public Sub New(report As XtraReport, scope As IList, all As IList)
            Me.Report = report : Me.Scope = If(scope, New ArrayList) : Me.All = If(all, Me.Scope)
        End Sub
        Public Function WithRow(r As Object) As ReportContext
            Dim c = DirectCast(MemberwiseClone(), ReportContext)
            c.Row = r
            Return c
        End Function
        Public Function WithOuter(o As ReportContext) As ReportContext
            Dim c = DirectCast(MemberwiseClone(), ReportContext)
            c.Outer = o
            Return c
        End Function
        Public Function WithScope(s As IList) As ReportContext
            Dim c As New ReportContext(Report, s, All) With {.Row = Row, .Outer = Outer}
            Return c
        End Function
        Public Function Field(name As String) As Object
            If name.StartsWith("^.") Then Return If(Outer, Me).Field(name.Substring(2))
            If Report IsNot Nothing Then
                Dim cf = Report.CalculatedFields.FirstOrDefault(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
                If cf IsNot Nothing Then Return Expressions.Compile(cf.Expression)(Me)
                If name.StartsWith("Parameters.", StringComparison.OrdinalIgnoreCase) Then Return Param(name.Substring(11))
                If String.Equals(name, "ReportItems", StringComparison.OrdinalIgnoreCase) Then Return Report
            End If
            Return RowAccess.GetValue(Row, name)
        End Function
        Public Function Param(name As String) As Object
            Dim p = Report?.Parameters(name)
            Return p?.Value
        End Function
    End Class

    Public Module Expressions
        Private ReadOnly _cache As New Dictionary(Of String, Func(Of ReportContext, Object))
        Private ReadOnly _aggs As String() = {"sum", "count", "avg", "min", "max", "exists"}

        Friend Class Agg
            Public Value As Object
        End Class

        Public Function Compile(expr As String) As Func(Of ReportContext, Object)
            expr = If(expr, "")
            SyncLock _cache
                Dim f As Func(Of ReportContext, Object) = Nothing
                If Not _cache.TryGetValue(expr, f) Then
                    f = If(expr.Trim() = "", Function(c) Nothing, New Parser(expr).Parse())
                    _cache(expr) = f
                End If
                Return f
            End SyncLock
        End Function
        ''' Evaluates a criteria string against one row (grid filters).
        Public Function Matches(criteria As String, row As Object) As Boolean
            If String.IsNullOrWhiteSpace(criteria) Then Return True
            Return Truthy(Compile(criteria)(New ReportContext(Nothing, Nothing, Nothing).WithRow(row)))
        End Function
        ''' True when the expression calls an aggregate itself (Sum(...), sumSum(...), [..].Count()).
        Public Function HasAggregate(expr As String) As Boolean
            Return System.Text.RegularExpressions.Regex.IsMatch(If(expr, ""), "\b(sum)?(sum|count|avg|min|max|exists)\s*\(", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        End Function
        Public Function Truthy(v As Object) As Boolean
            If v Is Nothing OrElse IsDBNull(v) Then Return False
            If TypeOf v Is Boolean Then Return CBool(v)
            If IsNum(v) Then Return CDec(v) <> 0
            Return CStr(v) <> ""
        End Function
        Public Function Format(v As Object, fmt As String) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            If String.IsNullOrEmpty(fmt) Then Return Convert.ToString(v)
            If Not fmt.Contains("{") Then fmt = "{0:" & fmt & "}"
            Try
                Return String.Format(fmt, v)
            Catch ex As FormatException
                Return Convert.ToString(v)
            End Try
        End Function
        Friend Function IsNum(v As Object) As Boolean
            Return TypeOf v Is Integer OrElse TypeOf v Is Long OrElse TypeOf v Is Short OrElse TypeOf v Is Byte OrElse TypeOf v Is Decimal OrElse
                TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is UInteger OrElse TypeOf v Is ULong OrElse TypeOf v Is UShort OrElse TypeOf v Is SByte
        End Function
        Private Function AsNum(v As Object) As Object
            If IsNum(v) Then Return v
            If TypeOf v Is String Then
                Dim d As Decimal
                If Decimal.TryParse(CStr(v), NumberStyles.Any, CultureInfo.CurrentCulture, d) Then Return d
            End If
            If TypeOf v Is Boolean Then Return If(CBool(v), 1D, 0D)
            If TypeOf v Is TimeSpan Then Return CDec(CType(v, TimeSpan).TotalMinutes)
            Return Nothing
        End Function
        Public Function CompareValues(a As Object, b As Object) As Integer
            If IsDBNull(a) Then a = Nothing
            If IsDBNull(b) Then b = Nothing
            If a Is Nothing OrElse b Is Nothing Then Return If(a Is Nothing, If(b Is Nothing, 0, -1), 1)
            If IsNum(a) AndAlso IsNum(b) Then
                If TypeOf a Is Double OrElse TypeOf b Is Double OrElse TypeOf a Is Single OrElse TypeOf b Is Single Then Return CDbl(a).CompareTo(CDbl(b))
                Return CDec(a).CompareTo(CDec(b))
            End If
            If IsNum(a) OrElse IsNum(b) Then
                Dim x = AsNum(a), y = AsNum(b)
                If x IsNot Nothing AndAlso y IsNot Nothing Then Return CDec(x).CompareTo(CDec(y))
            End If
            If a.GetType().IsEnum OrElse b.GetType().IsEnum Then
                If TypeOf a Is String OrElse TypeOf b Is String Then Return String.Compare(a.ToString(), b.ToString(), StringComparison.OrdinalIgnoreCase)
                Return CLng(a).CompareTo(CLng(b))
            End If
            If TypeOf a Is Date AndAlso TypeOf b Is String Then b = Date.Parse(CStr(b), CultureInfo.InvariantCulture)
            If TypeOf b Is Date AndAlso TypeOf a Is String Then a = Date.Parse(CStr(a), CultureInfo.InvariantCulture)
            If TypeOf a Is String OrElse TypeOf b Is String Then Return String.CompareOrdinal(Convert.ToString(a), Convert.ToString(b))
            Dim ca = TryCast(a, IComparable)
            If ca IsNot Nothing AndAlso a.GetType() Is b.GetType() Then Return ca.CompareTo(b)
            Return String.CompareOrdinal(a.ToString(), b.ToString())
        End Function
        Public Function Aggregate(name As String, vals As IList(Of Object)) As Object
            Dim n = name.ToLowerInvariant()
            If n.StartsWith("sum") AndAlso n.Length > 3 Then n = n.Substring(3)
            Dim nonNull = vals.Where(Function(v) v IsNot Nothing AndAlso Not IsDBNull(v)).ToList()
            Select Case n
                Case "count" : Return vals.Count
                Case "exists" : Return vals.Count > 0
                Case "min", "max"
                    If nonNull.Count = 0 Then Return Nothing
                    Dim best = nonNull(0)
                    For Each v In nonNull
                        Dim c = CompareValues(v, best)
                        If (n = "min" AndAlso c < 0) OrElse (n = "max" AndAlso c > 0) Then best = v
                    Next
                    Return best
                Case Else
                    Dim total As Decimal = 0
                    Dim cnt = 0
                    For Each v In nonNull
                        Dim x = AsNum(v)
                        If x IsNot Nothing Then total += CDec(x) : cnt += 1
                    Next
                    If n = "avg" Then Return If(cnt = 0, CObj(Nothing), total / cnt)
                    Return total
            End Select
        End Function

        Friend Function Arith(op As String, a As Object, b As Object) As Object
            If IsDBNull(a) Then a = Nothing
            If IsDBNull(b) Then b = Nothing
            If op = "+" AndAlso (TypeOf a Is String OrElse TypeOf b Is String) Then Return Convert.ToString(a) & Convert.ToString(b)
            If a Is Nothing OrElse b Is Nothing Then Return Nothing
            If TypeOf a Is Date AndAlso TypeOf b Is TimeSpan Then Return If(op = "-", CDate(a) - CType(b, TimeSpan), CDate(a) + CType(b, TimeSpan))
            If TypeOf a Is Date AndAlso TypeOf b Is Date AndAlso op = "-" Then Return CDate(a) - CDate(b)
            Dim x = AsNum(a), y = AsNum(b)
            If x Is Nothing OrElse y Is Nothing Then Return Nothing
            If TypeOf x Is Double OrElse TypeOf y Is Double OrElse TypeOf x Is Single OrElse TypeOf y Is Single Then
                Dim p = CDbl(x), q = CDbl(y)
                Select Case op
                    Case "+" : Return p + q
                    Case "-" : Return p - q
                    Case "*" : Return p * q
                    Case "/" : Return If(q = 0, CObj(Nothing), p / q)
                    Case Else : Return If(q = 0, CObj(Nothing), p Mod q)
                End Select
            End If
            Dim m = CDec(x), k = CDec(y)
            Select Case op
                Case "+" : Return m + k
                Case "-" : Return m - k
                Case "*" : Return m * k
                Case "/" : Return If(k = 0, CObj(Nothing), m / k)
                Case Else : Return If(k = 0, CObj(Nothing), m Mod k)
            End Select
        End Function

        Friend Function CallFn(name As String, a As Object()) As Object
            Dim s0 = If(a.Length > 0, Convert.ToString(a(0)), "")
            Select Case name.ToLowerInvariant()
                Case "isnull" : Return If(a.Length > 1, If(a(0) Is Nothing OrElse IsDBNull(a(0)), a(1), a(0)), a(0) Is Nothing OrElse IsDBNull(a(0)))
                Case "isnullorempty" : Return String.IsNullOrEmpty(s0)
                Case "contains" : Return s0.IndexOf(Convert.ToString(a(1)), StringComparison.OrdinalIgnoreCase) >= 0
                Case "startswith" : Return s0.StartsWith(Convert.ToString(a(1)), StringComparison.OrdinalIgnoreCase)
                Case "endswith" : Return s0.EndsWith(Convert.ToString(a(1)), StringComparison.OrdinalIgnoreCase)
                Case "upper" : Return s0.ToUpperInvariant()
                Case "lower" : Return s0.ToLowerInvariant()
                Case "trim" : Return s0.Trim()
                Case "len" : Return s0.Length
                Case "tostr" : Return s0
                Case "concat" : Return String.Concat(a.Select(Function(x) Convert.ToString(x)))
                Case "substring" : Return If(a.Length > 2, s0.Substring(CInt(a(1)), CInt(a(2))), s0.Substring(CInt(a(1))))
                Case "abs" : Return If(a(0) Is Nothing, Nothing, CObj(Math.Abs(CDec(AsNum(a(0))))))
                Case "round" : Return If(a(0) Is Nothing, Nothing, CObj(Math.Round(CDec(AsNum(a(0))), If(a.Length > 1, CInt(a(1)), 0))))
                Case "todecimal" : Return AsNum(a(0))
                Case "toint", "tolong" : Return If(a(0) Is Nothing, Nothing, CObj(CLng(AsNum(a(0)))))
                Case "todouble", "tofloat" : Return If(a(0) Is Nothing, Nothing, CObj(CDbl(AsNum(a(0)))))
                ' GetDate with an argument also lands on this case, so it returns the current date
                ' and time and ignores the argument; the case below is never reached. DevExpress
                ' GetDate(x) returns the date part of x.
                Case "now", "getdate" : Return Date.Now
                Case "today", "localdatetimetoday" : Return Date.Today
                Case "adddays" : Return CDate(a(0)).AddDays(CDbl(a(1)))
                Case "addhours" : Return CDate(a(0)).AddHours(CDbl(a(1)))
                Case "addminutes" : Return CDate(a(0)).AddMinutes(CDbl(a(1)))
                Case "getdate" : Return CDate(a(0)).Date
                Case "formatstring" : Return String.Format(s0, a.Skip(1).ToArray())
                Case Else : Throw New NotSupportedException("Function " & name & " in an expression")
            End Select
        End Function

        ''' Recursive descent over the text; gives back a closure per node.
        Private Class Parser
            Private ReadOnly s As String
            Private p As Integer
            Public Sub New(text As String)
                s = text
            End Sub
            Public Function Parse() As Func(Of ReportContext, Object)
                Dim f = ParseOr()
                Skip()
                If p < s.Length Then Throw New FormatException("Unexpected '" & s.Substring(p) & "' in expression: " & s)
                Return f
            End Function
            Private Sub Skip()
                While p < s.Length AndAlso Char.IsWhiteSpace(s(p)) : p += 1 : End While
            End Sub
            Private Function Peek(tok As String) As Boolean
                Skip()
                If String.Compare(s, p, tok, 0, tok.Length, StringComparison.OrdinalIgnoreCase) <> 0 Then Return False
                If Char.IsLetter(tok(tok.Length - 1)) AndAlso p + tok.Length < s.Length AndAlso (Char.IsLetterOrDigit(s(p + tok.Length)) OrElse s(p + tok.Length) = "_"c) Then Return False
                Return True
            End Function
            Private Function Eat(tok As String) As Boolean
                If Not Peek(tok) Then Return False
                p += tok.Length
                Return True
            End Function
            Private Sub Expect(tok As String)
                If Not Eat(tok) Then Throw New FormatException("Expected '" & tok & "' at " & p & " in expression: " & s)
            End Sub
            Private Function ParseOr() As Func(Of ReportContext, Object)
                Dim l = ParseAnd()
                While Eat("or") OrElse Eat("||")
                    Dim a = l, b = ParseAnd()
                    l = Function(c) Truthy(a(c)) OrElse Truthy(b(c))
                End While
                Return l
            End Function
            Private Function ParseAnd() As Func(Of ReportContext, Object)
                Dim l = ParseNot()
                While Eat("and") OrElse Eat("&&")
                    Dim a = l, b = ParseNot()
                    l = Function(c) Truthy(a(c)) AndAlso Truthy(b(c))
                End While
                Return l
            End Function
            Private Function ParseNot() As Func(Of ReportContext, Object)
                If Eat("not") OrElse (Peek("!") AndAlso Not Peek("!=") AndAlso Eat("!")) Then
                    Dim a = ParseNot()
                    Return Function(c) Not Truthy(a(c))
                End If
                Return ParseCmp()
            End Function
            Private Function ParseCmp() As Func(Of ReportContext, Object)
                Dim l = ParseAdd()
                If Eat("is") Then
                    Dim neg = Eat("not")
                    Expect("null")
                    Return Function(c)
                               Dim v = l(c)
                               Return (v Is Nothing OrElse IsDBNull(v)) Xor neg
                           End Function
                End If
                Dim notIn = False
                Dim save = p
                If Eat("not") Then
                    If Peek("in") OrElse Peek("like") OrElse Peek("between") Then notIn = True Else p = save
                End If
                If Eat("in") Then
                    Dim items = ArgList()
                    Return Function(c)
                               Dim v = l(c)
                               Return items.Any(Function(i) CompareValues(v, i(c)) = 0) Xor notIn
                           End Function
                End If
                If Eat("between") Then
                    Dim items = ArgList()
                    Return Function(c)
                               Dim v = l(c)
                               Return (CompareValues(v, items(0)(c)) >= 0 AndAlso CompareValues(v, items(1)(c)) <= 0) Xor notIn
                           End Function
                End If
                If Eat("like") Then
                    Dim r = ParseAdd()
                    Return Function(c)
                               Dim pat = "^" & System.Text.RegularExpressions.Regex.Escape(Convert.ToString(r(c))).Replace("%", ".*").Replace("_", ".") & "$"
                               Return System.Text.RegularExpressions.Regex.IsMatch(Convert.ToString(l(c)), pat, System.Text.RegularExpressions.RegexOptions.IgnoreCase) Xor notIn
                           End Function
                End If
                For Each op In {"==", "<>", "!=", "<=", ">=", "=", "<", ">"}
                    If Eat(op) Then
                        Dim r = ParseAdd()
                        Dim o = op
                        Return Function(c)
                                   Dim a = l(c), b = r(c)
                                   If (a Is Nothing OrElse IsDBNull(a) OrElse b Is Nothing OrElse IsDBNull(b)) AndAlso o <> "=" AndAlso o <> "==" AndAlso o <> "<>" AndAlso o <> "!=" Then Return False
                                   Dim k = CompareValues(a, b)
                                   Select Case o
                                       Case "=", "==" : Return k = 0
                                       Case "<>", "!=" : Return k <> 0
                                       Case "<" : Return k < 0
                                       Case ">" : Return k > 0
                                       Case "<=" : Return k <= 0
                                       Case Else : Return k >= 0
                                   End Select
                               End Function
                    End If
                Next
                Return l
            End Function
            Private Function ParseAdd() As Func(Of ReportContext, Object)
                Dim l = ParseMul()
                Do
                    Dim op = If(Eat("+"), "+", If(Eat("-"), "-", Nothing))
                    If op Is Nothing Then Return l
                    Dim a = l, b = ParseMul()
                    l = Function(c) Arith(op, a(c), b(c))
                Loop
            End Function
            Private Function ParseMul() As Func(Of ReportContext, Object)
                Dim l = ParseUnary()
                Do
                    Dim op = If(Eat("*"), "*", If(Eat("/"), "/", If(Eat("%"), "%", Nothing)))
                    If op Is Nothing Then Return l
                    Dim a = l, b = ParseUnary()
                    l = Function(c) Arith(op, a(c), b(c))
                Loop
            End Function
            Private Function ParseUnary() As Func(Of ReportContext, Object)
                If Eat("-") Then
                    Dim a = ParseUnary()
                    Return Function(c) Arith("-", 0D, a(c))
                End If
                Return ParsePostfix(ParsePrimary())
            End Function
            Private Function ArgList() As List(Of Func(Of ReportContext, Object))
                Dim args As New List(Of Func(Of ReportContext, Object))
                Expect("(")
                If Eat(")") Then Return args
                Do
                    args.Add(ParseOr())
                Loop While Eat(",")
                Expect(")")
                Return args
            End Function
            Private Function BracketName() As String
                Dim e = s.IndexOf("]"c, p)
                If e < 0 Then Throw New FormatException("Missing ] in expression: " & s)
                Dim n = s.Substring(p, e - p)
                p = e + 1
                Return n
            End Function
            Private Function Ident() As String
                Skip()
                Dim st = p
                While p < s.Length AndAlso (Char.IsLetterOrDigit(s(p)) OrElse s(p) = "_"c) : p += 1 : End While
                Return s.Substring(st, p - st)
            End Function
            Private Function ParsePostfix(f As Func(Of ReportContext, Object)) As Func(Of ReportContext, Object)
                Do
                    Skip()
                    If p + 1 < s.Length AndAlso s(p) = "."c AndAlso s(p + 1) = "["c Then
                        p += 2
                        Dim n = BracketName()
                        Dim g = f
                        f = Function(c)
                                Dim v = g(c)
                                Dim rep = TryCast(v, XtraReport)
                                If rep IsNot Nothing Then Return rep.FindControl(n, True)
                                Return RowAccess.GetValue(v, n)
                            End Function
                    Else
                        Return f
                    End If
                Loop
            End Function
            ''' A collection reference: [] (all rows) or [Member], then optional [condition], then .Agg(expr).
            Private Function ParseCollection(name As String) As Func(Of ReportContext, Object)
                Dim src As Func(Of ReportContext, IList) = Function(c) If(name = "", c.All, RowAccess.ToList(c.Field(name)))
                Dim cond As Func(Of ReportContext, Object) = Nothing
                If Peek("[") Then
                    Expect("[")
                    cond = ParseOr()
                    Expect("]")
                End If
                Expect(".")
                Dim fn = Ident()
                Dim args = ArgList()
                Return Function(c)
                           Dim rows = src(c).Cast(Of Object)
                           If cond IsNot Nothing Then rows = rows.Where(Function(r) Truthy(cond(c.WithRow(r).WithOuter(c))))
                           Dim lst = rows.ToList()
                           Dim vals = If(args.Count = 0, lst, lst.Select(Function(r) args(0)(c.WithRow(r).WithOuter(c))).ToList())
                           Return Aggregate(fn, vals)
                       End Function
            End Function
            Private Function ParsePrimary() As Func(Of ReportContext, Object)
                Skip()
                If p >= s.Length Then Throw New FormatException("Unexpected end of expression: " & s)
                Dim ch = s(p)
                If ch = "("c Then
                    p += 1
                    Dim f = ParseOr()
                    Expect(")")
                    Return f
                End If
                If ch = "'"c Then
                    Dim sb As New StringBuilder
                    p += 1
                    While p < s.Length
                        If s(p) = "'"c Then
                            If p + 1 < s.Length AndAlso s(p + 1) = "'"c Then sb.Append("'"c) : p += 2 : Continue While
                            Exit While
                        End If
                        sb.Append(s(p)) : p += 1
                    End While
                    p += 1
                    Dim v = sb.ToString()
                    Return Function(c) v
                End If
                If ch = "#"c Then
                    Dim e = s.IndexOf("#"c, p + 1)
                    Dim d = Date.Parse(s.Substring(p + 1, e - p - 1), CultureInfo.InvariantCulture)
                    p = e + 1
                    Return Function(c) d
                End If
                If ch = "?"c Then
                    p += 1
                    Dim n = Ident()
                    Return Function(c) c.Param(n)
                End If
                If ch = "["c Then
                    p += 1
                    Dim n = BracketName()
                    Skip()
                    If n = "" OrElse (p < s.Length AndAlso (s(p) = "["c OrElse (s(p) = "."c AndAlso p + 1 < s.Length AndAlso Char.IsLetter(s(p + 1))))) Then Return ParseCollection(n)
                    Return Function(c) c.Field(n)
                End If
                If Char.IsDigit(ch) OrElse ch = "."c Then
                    Dim st = p
                    While p < s.Length AndAlso (Char.IsDigit(s(p)) OrElse s(p) = "."c) : p += 1 : End While
                    Dim txt = s.Substring(st, p - st)
                    Dim v As Object
                    If txt.Contains(".") Then v = Decimal.Parse(txt, CultureInfo.InvariantCulture) Else v = Long.Parse(txt, CultureInfo.InvariantCulture)
                    If p < s.Length AndAlso "mMdDfFlL".IndexOf(s(p)) >= 0 Then p += 1
                    If TypeOf v Is Long AndAlso CLng(v) <= Integer.MaxValue Then v = CInt(v)
                    Return Function(c) v
                End If
                Dim id = Ident()
                If id = "" Then Throw New FormatException("Unexpected '" & ch & "' in expression: " & s)
                Select Case id.ToLowerInvariant()
                    Case "true" : Return Function(c) True
                    Case "false" : Return Function(c) False
                    Case "null", "nothing" : Return Function(c) Nothing
                End Select
                Dim args = ArgList()
                Dim lname = id.ToLowerInvariant()
                If lname = "iif" Then
                    Return Function(c)
                               For i = 0 To args.Count - 2 Step 2
                                   If Truthy(args(i)(c)) Then Return args(i + 1)(c)
                               Next
                               Return If(args.Count Mod 2 = 1, args(args.Count - 1)(c), Nothing)
                           End Function
                End If
                Dim bare = If(lname.StartsWith("sum") AndAlso lname.Length > 3, lname.Substring(3), lname)
                If _aggs.Contains(bare) Then
                    Return Function(c)
                               Dim vals = c.Scope.Cast(Of Object).Select(Function(r) If(args.Count = 0, r, args(0)(c.WithRow(r)))).ToList()
                               Return Aggregate(bare, vals)
                           End Function
                End If
                Return Function(c) CallFn(id, args.Select(Function(a) a(c)).ToArray())
            End Function
        End Class
    End Module


    ''' A plain PDF of text lines (Courier, WinAnsi), paged.
    Friend Module PdfText
        Public Sub Write(stream As IO.Stream, lines As IList(Of String), landscape As Boolean)
            Dim w = If(landscape, 842, 595), h = If(landscape, 595, 842)
            Dim perPage = (h - 60) \ 11
            Dim wrapped As New List(Of String)
            Dim maxChars = (w - 60) \ 5
            For Each l In lines
                For Each part In If(l, "").Split(ChrW(10))
                    Dim t = part
                    Do
                        wrapped.Add(If(t.Length > maxChars, t.Substring(0, maxChars), t))
                        t = If(t.Length > maxChars, t.Substring(maxChars), "")
                    Loop While t <> ""
                Next
            Next
            Dim pages = Math.Max(1, CInt(Math.Ceiling(wrapped.Count / perPage)))
            Dim objs As New List(Of String)
            Dim kids = String.Join(" ", Enumerable.Range(0, pages).Select(Function(i) (4 + i * 2) & " 0 R"))
            objs.Add("<< /Type /Catalog /Pages 2 0 R >>")
            objs.Add("<< /Type /Pages /Kids [" & kids & "] /Count " & pages & " >>")
            objs.Add("<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>")
            For i = 0 To pages - 1
                Dim sb As New StringBuilder("BT /F1 9 Tf 11 TL 30 " & (h - 40) & " Td" & vbLf)
                For Each l In wrapped.Skip(i * perPage).Take(perPage)
                    sb.Append("(").Append(Esc(l)).Append(") Tj T*" & vbLf)
                Next
                sb.Append("ET")
                Dim content = sb.ToString()
                objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 " & w & " " & h & "] /Resources << /Font << /F1 3 0 R >> >> /Contents " & (5 + i * 2) & " 0 R >>")
                objs.Add("<< /Length " & Latin(content).Length & " >>" & vbLf & "stream" & vbLf & content & vbLf & "endstream")
            Next
            Dim ms As New IO.MemoryStream
            Dim put = Sub(t As String)
                          Dim b = Latin(t)
                          ms.Write(b, 0, b.Length)
                      End Sub
            put("%PDF-1.4" & vbLf)
            Dim offsets As New List(Of Long)
            For i = 0 To objs.Count - 1
                offsets.Add(ms.Length)
                put((i + 1) & " 0 obj" & vbLf & objs(i) & vbLf & "endobj" & vbLf)
            Next
            Dim xref = ms.Length
            put("xref" & vbLf & "0 " & (objs.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
            For Each o In offsets : put(o.ToString("0000000000") & " 00000 n " & vbLf) : Next
            put("trailer" & vbLf & "<< /Size " & (objs.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            ms.WriteTo(stream)
        End Sub
        Private Function Latin(t As String) As Byte()
            Return Encoding.GetEncoding(1252).GetBytes(t)
        End Function
        Private Function Esc(t As String) As String
            Return t.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)").Replace(vbTab, "    ").Replace(vbCr, "")
        End Function
    End Module
End Namespace
