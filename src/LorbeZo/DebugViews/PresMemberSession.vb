' Wraps one member card session row with display-ready values: money fields scaled down by 100,
' card-in and card-out text, a trading-day start, initials and a time-at-machine string. Machine,
' site and venue details are read through EGM_Parent, and fall back to empty text or Linked when
' it is absent. Sessions can be grouped: AddPress on a parent stores each child in the parent's
' groupHolder and points the child back at the parent. SessionCount and ActiveSessionCount
' therefore give the same group-wide numbers whether read on the parent or on any child. The
' MachineId and FirstUpdateTime overrides ignore assigned values and derive their result from
' other fields.
Namespace DebugViews


    ''' <summary>
    ''' Class holds the lists of Session Details from the temp_member_session and temp_member_data_direct table
    ''' </summary>
    Public Class PresMemberSession
        Inherits DAL.OBJ.TempMemSessDirect

#Region "Shared Variables"

        ''' <summary>
        ''' Start of the trading day, used by CardStartDate. Being shared, a change here affects
        ''' every instance.
        ''' </summary>
        Public Shared OpenTime As TimeSpan = New TimeSpan(8, 0, 0)

#End Region

        ''' <summary>
        ''' Parent set by AddPress; when present, the session counts are read from the parent's
        ''' group instead of this instance's own holder.
        ''' </summary>
        Private _parentsf As PresMemberSession

        Public ReadOnly Property SiteParent As DAL.OBJ.Site
            Get
                If EGM_Parent IsNot Nothing Then
                    Return EGM_Parent.Site_Parent
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Public ReadOnly Property MachineType As NMPApp.MachineTypes
            Get
                If EGM_Parent IsNot Nothing Then
                    Return EGM_Parent.MachineType
                End If
                ' With no EGM attached, the machine is reported as Linked.
                Return NMPApp.MachineTypes.Linked
            End Get
        End Property


        Public ReadOnly Property AverageBet As Double
            Get
                ' Zero games returns 0 rather than dividing by zero; otherwise, a stored Turnover
                ' of 5000 gives 50.00 over 20 games, an average of 2.5.
                Select Case GamesPlayed
                    Case 0
                        Return 0
                    Case Else
                        Return TurnoverDec / GamesPlayed
                End Select
            End Get
        End Property

        Public ReadOnly Property CardStartDate As Date
            Get
                Dim cts = CardTimeStart
                ' Only a time strictly after 08:00 keeps the same date, so 09:15 maps to 08:00
                ' that day, while 02:30 and exactly 08:00 map to 08:00 of the day before.
                If cts.TimeOfDay > OpenTime Then
                    Return cts.Date + OpenTime
                Else
                    Return cts.Date.AddDays(-1) + OpenTime
                End If
            End Get
        End Property
        Public Overrides ReadOnly Property GetTableName As String
            Get
                ' An empty _TableName means no override has been set, so the base table name is
                ' used.
                If _TableName = "" Then
                    Return MyBase.GetTableName
                Else
                    Return _TableName
                End If
            End Get
        End Property

        Public ReadOnly Property NetFundsDec As Decimal
            Get
                ' Amount won less amount bet, both already scaled down by 100, so a losing session
                ' gives a negative value.
                Return GamesandSAPWonDec - TurnoverDec
            End Get
        End Property


        Public Sub AddPress(pms As PresMemberSession)
            ' Setting the back-reference makes the child's SessionCount and ActiveSessionCount
            ' read this parent's list.
            pms._parentsf = Me
            _groupHolder.AddRes(pms)
        End Sub

        Public Sub New()

            ' Each session starts with its own empty group, so counts work before or without
            ' AddPress.
            _groupHolder = New groupHolder
        End Sub

        Public Overrides Property MachineId As String
            Get
                ' The setter discards its value; the id comes only from EGM_Parent, or is empty
                ' without one.
                If EGM_Parent Is Nothing Then Return ""
                Return EGM_Parent.MachineID
            End Get
            Set(value As String)
            End Set
        End Property

        Public ReadOnly Property SessionCount As Integer
            Get
                ' A child reports the size of its parent's group; a parent or standalone session
                ' reports its own list, which holds only what AddPress put there.
                If _parentsf IsNot Nothing Then
                    Return _parentsf._groupHolder.Lstpres.Count
                End If
                Return _groupHolder.Lstpres.Count
            End Get
        End Property

        Public ReadOnly Property ActiveSessionCount As Integer
            Get
                If _parentsf IsNot Nothing Then
                    Return _parentsf._groupHolder.ActiveSessionCount
                End If
                Return _groupHolder.ActiveSessionCount
            End Get
        End Property

        Private _groupHolder As groupHolder

        Public ReadOnly Property CardFinishView As String
            Get
                ' Unset times hold a placeholder date and show as empty text; others show day name
                ' and time of day, e.g. "Mon 14:05:09".
                If CardTimeFinish = #1/1/1900# Then Return ""
                Return CardTimeFinish.ToString("ddd HH:mm:ss")
            End Get
        End Property
        Public ReadOnly Property CardStartView As String
            Get
                If CardTimeStart = #1/1/1900# Then Return ""
                Return CardTimeStart.ToString("ddd HH:mm:ss")
            End Get
        End Property

        Public ReadOnly Property CashInDec As Decimal
            Get
                Return Cash_In / 100
            End Get

        End Property
        Public ReadOnly Property ElectronicFundsInDec As Decimal
            Get
                Return ElectronicFundsIn / 100
            End Get

        End Property

        Public ReadOnly Property TicketFundsinDec As Decimal
            Get
                Return TicketedFundsIn / 100
            End Get

        End Property

        Public ReadOnly Property TotalFundsInDec As Decimal
            Get
                ' Adds the three raw in-fields before scaling, e.g. 1000 + 250 + 0 gives 12.50.
                Return (Cash_In + ElectronicFundsIn + TicketedFundsIn) / 100
            End Get

        End Property

        Public ReadOnly Property TotalFundsOutDec As Decimal
            Get
                Return Funds_Out / 100
            End Get
        End Property
        Public ReadOnly Property TicketFundsOutDec As Decimal
            Get
                Return TicketsOut / 100
            End Get

        End Property
        Public ReadOnly Property FundsOutNotToEGMDec As Decimal
            Get
                ' Funds out less the ticketed part, e.g. 3000 out with 1000 as tickets gives
                ' 20.00.
                Return (Funds_Out - TicketsOut) / 100
            End Get

        End Property

        Public ReadOnly Property SiteName As String
            Get
                If EGM_Parent IsNot Nothing Then Return EGM_Parent.SiteName
                Return ""
            End Get
        End Property

        Public ReadOnly Property Venueid As String
            Get
                If EGM_Parent IsNot Nothing Then Return EGM_Parent.VenueId
                Return ""
            End Get
        End Property


        Public ReadOnly Property TurnoverDec As Double
            Get
                Return Turnover / 100
            End Get

        End Property

        Public ReadOnly Property GamesandSAPWonDec As Double
            Get
                Return GameAndSAPWon / 100
            End Get

        End Property

        Public Overrides ReadOnly Property GetTypeLookup As System.Type
            Get
                Return GetType(DAL.OBJ.TempMemSessDirect)
            End Get
        End Property

        Public ReadOnly Property CardStatus As String
            Get

                ' The two known states get fixed text; any other state shows its enum name with
                ' underscores turned into spaces.
                Select Case MovementStatus
                    Case NMPApp.Misc.CardInOutStatus.Card_In
                        Return "Card In"
                    Case NMPApp.Misc.CardInOutStatus.Session_Complete
                        Return "Session Complete"
                    Case Else
                        Return MovementStatus.ToString.Replace("_", " ")
                End Select
            End Get
        End Property

        Public ReadOnly Property Initials As String
            Get
                ' Splitting on single spaces yields empty pieces for repeated spaces, which the
                ' length check skips, so "Xa  Yb" with member id 7 gives "XY-7".
                Dim nm = MemberName.Split(" ")
                Dim ret As String = ""
                For Each item In nm
                    If item.Length > 0 Then ret += item(0)
                Next
                Return ret + "-" + MemberId
            End Get
        End Property

        <ComponentModel.DisplayName("Last Cashable")>
        Public ReadOnly Property LastCashableDec As Double
            Get
                Return LastCashable / 100
            End Get

        End Property

        Public Overrides Property FirstUpdateTime As Date
            Get
                Dim uptime = MyBase.FirstUpdateTime
                ' With no recorded update, card-in time stands in, giving TimeAtMachineString a
                ' start point.
                If uptime = #1/1/1900# Then Return CardTimeStart
                Return uptime
            End Get
            Set(value As Date)
            End Set
        End Property

        Public ReadOnly Property TimeAtMachineString As String
            Get
                ' The end point is the last update, falling back to card-in time; if both are
                ' unset there is nothing to show.
                Dim lastupdtime = LastWGDUpdateTime
                If lastupdtime = #1/1/1900# Then lastupdtime = CardTimeStart
                If lastupdtime = #1/1/1900# Then Return ""
                Dim tam = lastupdtime - FirstUpdateTime

                ' For a first update at 10:00 and a last at 10:45 the span is 45 minutes. A zero
                ' or negative span falls back to card-out minus card-in, or to empty text while
                ' the card is still in.
                If tam.Ticks <= 0 Then
                    If CardTimeFinish = #1/1/1900# Then Return ""
                    tam = CardTimeFinish - CardTimeStart
                End If

                Return tam.hhmmssString

            End Get
        End Property

        ''' <summary>
        ''' Holds the sessions of one group; AddPress fills the parent's instance.
        ''' </summary>
        Public Class groupHolder

            Public Sub New()
                Lstpres = New List(Of PresMemberSession)
            End Sub

            Private _Lstpres As List(Of PresMemberSession)

            Public Property Lstpres() As List(Of PresMemberSession)
                Get
                    Return _Lstpres
                End Get
                Set(ByVal value As List(Of PresMemberSession))
                    _Lstpres = value
                End Set
            End Property


            Public Sub AddRes(pms As PresMemberSession)
                Lstpres.Add(pms)
            End Sub


            Public ReadOnly Property ActiveSessionCount As Integer
                Get

                    ' Counts members with any games played, using the property's own name as the
                    ' running total, which starts at 0, so an empty list gives 0.
                    For Each a In Lstpres
                        If a.GamesPlayed <> 0 Then
                            ActiveSessionCount += 1
                        End If

                    Next

                End Get
            End Property

        End Class

    End Class


End Namespace
