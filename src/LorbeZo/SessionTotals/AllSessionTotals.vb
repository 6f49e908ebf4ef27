' Links one node per session into a chain that reaches back through each session's
' previous-session ID, loading that session's WGD rows as it goes. Creating a node with a session
' ID loads its rows at once and then creates its predecessor through GetNewMe, so a whole history
' is built by one constructor call. FirstAd walks back to the oldest node, GetWGDLst walks through
' _nextsad links, and FindLinkedfunds walks back matching ticket amounts between neighbouring
' sessions.
Namespace SessionTotals
Public MustInherit Class AllSessionTotals : Inherits SessionTotals
    Protected _session As NMPApp.ISession
    ''' <summary>
    ''' Predecessor node; Nothing at the oldest node of the chain.
    ''' </summary>
    Friend _prevsessad As AllSessionTotals = Nothing
    ''' <summary>
    ''' Next node, set only through the second constructor; GetWGDLst follows it.
    ''' </summary>
    Protected _nextsad As AllSessionTotals = Nothing
    Protected _lst As New List(Of ReportObjects.WGD)

    Protected MustOverride Sub setParent(ByVal parent As Object)
    Protected MustOverride Function GetNewMe(ByVal prevsessionid As Long, ByVal parent As AllSessionTotals) As AllSessionTotals
    Protected MustOverride Function lgetsession(ByVal sessionid As Long) As NMPApp.ISession
    Protected MustOverride Function lgetWGDList(ByVal sessionid As Long) As List(Of ReportObjects.WGD)
    Protected MustOverride Sub OnGetsession(ByVal sessionid As Long)

    Public ReadOnly Property FirstAd() As AllSessionTotals
        Get
            If _prevsessad Is Nothing Then
                Return Me
            Else
                Return _prevsessad.FirstAd
            End If
        End Get
    End Property

    Public Sub New(ByVal isess As NMPApp.ISession, ByVal parent As Object)

        _session = isess
        ' setParent runs before GetSession so the subclass loaders can already use the parent.
        setParent(parent)
        If isess IsNot Nothing Then
            GetSession(isess.Session_ID)
        End If

    End Sub

    ''' <summary>
    ''' Here _session is still Nothing, so GetSession fetches the session by ID through lgetsession.
    ''' </summary>
    Public Sub New(ByVal sessionid As Long, ByVal nextsad As AllSessionTotals, ByVal parent As Object)
        _nextsad = nextsad
        setParent(parent)
        GetSession(sessionid)
    End Sub

    ''' <summary>
    ''' Returns only the immediate predecessor, not the oldest node; FirstAd follows the whole
    ''' chain.
    ''' </summary>
    Public Function GetFirst() As AllSessionTotals
        If _prevsessad Is Nothing Then
            Return Me
        Else
            Return _prevsessad
        End If
    End Function

    Public Sub GetpreviousSessions()
        ' Stops the chain when there is no previous session (ID 0) or a session names itself,
        ' which would otherwise recurse without end.
        If (_session.PrevSession_ID <> 0) And (_session.PrevSession_ID <> _session.Session_ID) Then
            _prevsessad = GetNewMe(_session.PrevSession_ID, Me)
        End If
    End Sub

    Protected Overridable Sub GetSession(ByVal sessionid As Long)
        ' An ID of 0 loads nothing and leaves _lst as the empty list from its initializer.
        If sessionid <> 0 Then
            _lst = lgetWGDList(sessionid)
            If _session Is Nothing Then
                _session = lgetsession(sessionid)
            End If
            OnGetsession(sessionid)
            GetpreviousSessions()
        End If
    End Sub

    Public Sub FindLinkedfunds(ByRef fototal As Double)
        Dim rwg As ReportObjects.WGD
        If _prevsessad IsNot Nothing Then
            For Each wgd In _lst
                ' Looks in the predecessor for a row whose Funds_Out equals this row's ticketed
                ' funds in; for example, 500 cashed out there and 500 inserted here adds 500 to
                ' fototal. Only the first match per session is counted.
                rwg = _prevsessad.FindFundsout(wgd.TicketedFundsIn)
                If rwg IsNot Nothing Then
                    fototal += rwg.Funds_Out
                    Exit For
                End If
            Next
            ' Recurses so each older pair of sessions adds its match into the same ByRef total.
            _prevsessad.FindLinkedfunds(fototal)
        End If
    End Sub

    Private Function FindFundsout(ByVal ticketsin As Double) As ReportObjects.WGD
        For Each wgd In _lst
            If ticketsin = wgd.Funds_Out Then
                Return wgd
            End If
        Next
        Return Nothing
    End Function

    Public ReadOnly Property HasPrevioussession() As Boolean
        Get
            If _prevsessad IsNot Nothing Then
                If _session IsNot Nothing Then
                    ' True only when a predecessor exists, this node has a session, and the
                    ' predecessor holds at least one row.
                    If _prevsessad._lst.Count > 0 Then
                        Return True
                    End If
                End If
            End If
            Return False
        End Get
    End Property

    Public Function GetWGDLst(Optional lst As List(Of ReportObjects.WGD) = Nothing) As List(Of ReportObjects.WGD)
        If lst Is Nothing Then
            lst = New List(Of ReportObjects.WGD)
        End If
        For Each wgd As ReportObjects.WGD In _lst
            lst.Add(wgd)
        Next
        If _nextsad IsNot Nothing Then
            ' Passes the growing list on, so rows are appended in chain order from this node
            ' onward.
            Return _nextsad.GetWGDLst(lst)
        Else
            Return lst
        End If
    End Function

    Public Function GetAllWGDLIst() As List(Of ReportObjects.WGD)
        ' Starts at the oldest node and follows _nextsad links, collecting every row those nodes
        ' loaded.
        Return FirstAd.GetWGDLst(Nothing)
    End Function


End Class
End Namespace
