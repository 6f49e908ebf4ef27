' Holds one member's card session at an electronic gaming machine as a row of the
' TempMemberSessions table, keyed on MemberSession_ID. Meter totals (cash in, turnover, wins,
' games played) grow through UpdateFromWgDirect, which also records the changed column names so
' the caller can save only those columns. SaveSwipeOut closes the session and stores just its
' three card-out columns. TimeatMachine must run before TimeatMachineatAlert, CSV or ToString,
' because it sets the AlertCheckTime those read. ShouldincludeIntotals decides, against the
' previous session, whether this session counts toward a running total and whether that total
' should restart.
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.ComponentModel.DataAnnotations
Imports NMPApp
Imports SQLLib
Imports DAL.Serv
Imports NMPApp.MemSess
Imports Newtonsoft.Json

Namespace OBJ
Public Class TempMemberSession : Inherits SqlObject : Implements IMemberSession, IMemberSessionEx, ISessionWithStartEnd
    ''' <summary>
    ''' Created on first read and then shared by every instance, so the column-name strings exist
    ''' once per process.
    ''' </summary>
    Shared _Prop As lProp
    Public Shared ReadOnly Property Prop() As lProp
        Get
            If _Prop Is Nothing Then _Prop = New lProp
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' 1/1/1900 serves as the "not yet set" date here, the same sentinel CardTimeFinish is tested
    ''' against below.
    ''' </summary>
    Public Property FirstUpdateTime As DateTime = #1/1/1900# Implements IMemberSessionBase.FirstUpdateTime
    Public Property LastCashable As Long
    Public Property TimedOutLowCashable As Boolean Implements IMemberSessionEx.TimedOutLowCashable, ISessionWithStartEnd.TimedOutLowCashable
    Public Property LastMeterData_ID As Long
    Public Property FirstMeterData_ID As Long
    Public Property MemberData_ID_Out As Long
    Public Property LastCashOut As Long
    Public Property TicketsOut As Long
    Public Property HasLaterCardIn As DateTime
    Public Property MemberData_ID_In As Long
    Public Property MovementStatus As NMPApp.Misc.CardInOutStatus
    Public Property MachineId As String = ""
    Public Property MemberName As String = "" Implements IMemberSessionEx.MemberName
    Public Property LastWGDUpdateTime As DateTime = #1/1/1900# Implements IMemberSessionEx.LastWGDUpdateTime, ISessionWithStartEnd.LastWGDUpdateTime
    Public Property TempMemberOut_ID As Long = 0
    Public Property FirstWatchGroupData_ID As Long

    Private _Games_Played As Long
    Public Overridable Property GamesPlayed As Long Implements IWatchGroupData.GamesPlayed
        Get
            Return _Games_Played
        End Get
        Set(value As Long)
            _Games_Played = value
        End Set
    End Property

    Public Property LastWatchGroupData_ID As Long Implements ISessionWithStartEnd.LastWatchGroupData_ID, IMemberSessionBase.LastWatchGroupData_ID
    ''' <summary>
    ''' Starts at DATENOTSET, so HasCardOut stays False until SaveSwipeOut assigns a real card time.
    ''' </summary>
    Public Property CardOutTime As DateTime = CR.DateFMT.DATENOTSET Implements IMemberSessionEx.CardOutTime
    Public Property EGM_ID As Integer Implements IMemberSessionBase.EGM_ID

    Protected _TempMember_ID As Long
    Protected _MemberId As String
    Protected _CardTimeStart As DateTime
    Protected _CardTimeFinish As DateTime

    Public Overridable Property TempMember_ID As Long Implements IMemberSessionBase.TempMember_ID
        Get
            Return _TempMember_ID
        End Get
        Set(value As Long)
            _TempMember_ID = value
        End Set
    End Property
    Public Overridable Property MemberId As String Implements IMemberSessionEx.MemberId
        Get
            Return _MemberId
        End Get
        Set(value As String)
            _MemberId = value
        End Set
    End Property
    Public Overridable Property CardTimeStart As DateTime Implements ISessionWithStartEnd.CardTimeStart, IMemberSessionBase.CardTimeStart
        Get
            Return _CardTimeStart
        End Get
        Set(value As DateTime)
            _CardTimeStart = value
        End Set
    End Property
    Public Overridable Property CardTimeFinish As DateTime Implements ISessionWithStartEnd.CardTimeFinish, IMemberSessionBase.CardTimeFinish
        Get
            Return _CardTimeFinish
        End Get
        Set(value As DateTime)
            _CardTimeFinish = value
        End Set
    End Property

    Public Overridable Property Cash_In As Long Implements IWatchGroupData.Cash_In
    Public Overridable Property ElectronicFundsIn As Long Implements IWatchGroupData.ElectronicFundsIn
    Public Overridable Property TicketedFundsIn As Long Implements IWatchGroupData.TicketedFundsIn
    Public Overridable Property Funds_Out As Long Implements IWatchGroupData.FundsOut, IMemberSessionEx.FundsOut
    Public Overridable Property Turnover As Long Implements IWatchGroupData.Turnover
    Public Overridable Property GameAndSAPWon As Long Implements IWatchGroupData.GameAndSAPWon
    Public Overridable Property WinsMeter As Long Implements IWatchGroupData.WinsMeter

    ''' <summary>
    ''' Only delegates to the base class, so that the base key can also serve as
    ''' IMemberSession.PrimaryKey.
    ''' </summary>
    Public Overrides Property PrimaryKey As Object Implements IMemberSession.PrimaryKey
        Get
            Return MyBase.PrimaryKey
        End Get
        Set(value As Object)
            MyBase.PrimaryKey = value
        End Set
    End Property
    ''' <summary>
    ''' The table and key column the SqlObject base uses to read and write this row.
    ''' </summary>
    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "TempMemberSessions"
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "MemberSession_ID"
        End Get
    End Property
    ''' <summary>
    ''' Every save helper below goes through this one shared service instance.
    ''' </summary>
    Public Shared ReadOnly Property Srv As TempMemberSessionSv
        Get
            Return TempMemberSessionSv.Inst
        End Get
    End Property
    Public Sub SaveMe()
        Srv.SaveObject(Me)
    End Sub
    Public Sub SaveObjectProps(ParamArray lst As String())
        Srv.SaveObjectprops(Me, lst, "")
    End Sub
    Public Sub SaveObjectOneprop(prop As String)
        Srv.SaveObjectOneProperty(Me, prop)
    End Sub
    ''' <summary>
    ''' Reads and writes the base PrimaryKey, so this Long and PrimaryKey are always the same value.
    ''' </summary>
    Public Property MemberSession_ID As Long Implements IMemberSessionBase.MemberSession_ID
        Get
            Return PrimaryKey
        End Get
        Set(ByVal value As Long)
            PrimaryKey = value
        End Set
    End Property
    Public Property WasAdded As Boolean Implements IMemberSession.WasAdded
    Public Function TimeatMachineatAlert() As String
        Dim dtdiff = AlertCheckTime - CardTimeStart
        ' Hours are counted in total, so a span of 25h30m prints as 25:30:00. AlertCheckTime is
        ' set only by TimeatMachine, so call that first.
        Return String.Format("{0:00}:{1:mm\:ss}", Math.Floor(dtdiff.TotalHours), dtdiff)
    End Function
    Public Function ActualTimeatMachine() As String
        ' A finish of 1/1/1900 means the card is still in, so the time is reported as zero rather
        ' than as a negative span.
        If CardTimeFinish <> #1/1/1900# Then
            Dim dtdiff = CardTimeFinish - CardTimeStart
            Return String.Format("{0:00}:{1:mm\:ss}", Math.Floor(dtdiff.TotalHours), dtdiff)
        End If
        Return "00:00:00"
    End Function
    ''' <summary>
    ''' True once a card-out time has been stored, for example by SaveSwipeOut.
    ''' </summary>
    ReadOnly Property HasCardOut As Boolean Implements IMemberSessionBase.HasCardOut
        Get
            Return CardOutTime <> CR.DateFMT.DATENOTSET
        End Get
    End Property

    Public Property NetTotalFundsInd As Double Implements IMemberSessionEx.NetTotalFundsInd

    Public ReadOnly Property NetWinLoss As Long Implements IMemberSessionEx.NetWinLoss
        Get
            ' For example, 500 game and SAP won plus 200 wins minus 1000 turnover gives -300.
            Return GameAndSAPWon + WinsMeter - Turnover
        End Get
    End Property

    ''' <summary>
    ''' Always computed from the three fund meters, e.g. 100 tickets + 50 cash + 25 electronic =
    ''' 175; assigned values are ignored and nothing is stored.
    ''' </summary>
    Public Property TotaFundsIn As Long Implements IMemberSessionEx.TotaFundsIn, ISessionWithStartEnd.TotalFundsIn
        Get
            Return TicketedFundsIn + Cash_In + ElectronicFundsIn
        End Get
        Set(value As Long)
        End Set
    End Property

    Public Property PSAlertData_ID As Long Implements ISessionWithStartEnd.PSAlertData_ID
    ''' <summary>
    ''' Starts as an empty list, so callers can add to it without a null check.
    ''' </summary>
    Public Property FinalSessList As List(Of ISessionWithStartEnd) = New List(Of ISessionWithStartEnd) Implements ISessionWithStartEnd.FinalSessList
    Public Property Session_ID As Long Implements ISessionWithStartEnd.Session_ID
    Public Property ResetNo As Long Implements ISessionWithStartEnd.ResetNo
    ''' <summary>
    ''' Another view of PrimaryKey for ISessionWithStartEnd; assigning to it changes nothing.
    ''' </summary>
    Public Property MemberSession_ID1 As Long Implements ISessionWithStartEnd.MemberSession_ID
        Get
            Return PrimaryKey
        End Get
        Set(value As Long)

        End Set
    End Property
    ''' <summary>
    ''' Each meter is increased by the delta in wg, but LastWatchGroupData_ID is overwritten with
    ''' wg's id. Every call appends the same nine column names to lstprop, so a list reused across
    ''' calls collects duplicates. Most lines write the backing fields of the auto-properties, which
    ''' skips any override of the Overridable setters; Cash_In and Funds_Out go through their
    ''' properties instead.
    ''' </summary>
    Sub UpdateFromWgDirect(wg As TempWGDataDirect, lstprop As List(Of String))
        Cash_In += wg.Cash_In : lstprop.Add(Prop.Cash_In)
        _LastWatchGroupData_ID = wg.WatchGroupData_ID : lstprop.Add(Prop.LastWatchGroupData_ID)

        Funds_Out += wg.FundsOut : lstprop.Add(Prop.Funds_Out)

        _Games_Played += wg.GamesPlayed : lstprop.Add(Prop.Games_Played)
        _GameAndSAPWon += wg.GameAndSAPWon : lstprop.Add(Prop.GameAndSAPWon)
        _ElectronicFundsIn += wg.ElectronicFundsIn : lstprop.Add(Prop.ElectronicFundsIn)
        _TicketedFundsIn += wg.TicketedFundsIn : lstprop.Add(Prop.TicketedFundsIn)
        _Turnover += wg.Turnover : lstprop.Add(Prop.Turnover)
        _WinsMeter += wg.WinsMeter : lstprop.Add(Prop.WinsMeter)

    End Sub
    ''' <summary>
    ''' Two sessions are equal when their primary keys are equal, compared with Object.Equals, so
    ''' boxed Longs with the same value match.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        Dim tmsess = TryCast(obj, TempMemberSession)

        Return tmsess IsNot Nothing AndAlso EqualityComparer(Of Object).Default.Equals(PrimaryKey, tmsess.PrimaryKey)

    End Function
    ''' <summary>
    ''' Counts only Cash_In, not electronic or ticketed funds; e.g. 1000 + 300 - 800 - 200 = 300.
    ''' </summary>
    Public ReadOnly Property NetFundsTakeOffFundsout As Long
        Get
            Return Cash_In + GameAndSAPWon - Turnover - Funds_Out
        End Get
    End Property
    ''' <summary>
    ''' Same as above without the Funds_Out deduction; with the same numbers it gives 500.
    ''' </summary>
    Public ReadOnly Property NetFundsIgnoreFundsout As Long
        Get
            Return Cash_In + GameAndSAPWon - Turnover
        End Get
    End Property
    ''' <summary>
    ''' Finish time and card-out time both take the swipe's card time. Only these three columns are
    ''' written, so other unsaved changes on this object are not persisted here.
    ''' </summary>
    Public Sub SaveSwipeOut(md As TempMemDataDirect)
        CardTimeFinish = md.CardTime
        CardOutTime = md.CardTime
        TempMemberOut_ID = md.TempMember_ID
        With Prop
            TempMemberSessionSv.Inst.SaveObjectThreeProperties(Me, .CardOutTime, .CardTimeFinish, .TempMemberOut_ID)
        End With
    End Sub

    ''' <summary>
    ''' Measures to the card-out time when the session has ended, otherwise to dtnow. Either way the
    ''' end point is kept in AlertCheckTime. Example: start 10:00, finish unset, dtnow 12:30 gives
    ''' 2:30 and AlertCheckTime 12:30.
    ''' </summary>
    Public Function TimeatMachine(dtnow As DateTime) As TimeSpan
        If CardTimeFinish <> #1/1/1900# Then
            TimeatMachine = (CardTimeFinish) - CardTimeStart
            AlertCheckTime = CardTimeFinish
        Else
            AlertCheckTime = dtnow
            TimeatMachine = dtnow - CardTimeStart
        End If
    End Function


    ''' <summary>
    ''' With no previous session this always returns True. It returns False when prev is this same
    ''' row, or when the session has no watch group data at either end. bshouldresettotal is only
    ''' ever set to True, so the caller must start it as False.
    ''' </summary>
    Public Function ShouldincludeIntotals(breakminutes As Integer, prev As TempMemberSession, ByRef bshouldresettotal As Boolean) As Boolean
        If prev IsNot Nothing Then
            If prev.PrimaryKey = PrimaryKey Then Return False
            If FirstWatchGroupData_ID = 0 AndAlso LastWatchGroupData_ID = 0 Then Return False
            If prev.CardTimeFinish <> #1/1/1900# Then
                ' Example: prev finished 14:00 with breakminutes 30; a start at 14:45 is after
                ' 14:30, so the total restarts, while a start at 14:20 keeps it.
                If CardTimeStart > prev.CardTimeFinish.AddMinutes(breakminutes) Then bshouldresettotal = True
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Header for CSV(): the same 17 fields in the same order, separated by ", " where the data
    ''' rows use ",".
    ''' </summary>
    Public Shared Function CSVColumns() As String
        Return "PrimaryKey" _
            & ", CardTimeStart" & ", CardTimeFinish" _
            & ", EGM_ID" _
            & ", Cash_In" & ", ElectronicFundsIn" _
            & ", TicketedFundsIn" & ", Funds_Out" _
            & ", Turnover" & ", GameAndSAPWon" & ", WinsMeter" _
                & ", LastWatchGroupData_ID" _
            & ", LastWGDUpdateTime" _
            & ", Games_Played" _
            & ", FirstWatchGroupData_ID" _
            & ", ActualTimeatMachine" _
           & ", TimeatmachineatAlert"
    End Function

    ''' <summary>
    ''' Start and finish show only the time of day, so sessions that cross midnight lose their
    ''' dates. LastWGDUpdateTime uses the default Date-to-string conversion.
    ''' </summary>
    Public Function CSV() As String
        Return PrimaryKey.ToString() & "," & Format(CardTimeStart, "HH:mm:ss") & "," & Format(CardTimeFinish, "HH:mm:ss") _
                & "," & EGM_ID _
            & "," & Cash_In & "," & ElectronicFundsIn _
            & "," & TicketedFundsIn & "," & Funds_Out _
            & "," & Turnover & "," & GameAndSAPWon & "," & WinsMeter _
            & "," & LastWatchGroupData_ID _
            & "," & LastWGDUpdateTime _
            & "," & GamesPlayed _
            & "," & FirstWatchGroupData_ID _
             & "," & ActualTimeatMachine() _
            & "," & TimeatMachineatAlert()

    End Function

    ''' <summary>
    ''' Produces exactly the same text as CSV(), so it needs the same TimeatMachine call first.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return PrimaryKey.ToString() & "," & Format(CardTimeStart, "HH:mm:ss") & "," & Format(CardTimeFinish, "HH:mm:ss") _
                & "," & EGM_ID _
            & "," & Cash_In & "," & ElectronicFundsIn _
            & "," & TicketedFundsIn & "," & Funds_Out _
            & "," & Turnover & "," & GameAndSAPWon & "," & WinsMeter _
            & "," & LastWatchGroupData_ID _
            & "," & LastWGDUpdateTime _
            & "," & GamesPlayed _
            & "," & FirstWatchGroupData_ID _
             & "," & ActualTimeatMachine() _
            & "," & TimeatMachineatAlert()
    End Function

    ''' <summary>
    ''' Set only by TimeatMachine; it stays at its default until then.
    ''' </summary>
    Public Overridable Property AlertCheckTime As Date
    Public Property Nexttms As TempMemberSession

    ''' <summary>
    ''' Column names passed to the partial-save calls. Games_Played differs from the GamesPlayed
    ''' property name, so use these fields rather than property names when building a list of
    ''' columns to save.
    ''' </summary>
    Public Class lProp : Inherits PropListBase
        Public TempMember_ID As String = "TempMember_ID"
        Public MemberId As String = "MemberId"
        Public CardTimeStart As String = "CardTimeStart"
        Public CardTimeFinish As String = "CardTimeFinish"
        Public EGM_ID As String = "EGM_ID"
        Public CardOutTime As String = "CardOutTime"
        Public Cash_In As String = "Cash_In"
        Public ElectronicFundsIn As String = "ElectronicFundsIn"
        Public TicketedFundsIn As String = "TicketedFundsIn"
        Public Funds_Out As String = "Funds_Out"
        Public Turnover As String = "Turnover"
        Public GameAndSAPWon As String = "GameAndSAPWon"
        Public WinsMeter As String = "WinsMeter"
        Public LastWatchGroupData_ID As String = "LastWatchGroupData_ID"
        Public Games_Played As String = "Games_Played"
        Public FirstWatchGroupData_ID As String = "FirstWatchGroupData_ID"
        Public TempMemberOut_ID As String = "TempMemberOut_ID"
        Public LastWGDUpdateTime As String = "LastWGDUpdateTime"
        Public MachineId As String = "MachineId"
        Public MemberName As String = "MemberName"
        Public MovementStatus As String = "MovementStatus"
        Public MemberData_ID_In As String = "MemberData_ID_In"
        Public HasLaterCardIn As String = "HasLaterCardIn"
        Public LastCashOut As String = "LastCashOut"
        Public TicketsOut As String = "TicketsOut"
        Public MemberData_ID_Out As String = "MemberData_ID_Out"
        Public FirstMeterData_ID As String = "FirstMeterData_ID"
        Public LastMeterData_ID As String = "LastMeterData_ID"
        Public TimedOutLowCashable As String = "TimedOutLowCashable"
        Public LastCashable As String = "LastCashable"
        Public Session_ID As String = "Session_ID"
        Public FirstUpdateTime As String = "FirstUpdateTime"
    End Class
End Class

End Namespace
