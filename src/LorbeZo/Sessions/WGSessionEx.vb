' Extends a session into a chain of earlier sessions linked through PreviousWG, so totals, times,
' EGM IDs and session IDs can be gathered across consecutive sessions. Subclasses supply how
' sessions and their records are loaded and how a new node is created. GetPreviousSessions builds
' the chain back from this session, filling each earlier node's records and linking records across
' adjacent sessions through their previous and next matches. exTotals is created through the
' GetNewTotals hook and keeps a reference to the session that made it. It answers most of its
' properties by walking that chain, with the scope set by the MultiSessionStat it holds.
Option Explicit On
Imports NMPApp
Imports NMPApp.PlaySafe

Namespace Sessions
Public MustInherit Class WGSessionex
    Inherits WGSession
    ''' <summary>
    ''' Session row this node was built from; it supplies Session_ID and PrevSession_ID when loading
    ''' records and earlier sessions.
    ''' </summary>
    Protected _session As NMPApp.ISession
    Public Property NextWG As WGSessionex
    ''' <summary>
    ''' Older session in the chain; Nothing at the end of the chain or before GetPreviousSessions
    ''' runs.
    ''' </summary>
    Public Property PreviousWG As WGSessionex
    ''' <summary>
    ''' Factory for a node of the concrete subclass, used when extending the chain.
    ''' </summary>
    Protected MustOverride Function GetNewMyType(session As NMPApp.ISession) As WGSessionex
    Protected MustOverride Function lgetsession(sessionid As Long) As NMPApp.ISession
    ''' <summary>
    ''' Loads a session's records; each element must be an IWGDWithMatching, because SetWgList
    ''' converts every element to that type in its loop.
    ''' </summary>
    Protected MustOverride Function GetWgdlist(sessionid As Long) As IList


    Sub New(session As NMPApp.ISession)
        _session = session
    End Sub

    ''' <summary>
    ''' Makes the base GetTotals start from an exTotals bound to this session when no total is
    ''' supplied.
    ''' </summary>
    Protected Overrides Function GetNewTotals() As Totals
        Return New exTotals(Me)
    End Function

    ''' <summary>
    ''' True when this session or any earlier one in the chain has a nonzero MemberData_ID. The
    ''' session must be a DAL.OBJ.TempSesDirect, because otherwise TryCast gives Nothing and the
    ''' member access throws.
    ''' </summary>
    Public Overridable ReadOnly Property HasMemberData As Boolean
        Get
            If TryCast(_session, DAL.OBJ.TempSesDirect).MemberData_ID <> 0 Then
                Return True
            ElseIf PreviousWG IsNot Nothing Then
                Return PreviousWG.HasMemberData
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Passing Nothing makes the base call create an exTotals for this session and add only this
    ''' session's records. Under Multisession, the GetTotals override on the previous node then adds
    ''' the whole earlier chain into the same object.
    ''' </summary>
    Public Overloads Function GetTotalsEx(ismulti As NMPApp.MultiSessionStat) As exTotals
        Dim t As exTotals = Nothing
        t = MyBase.GetTotals(t)
        ' Stored so that the exTotals' later property reads use the same single-session or
        ' multi-session scope.
        t.asd = ismulti
        If ismulti = NMPApp.MultiSessionStat.Multisession AndAlso _PreviousWG IsNot Nothing Then
            t = PreviousWG.GetTotals(t)
        End If
        Return t
    End Function
    ''' <summary>
    ''' Unlike GetTotalsEx, always adds every earlier session in the chain, recursing one node at a
    ''' time.
    ''' </summary>
    Public Overrides Function GetTotals(Optional tot As Totals = Nothing) As Totals
        tot = MyBase.GetTotals(tot)
        If PreviousWG IsNot Nothing Then
            tot = PreviousWG.GetTotals(tot)
        End If
        Return tot
        End Function
    ''' <summary>
    ''' Called on the older session. Links, in both directions, each of its records whose ID equals
    ''' the newer record's PreviousWGD_ID. These links drive the funds adjustments in
    ''' Totals.AddTicketsCashout. If several records match, the last one enumerated becomes the
    ''' newer record's back link.
    ''' </summary>
    Private Sub UdateMatchPrev(wgdnextsess As NMPApp.IWGDWithMatching)
        For Each wgd In Me._Bag.Where(Function(wgf) wgf.WatchGroupData_ID = wgdnextsess.PreviousWGD_ID)
            wgdnextsess.PeviousMatchedWgd = wgd
            wgd.NextMatchedWgd = wgdnextsess
        Next
    End Sub

    ''' <summary>
    ''' Both this session's and the previous session's records must already be loaded; records with
    ''' PreviousWGD_ID 0 are skipped.
    ''' </summary>
    Public Overridable Sub InitPreviousNext()
        If PreviousWG IsNot Nothing Then
            For Each wgMatch In Me._Bag.Where(Function(wgf) wgf.PreviousWGD_ID <> 0)
                PreviousWG.UdateMatchPrev(wgMatch)
            Next
        End If
    End Sub
    Public Overridable Sub SetWgList()
        For Each iwgdNext As NMPApp.IWGDWithMatching In GetWgdlist(_session.Session_ID)
            AddWgd(iwgdNext)
        Next
    End Sub

    Public Overridable Sub GetPreviousSessions(index As Integer)
        ' Stops when the index exceeds 5, when there is no previous session ID, or when that ID
        ' points to this session. Starting at 0, indices 0 through 5 each load one node, so at
        ' most six earlier sessions are added.
        If _session IsNot Nothing AndAlso index <= 5 AndAlso (_session.PrevSession_ID <> 0 And _session.PrevSession_ID <> _session.Session_ID) Then
            Dim sess = lgetsession(_session.PrevSession_ID)
            If sess IsNot Nothing Then
                _PreviousWG = GetNewMyType(sess)
                ' The previous node's records must be loaded before InitPreviousNext can find
                ' matches in it.
                _PreviousWG.SetWgList()
                InitPreviousNext()
                _PreviousWG.GetPreviousSessions(index + 1)
            End If
        End If
    End Sub
    Public Overridable Function AddtoGetEgmList(ismulti As NMPApp.MultiSessionStat, lst As List(Of NMPApp.PlaySafe.IEGM)) As List(Of NMPApp.PlaySafe.IEGM)

        Return Nothing
    End Function
    ''' <summary>
    ''' Collects the last record's EGM_ID from each session, newest first, and sessions with no
    ''' records add nothing. Any scope other than NotMultisession walks back, whereas GetTotalsEx,
    ''' GetfirstUpdateTime and AddToTimeAtMachine require exactly Multisession.
    ''' </summary>
    Public Overridable Function AddtoEGMids(ismulti As NMPApp.MultiSessionStat, lst As List(Of Integer)) As List(Of Integer)
        If lst Is Nothing Then
            lst = New List(Of Integer)
        End If
        If Count > 0 Then
            lst.Add(Last.EGM_ID)
        End If
        If ismulti <> NMPApp.MultiSessionStat.NotMultisession AndAlso _PreviousWG IsNot Nothing Then
            lst = PreviousWG.AddtoEGMids(ismulti, lst)
        End If
        Return lst
    End Function

    Public ReadOnly Property Cashable As Long
        Get
            If Count > 0 Then
                Return CType(Me.Last, NMPApp.IWGDExtra).Cashable
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' With no records the getter ends without a Return and yields the default 0.
    ''' </summary>
    Public ReadOnly Property LastWatchGroupData_ID As Long
        Get
            If Count > 0 Then
                Return Last.WatchGroupData_ID
            End If

        End Get
    End Property

    ''' <summary>
    ''' Session IDs newest first, taken from each session's last record, with the same scope rule as
    ''' AddtoEGMids.
    ''' </summary>
    Public Function AddToSessionList(ismulti As NMPApp.MultiSessionStat, lst As List(Of Long)) As List(Of Long)

        If lst Is Nothing Then
            lst = New List(Of Long)
        End If
        If Count > 0 Then
            lst.Add(CType(Me.Last, NMPApp.IWGDExtra).Session_ID)
        End If
        If ismulti <> NMPApp.MultiSessionStat.NotMultisession AndAlso _PreviousWG IsNot Nothing Then

            lst = PreviousWG.AddToSessionList(ismulti, lst)
        End If

        Return lst
    End Function
    Public ReadOnly Property Session_ID As Long
        Get
            If Count > 0 Then
                Return CType(Me.Last, NMPApp.IWGDExtra).Session_ID
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property SessionIDs As String
        Get
        End Get
    End Property

    ''' <summary>
    ''' Under Multisession the oldest reachable session answers, even when this one has records.
    ''' When the answering session has no records, the function ends without a Return and yields the
    ''' default Date.
    ''' </summary>
    Public Function GetfirstUpdateTime(ismulti As NMPApp.MultiSessionStat) As Date
        If ismulti = NMPApp.MultiSessionStat.Multisession AndAlso _PreviousWG IsNot Nothing Then
            Return _PreviousWG.GetfirstUpdateTime(ismulti)
        End If
        If Count > 0 Then
            Return CType(Me.First, NMPApp.IWGDExtra).UpdateTime
        End If

    End Function
    ''' <summary>
    ''' A fixed early date is returned when there are no records.
    ''' </summary>
    Public ReadOnly Property LastUpdateTime As Date
        Get
            If Count > 0 Then
                Return CType(Me.Last, NMPApp.IWGDExtra).UpdateTime
            End If
            Return New Date(1900, 1, 1)
        End Get
    End Property
    ''' <summary>
    ''' Adds each session's first-to-last span into ts, so gaps between sessions are not counted.
    ''' Example: spans of 10 and 20 minutes give 30.
    ''' </summary>
    Friend Sub AddToTimeAtMachine(ismulti As NMPApp.MultiSessionStat, ByRef ts As TimeSpan)
        If Count > 0 Then
            ts += Me.tsAtMachine
        End If
        If ismulti = NMPApp.MultiSessionStat.Multisession AndAlso _PreviousWG IsNot Nothing Then
            PreviousWG.AddToTimeAtMachine(ismulti, ts)
        End If
    End Sub

    ''' <summary>
    ''' Totals that also reports session-level facts by asking the session it was created for. Those
    ''' values therefore reflect that session's chain as it is when read, not as it was when the
    ''' sums were taken.
    ''' </summary>
    Public Class exTotals
        Inherits Totals
        Implements NMPApp.PlaySafe.IWatchGroupListData
        Implements ISessionTotalsEX
        Private _parent As WGSessionex
        Sub New(parent As WGSessionex)
            _parent = parent
        End Sub
        ReadOnly Property NetCashOut As Long Implements IWatchGroupListData.NetCashOut
            Get
                Return FundsOut
            End Get
        End Property

        Public Property asd As NMPApp.MultiSessionStat


        ''' <summary>
        ''' Uses asd, which keeps the enum's default value unless GetTotalsEx set it.
        ''' </summary>
        ReadOnly Property FirstUpdateTime As Date Implements IWatchGroupListData.FirstUpdateTime
            Get
                Return _parent.GetfirstUpdateTime(asd)
            End Get
        End Property

        ReadOnly Property LastWatchGroupData_ID As Long Implements IWatchGroupListData.LastWatchGroupData_ID
            Get
                Return _parent.LastWatchGroupData_ID
            End Get
        End Property


        ReadOnly Property SessionIDs As String Implements IWatchGroupListData.SessionIDs
            Get
                ' The IDs reach the converter newest first.
                Return CR.CSV.Converter.GetPropertyFromLongs(_parent.AddToSessionList(asd, Nothing))
            End Get
        End Property

        ReadOnly Property LastUpdateTime As Date Implements IWatchGroupListData.LastUpdateTime
            Get
                Return _parent.LastUpdateTime
            End Get
        End Property

        ReadOnly Property TimeAtMachine As TimeSpan Implements IWatchGroupListData.TimeAtMachine
            Get
                Dim Ts As New TimeSpan
                _parent.AddToTimeAtMachine(asd, Ts)
                Return Ts
            End Get
        End Property

        Public Overridable Property UpdateTime As Date Implements IWGDExtra.UpdateTime
            Get
                Return _parent.LastUpdateTime
            End Get
            Set(ByVal value As Date)

            End Set
        End Property


        Public Property Message_ID As Long Implements IWGDExtra.Message_ID
            Get
                Return Nothing
            End Get
            Set(ByVal value As Long)

            End Set
        End Property

        Public Property ResetNo As Long Implements IWGDExtra.ResetNo
            Get
                Return Nothing
            End Get
            Set(ByVal value As Long)

            End Set
        End Property
        Public Overridable Property Session_ID As Long Implements ISessionTotalsEX.Session_ID, IWGDExtra.Session_ID
            Get
                Return _parent.Session_ID
            End Get
            Set(ByVal value As Long)

            End Set
        End Property
        Public Overridable Property Cashable As Long Implements IWGDExtra.Cashable
            Get
                Return _parent.Cashable

            End Get
            Set(ByVal value As Long)

            End Set
        End Property
        Public ReadOnly Property CashOutReceivedOrDormant As Boolean Implements ISessionTotalsEX.CashOutReceivedOrDormant
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' True whenever an earlier session is linked, whatever asd holds.
        ''' </summary>
        Public Property IsMultisession As Boolean Implements ISessionTotalsEX.IsMultisession
            Get
                Return _parent.PreviousWG IsNot Nothing    'multisession
            End Get
            Set(ByVal value As Boolean)

            End Set
        End Property

        Public Function SessionIdlist() As List(Of Long) Implements PlaySafe.IWatchGroupListData.SessionIdlist
            Return _parent.AddToSessionList(asd, Nothing)
        End Function
        ''' <summary>
        ''' Always uses Multisession scope, ignoring asd; EGMIdList does the same.
        ''' </summary>
        Public Overridable Function GetEgmList() As List(Of NMPApp.PlaySafe.IEGM) Implements PlaySafe.IWatchGroupListData.GetEgmList
            Return _parent.AddtoGetEgmList(NMPApp.MultiSessionStat.Multisession, New List(Of NMPApp.PlaySafe.IEGM))
        End Function
        Public ReadOnly Property EGMIdList As List(Of Integer)
            Get
                If _parent IsNot Nothing Then
                    Return _parent.AddtoEGMids(NMPApp.MultiSessionStat.Multisession, New List(Of Integer))
                Else
                    Return New List(Of Integer)
                End If

            End Get
        End Property

        Public ReadOnly Property NetFundsOut As Long Implements ISessionTotalsEX.NetFundsOut
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property PreviousSessionTicketsIn As Long Implements IWatchGroupListData.PreviousSessionTicketsIn
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public Property LastMeterData_ID As Long Implements IWatchGroupListData.LastMeterData_ID
            Get
                Return Nothing
            End Get
            Set(value As Long)

            End Set
        End Property

        Public ReadOnly Property LastTicketedFundsOut As Long Implements ISessionTotalsEX.LastTicketedFundsOut
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property LongSession_ID As Long
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Orders records by ascending WatchGroupData_ID through the non-generic default comparer.
    ''' </summary>
    Private Class iwgsorter
        Implements IComparer(Of NMPApp.IWGDWithMatching)

        Public Function Compare(x As IWGDWithMatching, y As IWGDWithMatching) As Integer Implements IComparer(Of IWGDWithMatching).Compare
            Return Comparer.Default.Compare(x.WatchGroupData_ID, y.WatchGroupData_ID)
        End Function

    End Class
    ''' <summary>
    ''' Gathers records from the oldest session first and sorts the list at each level of the
    ''' recursion, so the final result is ascending by WatchGroupData_ID. A list passed in is
    ''' extended in place and returned.
    ''' </summary>
    Public Function GetAllWGDList(Of t As NMPApp.IWGDWithMatching)(Optional lst As List(Of t) = Nothing) As List(Of t)
        If lst Is Nothing Then lst = New List(Of t)
        If PreviousWG IsNot Nothing Then
            lst = PreviousWG.GetAllWGDList(lst)
        End If
        Me._Bag.Foreach(Sub(wg) lst.Add(wg))
        lst.Sort(New iwgsorter)
        Return lst
    End Function

End Class
End Namespace
