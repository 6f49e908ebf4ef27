' Combines an ordered list of sessions into one object that serves as both watch-group data and a
' session. The constructor copies the sessions into a private typed list. Most session-identity
' getters read the last session in that list, and FirstUpdateTime reads the first. The money and
' game counters are plain auto-properties that callers must fill, because nothing here sums them.
' The setters of the list-derived properties are empty, so assigning them has no effect, and the
' EGM list is kept only to be returned by GetEgmList.
Imports System.ComponentModel
Imports CR
Imports NMPApp
Imports NMPApp.PlaySafe
Imports NMPDAL
Imports SQLLib.ObjectBased

Public Class AllSessionTotalResults
    Implements IWatchGroupListData
    Implements ISessionWithStartEnd


    ''' <summary>
    ''' Every element of lst is cast to ISessionWithStartEnd by the For Each, so a non-conforming
    ''' element throws InvalidCastException. Order is kept, which fixes what "first" and "last" mean
    ''' below.
    ''' </summary>
    Public Sub New(ByVal lst As IList, ByVal lstegm As List(Of IEGM), als As MultiSessionStat)


        For Each l As ISessionWithStartEnd In lst
            _lst.Add(l)
        Next
        ' Only the reference is stored, so later changes to the caller's list show through
        ' GetEgmList.
        _lstegm = lstegm
        Me.Als = als
    End Sub



    Public Property Als As MultiSessionStat
    ''' <summary>
    ''' Insertion order matters: later getters treat index 0 as the opening session and Last() as
    ''' the current one, without sorting by time.
    ''' </summary>
    Private _lst As New List(Of ISessionWithStartEnd)

    ''' <summary>
    ''' Always 0 here; the other funds fields carry whatever a caller assigns.
    ''' </summary>
    Public ReadOnly Property NetCashOut As Long Implements IWatchGroupListData.NetCashOut
        Get
            Return 0
        End Get
    End Property
    Public Property LastWatchGroupData_ID As Long Implements IWatchGroupListData.LastWatchGroupData_ID
    Public Property TotalFundsIn As Long Implements IWatchGroupListData.TotalFundsIn

    Public Overridable Property Cash_In As Long Implements IWatchGroupListData.Cash_In

    Public Overridable Property ElectronicFundsIn As Long Implements IWatchGroupListData.ElectronicFundsIn

    Public Overridable Property TicketedFundsIn As Long Implements IWatchGroupListData.TicketedFundsIn

    Public Overridable Property FundsOut As Long Implements IWatchGroupListData.FundsOut

    Public Overridable Property Turnover As Long Implements IWatchGroupListData.Turnover
    Public Overridable Property GameAndSAPWon As Long Implements IWatchGroupListData.GameAndSAPWon
    Public Overridable Property WinsMeter As Long Implements IWatchGroupListData.WinsMeter

    Public Overridable Property GamesPlayed As Long Implements IWatchGroupListData.GamesPlayed
    Public Property CardTimeStart As Date Implements IWatchGroupListData.CardTimeStart


    Public Property CardTimeFinish As Date Implements IWatchGroupListData.CardTimeFinish


    Public Property PSAlertData_ID As Long Implements IWatchGroupListData.PSAlertData_ID
    ''' <summary>
    ''' Separate from _lst and starts empty; the constructor does not fill it.
    ''' </summary>
    Public Property FinalSessList As New List(Of ISessionWithStartEnd) Implements ISessionWithStartEnd.FinalSessList

    ''' <summary>
    ''' Takes the first session's start as given, not the earliest start. An empty list yields
    ''' 1900-01-01.
    ''' </summary>
    Public ReadOnly Property FirstUpdateTime As Date
        Get
            Dim s As Date = New Date(1900, 1, 1)
            If _lst.Count > 0 Then
                s = _lst(0).CardTimeStart
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Joins IDs in list order with commas and no spaces, e.g. sessions 5, 7, 9 give "5,7,9". An
    ''' empty list gives "".
    ''' </summary>
    Public ReadOnly Property SessionIDs As String
        Get
            Dim ind As Integer
            Dim rs As String = ""

            For Each it In _lst
                If ind = 0 Then
                    rs &= it.Session_ID
                Else
                    rs &= "," & it.Session_ID
                End If
                ind += 1
            Next

            Return rs
        End Get
    End Property

    ''' <summary>
    ''' When empty this returns DATENOTSET, unlike FirstUpdateTime, which falls back to 1900-01-01.
    ''' </summary>
    Public ReadOnly Property LastUpdateTime As Date
        Get
            Dim s As Date = CType(DateFMT.DATENOTSET, DateTime)
            If _lst.Count > 0 Then
                s = _lst.Last().CardTimeFinish
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Sums each session's own duration, so gaps are excluded and overlaps count twice. For
    ''' example, 10:00–10:30 plus 11:00–11:15 gives 45 minutes, not 75.
    ''' </summary>
    Public ReadOnly Property TimeAtMachine As TimeSpan
        Get
            Dim rs As New TimeSpan()
            If _lst.Count > 0 Then
                For Each o In _lst

                    rs = rs + (o.CardTimeFinish - o.CardTimeStart)
                Next
            End If
            Return rs
        End Get
    End Property
    ''' <summary>
    ''' Same value as LastUpdateTime; the empty setter means assignments are discarded.
    ''' </summary>
    Public Property UpdateTime As Date Implements IWatchGroupListData.UpdateTime
        Get
            Dim s As Date = CType(DateFMT.DATENOTSET, DateTime)
            If _lst.Count > 0 Then
                s = _lst.Last().CardTimeFinish
            End If

            Return s

        End Get
        Set(ByVal value As Date)


        End Set
    End Property


    Public Property Message_ID As Long Implements IWatchGroupListData.Message_ID


    ''' <summary>
    ''' 0 when the list is empty, otherwise the last session's value; the setter ignores its
    ''' argument.
    ''' </summary>
    Public Property ResetNo As Long Implements ISessionWithStartEnd.ResetNo
        Get
            Dim s As Long
            If _lst.Count > 0 Then
                s = _lst.Last().ResetNo
            End If
            Return s
        End Get
        Set(ByVal value As Long)

        End Set
    End Property
    Public Property Session_ID As Long Implements ISessionWithStartEnd.Session_ID
        Get
            Dim s As Long
            If _lst.Count > 0 Then
                s = _lst.Last().Session_ID
            End If
            Return s
        End Get
        Set(ByVal value As Long)

        End Set
    End Property
    Public Property Cashable As Long Implements IWatchGroupListData.Cashable
    Public Property MemberSession_ID As Long Implements ISessionWithStartEnd.MemberSession_ID
        Get
            Dim s As Long
            If _lst.Count > 0 Then
                s = _lst.Last().MemberSession_ID
            End If

            Return s
        End Get
        Set(ByVal value As Long)

        End Set
    End Property
    ''' <summary>
    ''' Always 0, so an aggregate never reports carried-over tickets.
    ''' </summary>
    Public ReadOnly Property PreviousSessionTicketsIn As Long Implements ISessionWithStartEnd.PreviousSessionTicketsIn
        Get
            Return 0
        End Get
    End Property


    ''' <summary>
    ''' Always reads 0 and discards assignments.
    ''' </summary>
    Public Property LastMeterData_ID As Long Implements ISessionWithStartEnd.LastMeterData_ID
        Get
            Return 0
        End Get
        Set(value As Long)
        End Set
    End Property
    ''' <summary>
    ''' An unassigned Date is used when empty, so callers get Date.MinValue rather than DATENOTSET.
    ''' </summary>
    Public Property LastWGDUpdateTime As Date Implements ISessionWithStartEnd.LastWGDUpdateTime
        Get
            Dim s As Date
            If _lst.Count > 0 Then
                s = _lst.Last().LastWGDUpdateTime
            End If
            Return s
        End Get
        Set(value As Date)
        End Set
    End Property
    Public Property TimedOutLowCashable As Boolean Implements ISessionWithStartEnd.TimedOutLowCashable

    ''' <summary>
    ''' Label/value pairs are concatenated with no separator between them, e.g. "TotalFundsIn
    ''' :100Cash_In :50…".
    ''' </summary>
    Public Overrides Function ToString() As String
        Return "TotalFundsIn :" & Me.TotalFundsIn &
               "Cash_In :" &
                Me.Cash_In & "ElectronicFundsIn :" & Me.ElectronicFundsIn & "TicketedFundsIn :" & Me.TicketedFundsIn &
               "Turnover :" & Me.Turnover & "GameAndSAPWon :" & Me.GameAndSAPWon & "WinsMeter :" & Me.WinsMeter &
               "CardTimeStart :" & Me.CardTimeStart
    End Function

    Private _lstegm As List(Of IEGM)
    ''' <summary>
    ''' Same order as SessionIDs, but as numbers for callers that need a list instead of text.
    ''' </summary>
    Public Function SessionIdlist() As List(Of Long)
        Dim rs As New List(Of Long)
        For Each o In _lst
            rs.Add(o.Session_ID)

        Next
        Return rs
    End Function
    Public Function GetEgmList() As List(Of IEGM)
        Return _lstegm
    End Function

End Class
