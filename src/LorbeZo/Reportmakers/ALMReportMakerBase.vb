' Builds the data behind AML alert reports. SessionHolderbase wraps either an alert or a
' current-meter record, plus the alert's EGM. It loads the WGD rows for the related sessions on
' demand and exposes totals and member details. Each of these comes from a temporary member
' session when one is loaded, and otherwise from summing the rows. GetMemberdata turns WGD rows
' into card-in and card-out MemberDataDirect entries by loading member sessions by primary key.
' When none are found, it falls back to temporary sessions.
Imports LorbeZo.ReportObjects
Imports DevExpress.XtraReports.UI
Imports NMPApp.Output
Imports DAL.OBJ
Imports DAL.Serv
Imports CR
Imports CR.Dicts
Imports SQLLib
Imports NMPDAL
Imports PSApp
Imports NMPApp

Namespace Reportmakers
    Public Class ALMReportMakerBase

        ''' <summary>
        ''' GetTypeLookup reports the base MemberSessionsDir type rather than this subclass.
        ''' AddTolist turns one loaded session into feed entries.
        ''' </summary>
        Public Class MemberSessionsDirlogic
            Inherits MemberSessionsDir
            Public Overrides ReadOnly Property GetTypeLookup As Type
                Get
                    Return GetType(MemberSessionsDir)
                End Get
            End Property

            ''' <summary>
            ''' Always appends a CardsIn entry stamped with CardTimeStart. It appends a CardsOut
            ''' entry stamped with CardTimeFinish only when CardOutTime is not the default Date, so
            ''' an open session gives one entry and a closed one gives two. The game session ID
            ''' comes from the caller, so the same member session can be attributed to whichever
            ''' session the caller passes.
            ''' </summary>
            Friend Sub AddTolist(lst As List(Of MemberDataDirect), sessionid As Long)
                Dim x As New MemberDataDirect
                x.MemberId = MemberId
                x.MemberName = MemberName
                x.ReadTime = CardTimeStart
                x.Session_ID = sessionid
                x.NotifyType = NotifyTypes.CardsIn
                lst.Add(x)
                ' New Date is the default Date value, which serves here as "card-out not
                ' recorded".
                If CardOutTime <> New Date Then
                    x = New MemberDataDirect
                    x.Session_ID = sessionid
                    x.MemberId = MemberId
                    x.MemberName = MemberName
                    x.ReadTime = CardTimeFinish
                    x.NotifyType = NotifyTypes.CardsOut
                    lst.Add(x)
                End If
            End Sub

        End Class

        ''' <summary>
        ''' Temporary-session counterpart of MemberSessionsDirlogic, with the same type lookup and
        ''' entry building.
        ''' </summary>
        Public Class TempMemSessDirectlogic
            Inherits TempMemSessDirect

            Public Overrides ReadOnly Property GetTypeLookup As Type
                Get
                    Return GetType(TempMemSessDirect)
                End Get
            End Property

            ''' <summary>
            ''' Same rule as the permanent-session version: one CardsIn entry, plus a CardsOut entry
            ''' only when CardOutTime has been set.
            ''' </summary>
            Friend Sub AddTolist(lst As List(Of MemberDataDirect), sessionid As Long)
                Dim x As New MemberDataDirect
                x.MemberId = MemberId
                x.MemberName = MemberName
                x.ReadTime = CardTimeStart
                x.Session_ID = sessionid
                x.NotifyType = NotifyTypes.CardsIn
                lst.Add(x)
                If CardOutTime <> New Date Then
                    x = New MemberDataDirect
                    x.MemberId = MemberId
                    x.MemberName = MemberName
                    x.ReadTime = CardTimeFinish
                    x.Session_ID = sessionid
                    x.NotifyType = NotifyTypes.CardsOut
                    lst.Add(x)
                End If
            End Sub
        End Class

        'currently used to get Member datafrom Agent ejections
        Public Shared Function GetMemberdata(sessionid As Long, lst As IList) As IList
            ' TryCast gives Nothing for any list that is not a List(Of WGD). Then nothing is
            ' collected and an empty list is returned.
            Dim wgds = TryCast(lst, List(Of WGD))

            ' This placeholder is replaced by the primary-key lookup below whenever any member
            ' session IDs were collected.
            Dim sessions As New List(Of MemberSessionsDirlogic)
            Dim sess As New List(Of Long)
            Dim membData As New List(Of MemberDataDirect)
            ' Maps each member session ID to game session IDs. Because a key is added only when
            ' sess does not already hold it, each key receives only the first Session_ID seen.
            ' Example: rows (member 9, session 5) then (member 9, session 7) map 9 to [5] only.
            Dim d As New DictionaryOfList(Of Long, Long)
            Dim olist As New List(Of Long)
            If wgds IsNot Nothing Then
                For Each w In wgds
                    ' A sessionid of -1 takes rows from every session; any other value keeps only
                    ' rows of that session. In both branches, MemberSession_ID values of zero or
                    ' below are skipped.
                    If sessionid <> -1 Then
                        If w.Session_ID = sessionid Then
                            Dim x = w.MemberSession_ID
                            If x > 0 AndAlso Not sess.Contains(x) Then
                                sess.Add(x)
                                d.Add(x, w.Session_ID)
                            End If
                        End If
                    Else
                        Dim x = w.MemberSession_ID
                        If x > 0 AndAlso Not sess.Contains(x) Then
                            sess.Add(x)
                            d.Add(x, w.Session_ID)
                        End If
                    End If
                Next
            End If
            If sess.Count > 0 Then

                ' One primary-key lookup for all collected member session IDs.
                sessions = MemberSessionsDirSv.Inst.Getbypks(Of MemberSessionsDirlogic)(sess)

                For Each s In sessions
                    If d.ContainsKey(s.MemberSession_ID) Then
                        ' Each loaded session emits its card entries once for every game session
                        ' ID mapped to it.
                        Dim y As List(Of Long) = d.ItemList(s.MemberSession_ID)
                        For Each z In y
                            s.AddTolist(membData, z)
                        Next
                    End If
                Next

                ' The temporary table is consulted only when no permanent session was found at
                ' all. If even one permanent session loads, IDs missing from it are not looked up
                ' in the temporary table.
                If sessions.Count = 0 Then
                    Dim tempsessions = TempMemSessDirectSv.Inst.GetBypks(Of TempMemSessDirectlogic)(sess)
                    For Each s In tempsessions
                        If d.ContainsKey(s.MemberSession_ID) Then
                            Dim y As List(Of Long) = d.ItemList(s.MemberSession_ID)
                            For Each z In y
                                s.AddTolist(membData, z)
                            Next
                        End If
                    Next
                End If

            End If

            Return membData
        End Function

        ''' <summary>
        ''' Holds one alert or meter record and derives report values from its WGD rows (Lst) and,
        ''' when present, its temporary member session (_tms). Most totals read Lst, so the first
        ''' total read triggers Getdatasource.
        ''' </summary>
        Public Class SessionHolderbase
            Implements IUniqueIDObject, IAlertSourceType, IFundsoutdata

            ''' <summary>
            ''' Taken from the alert's EGM_Parent or from the constructor argument. Site_ID,
            ''' VenueId, GMID, MachineId and the CSV string read it.
            ''' </summary>
            Protected _egm As EGM
            ''' <summary>
            ''' Stays Nothing when built from meter data. TimeAtMachine, FirstUpdateTime and
            ''' NotifyMeCSVSting read it without a null check.
            ''' </summary>
            Protected _ad As AlertData
            ''' <summary>
            ''' Cache behind Lst. Nothing means not yet loaded.
            ''' </summary>
            Private _lst1 As List(Of WGD)
            ''' <summary>
            ''' Temporary member session. Getdatasource sets it when a MemberData ID is nonzero, and
            ''' Memberid may load it later. Once set, Fundsin, Turnover, GamesPlayed, NetLoss and
            ''' the time properties switch to its figures.
            ''' </summary>
            Protected _tms As TempMemSessDirect
            Private _amc As AACurrentMeterData
            Private _jobj As Object

            ''' <summary>
            ''' Meter-data path: _ad stays Nothing. Site_ID is read from egm, so egm must not be
            ''' Nothing.
            ''' </summary>
            Public Sub New(amc As AACurrentMeterData, lstWgd As List(Of WGD), egm As EGM)
                _egm = egm
                _amc = amc
                Site_ID = _egm.Site_ID
            End Sub

            ''' <summary>
            ''' Alert path: the EGM comes from the alert's EGM_Parent, which must not be Nothing
            ''' because Site_ID is read from it.
            ''' </summary>
            Public Sub New(Ad As AlertData, lstWgd As List(Of WGD))
                _ad = Ad
                _egm = Ad.EGM_Parent
                Site_ID = _egm.Site_ID
            End Sub

            ''' <summary>
            ''' Passed only to the long-session query in Getdatasource. Subclasses can override it
            ''' to return True.
            ''' </summary>
            Protected Overridable ReadOnly Property UseTempDataOnly As Boolean
                Get
                    Return False
                End Get
            End Property

            ''' <summary>
            ''' Loads the WGD rows within one day either side of the record's update time. It uses
            ''' meter data when present, otherwise the alert, and its session primary keys are
            ''' tracked so the query can be checked.
            ''' </summary>
            Public Overridable Function Getdatasource() As List(Of WGD)
                Dim longsessionid As Long
                Dim updatetime As Date
                Dim memberdataid As Long
                Dim sessionpks As New List(Of Long)
                Dim foundsessions As New Dictionary(Of Long, Sessfound)
                Dim sessionid As Long
                Dim result As List(Of WGD)
                Dim lastsession As Long
                Dim grp As List(Of WGD)
                Dim anyinlist As Boolean
                If _amc IsNot Nothing Then
                    sessionid = _amc.Session_ID
                    longsessionid = _amc.LongSession_ID
                    memberdataid = _amc.MemberData_Id
                    updatetime = _amc.UpdateTime
                    sessionpks.Add(_amc.LongSession_ID)
                Else
                    sessionid = _ad.Session_ID
                    longsessionid = _ad.LongSession_ID
                    updatetime = _ad.updatedTime
                    memberdataid = _ad.MemberData_ID
                    sessionpks = _ad.SessionPkList
                    ' Only the alert path fills foundsessions. On the meter path it stays empty,
                    ' and the check below then depends only on anyinlist.
                    For Each pk As Long In sessionpks
                        If Not foundsessions.ContainsKey(pk) Then
                            foundsessions.Add(pk, New Sessfound(pk))
                        End If
                    Next
                End If
                ' Meter records and non-critical alerts query the whole long session. Critical
                ' alerts query only their single session.
                If _ad Is Nothing OrElse _ad.Severity <> AlertdataSeverity.Critical Then
                    result = WgdAllGetter.Inst.GetFromLongSession(Of WGDLogic, WGDAmdN)(longsessionid, updatetime.AddDays(-1), updatetime.AddDays(1), UseTempDataOnly)
                Else
                    result = WgdAllGetter.Inst.GetFromOnesession(Of WGDLogic, WGDAmdN)(sessionid, updatetime.AddDays(-1), updatetime.AddDays(1))
                End If
                grp = New List(Of WGD)
                anyinlist = False
                For Each w As WGD In result
                    ' Groups rows into runs of adjacent equal Session_ID, and each row's Wgdlist
                    ' points at its run's shared list. lastsession starts at 0, so a first row
                    ' with a nonzero Session_ID always opens a new run. Example: sessions 5,5,7,5
                    ' give runs [5,5], [7], [5].
                    If lastsession <> w.Session_ID Then
                        grp = New List(Of WGD)
                        grp.Add(w)
                        lastsession = w.Session_ID
                    Else
                        grp.Add(w)
                    End If
                    w.Wgdlist = grp
                    If sessionpks.Contains(w.Session_ID) Then
                        anyinlist = True
                    End If
                    If foundsessions.ContainsKey(w.Session_ID) Then
                        foundsessions(w.Session_ID).Found = True
                    End If
                Next
                ' Re-queries by the explicit session list when any tracked alert session was
                ' missing from the rows, or when no row belongs to sessionpks. Or evaluates both
                ' sides.
                If Not Sessfound.AllFound(foundsessions) Or Not anyinlist Then
                    result = WgdAllGetter.Inst.GetFromsessionList(Of WGDLogic, WGDAmdN)(sessionpks, updatetime.AddDays(-1), updatetime.AddDays(1))
                End If
                If memberdataid <> 0 Then
                    ' Loads the temporary member session here, so later member-based properties
                    ' use its figures instead of row sums.
                    _tms = TempMemSessDirectSv.Inst.GetOneFromMemberdataIdIn(Of TempMemSessDirect)(memberdataid)
                End If
                ' Rows are sorted by update time before the shared WGD helpers run on them.
                WGD.Sortbyupdatetime(Of WGD)(result)
                WGD.Ticketcolours.AddBackColourstoTickets(result)
                WGD.UpdateGroupingProperties(result)
                WGD.SessionObject.UpdateSessionObjects(Of WGD)(result)
                WGD.SetNetTotals(Of WGD)(result)
                Return result
            End Function

            ''' <summary>
            ''' Loads through Getdatasource on first read and caches the result. Assigning Nothing
            ''' makes the next read reload.
            ''' </summary>
            Public Property Lst As List(Of WGD)
                Get
                    If _lst1 Is Nothing Then
                        _lst1 = Getdatasource()
                    End If
                    Return _lst1
                End Get
                Set(value As List(Of WGD))
                    _lst1 = value
                End Set
            End Property

            Protected Sub getdata(updatetime As Date, MemberData_ID As Long, longsessionid As Long, lstWgd As List(Of WGD))
            End Sub

            Public Overridable Property Ad As AlertData
                Get
                    Return _ad
                End Get
                Set(value As AlertData)
                    _ad = value
                End Set
            End Property

            ''' <summary>
            ''' Sums Funds_Out across every row of Lst. Like the other row sums, a first read
            ''' triggers the load.
            ''' </summary>
            Public ReadOnly Property FundsOut As Long
                Get
                    Dim total As Long
                    For Each w As WGD In Lst
                        total = total + w.Funds_Out
                    Next
                    Return total
                End Get
            End Property

            Public ReadOnly Property ElectronicFundsIn As Long
                Get
                    Dim total As Long
                    For Each w As WGD In Lst
                        total = total + w.ElectronicFundsIn
                    Next
                    Return total
                End Get
            End Property

            Public ReadOnly Property TicketedFundsOut As Long
                Get
                    Dim total As Long
                    For Each w As WGD In Lst
                        total = total + w.TicketsOut
                    Next
                    Return total
                End Get
            End Property

            Public ReadOnly Property TicketedFundsIn As Long
                Get
                    Dim total As Long
                    For Each w As WGD In Lst
                        total = total + w.TicketedFundsIn
                    Next
                    Return total
                End Get
            End Property

            Public ReadOnly Property Cash_In As Long
                Get
                    Dim total As Long
                    For Each w As WGD In Lst
                        total = total + w.Cash_In
                    Next
                    Return total
                End Get
            End Property

            Public ReadOnly Property NotificationID As Integer Implements IAlertSourceType.NotificationID
                Get
                    If _ad IsNot Nothing Then
                        Return _ad.Notification_ID
                    Else
                        Return 0
                    End If
                End Get
            End Property

            Public ReadOnly Property AlertName As String Implements IAlertSourceType.AlertName
                Get
                    If _ad IsNot Nothing Then
                        Return _ad.AlertName
                    Else
                        Return ""
                    End If
                End Get
            End Property

            Public ReadOnly Property VenueId As String
                Get
                    If _egm IsNot Nothing Then
                        Return _egm.VenueId
                    Else
                        Return ""
                    End If
                End Get
            End Property

            Public ReadOnly Property GMID As String
                Get
                    If _egm IsNot Nothing Then
                        Return _egm.egmElectronicId
                    Else
                        Return ""
                    End If
                End Get
            End Property

            Public ReadOnly Property MachineId As String
                Get
                    If _egm IsNot Nothing Then
                        Return _egm.MachineID
                    Else
                        Return ""
                    End If
                End Get
            End Property

            Public Overridable ReadOnly Property MemberInfo As IMemberInfo
                Get
                    Return _tms
                End Get
            End Property

            ''' <summary>
            ''' Uses the temporary session's turnover minus wins when it is loaded. Otherwise it
            ''' uses the same difference from the Turnover and GameAndSAPWon properties.
            ''' </summary>
            Public ReadOnly Property NetLoss As Long
                Get
                    If _tms Is Nothing Then
                        Return Turnover - GameAndSAPWon
                    Else
                        Return _tms.Turnover - _tms.GameAndSAPWon
                    End If
                End Get
            End Property

            ''' <summary>
            ''' Clamps NetLoss divided by Fundsin. Ratios above 1.5 return 0, ratios above 1 and up
            ''' to 1.5 return 1, and anything else, including negatives, is returned as is. A
            ''' Fundsin of zero returns 1. Example: 300/200 = 1.5 returns 1, and 400/200 = 2 returns
            ''' 0.
            ''' </summary>
            Public ReadOnly Property LossPercentage As Single
                Get
                    If Fundsin <> 0 Then
                        Dim pct As Single = CSng(NetLoss / Fundsin)
                        If pct > 1.5 Then
                            Return 0
                        ElseIf pct > 1 Then
                            Return 1
                        Else
                            Return pct
                        End If
                    Else
                        Return 1
                    End If
                End Get
            End Property

            ''' <summary>
            ''' When both records exist, the alert's MemberData ID overrides the meter one. Zero or
            ''' a failed lookup gives "". A successful lookup caches _tms, so reading this changes
            ''' what MemberName, Fundsin and the other _tms-based properties return afterwards.
            ''' </summary>
            Public ReadOnly Property Memberid As String Implements IFundsoutdata.Memberid
                Get
                    Dim memberdataid As Long
                    If _amc IsNot Nothing Then
                        memberdataid = _amc.MemberData_Id
                    End If
                    If _ad IsNot Nothing Then
                        memberdataid = _ad.MemberData_ID
                    End If
                    If _tms Is Nothing Then
                        If memberdataid = 0 Then
                            Return ""
                        End If
                        _tms = TempMemSessDirectSv.Inst.GetOneFromMemberdataIdIn(Of TempMemSessDirect)(memberdataid)
                        If _tms Is Nothing Then
                            Return ""
                        End If
                    End If
                    Return _tms.MemberId
                End Get
            End Property

            Public ReadOnly Property MemberName As String
                Get
                    If _tms IsNot Nothing Then
                        Return _tms.MemberName
                    Else
                        Return ""
                    End If
                End Get
            End Property

            ''' <summary>
            ''' Uses the temporary session's TotaFundsIn when loaded. Otherwise it sums cash,
            ''' ticketed and electronic funds-in for each row.
            ''' </summary>
            Public ReadOnly Property Fundsin As Long
                Get
                    Dim total As Long
                    If _tms Is Nothing Then
                        For Each w As WGD In Lst
                            total = total + (w.Cash_In + w.TicketedFundsIn + w.ElectronicFundsIn)
                        Next
                    Else
                        total = _tms.TotaFundsIn
                    End If
                    Return total
                End Get
            End Property

            Public ReadOnly Property CardInTime As Date?
                Get
                    If _tms IsNot Nothing Then
                        Return _tms.CardTimeStart
                    Else
                        Return Nothing
                    End If
                End Get
            End Property

            ''' <summary>
            ''' CLng rounds total minutes to the nearest whole number, with halves going to the even
            ''' neighbour, so 90.5 gives 90.
            ''' </summary>
            Public ReadOnly Property MinutesPlaying As Long
                Get
                    Return CLng(TimeAtMachine.TotalMinutes)
                End Get
            End Property

            Public Overridable ReadOnly Property TempMemberSessPKS As String
                Get
                    If _tms IsNot Nothing Then
                        Return _tms.MemberSession_ID.ToString()
                    Else
                        Return ""
                    End If
                End Get
            End Property

            ''' <summary>
            ''' Without a temporary session, the loop keeps only the first row's UpdateTime, because
            ''' firsttime is set only while it is still default. The span is then the alert's
            ''' updatedTime minus that time, and it is zero when Lst has no rows.
            ''' </summary>
            Public Overridable ReadOnly Property TimeAtMachine As TimeSpan
                Get
                    If _tms Is Nothing Then
                        Dim firsttime As Date = New Date
                        For Each w As WGD In Lst
                            If firsttime = New Date Then
                                firsttime = w.UpdateTime
                            End If
                        Next
                        If firsttime <> New Date Then
                            Return _ad.updatedTime - firsttime
                        Else
                            Return New TimeSpan
                        End If
                    Else
                        Return _tms.TimeAtMachine
                    End If
                End Get
            End Property

            Public ReadOnly Property GamesPlayed As Long
                Get
                    Dim total As Long
                    If _tms Is Nothing Then
                        For Each w As WGD In Lst
                            total = total + w.Games_Played
                        Next
                        Return total
                    Else
                        Return _tms.GamesPlayed
                    End If
                End Get
            End Property

            ''' <summary>
            ''' Returns the last row's value rather than a sum, and 0 when Lst is empty.
            ''' </summary>
            Public ReadOnly Property LastGamesAndSAPWon As Long
                Get
                    If Lst.Count > 0 Then
                        Return Lst.Last().GameAndSAPWon
                    Else
                        Return 0
                    End If
                End Get
            End Property

            Public ReadOnly Property GameAndSAPWon As Long
                Get
                    Dim total As Long
                    For Each w As WGD In Lst
                        total = total + w.GameAndSAPWon
                    Next
                    Return total
                End Get
            End Property

            ''' <summary>
            ''' The loop returns at its first row, giving the earliest UpdateTime in Lst order. When
            ''' Lst is empty it falls back to the alert's updatedTime.
            ''' </summary>
            Public ReadOnly Property FirstUpdateTime As Date
                Get
                    If _tms Is Nothing Then
                        For Each w As WGD In Lst
                            Return w.UpdateTime
                        Next
                        Return _ad.updatedTime
                    Else
                        Return _tms.FirstUpdateTime
                    End If
                End Get
            End Property

            ''' <summary>
            ''' The setter discards its value, so the getter always recomputes.
            ''' </summary>
            Public Property Turnover As Long
                Get
                    Dim total As Long
                    If _tms IsNot Nothing Then
                        Return _tms.Turnover
                    Else
                        For Each w As WGD In Lst
                            total = total + w.Turnover
                        Next
                        Return total
                    End If
                End Get
                Set(value As Long)
                End Set
            End Property

            Public Overridable ReadOnly Property JsonObject As Object
                Get
                    Return Nothing
                End Get
            End Property

            ''' <summary>
            ''' Builds site;venue;machine;alert name;notification ID followed by member name;member
            ''' ID when _tms is loaded, or a single separator otherwise. Example:
            ''' "S;V;M;A;12;Name;ID" versus "S;V;M;A;12;;". Both _egm and _ad must be set.
            ''' </summary>
            Public Overridable ReadOnly Property NotifyMeCSVSting As String
                Get
                    Dim sep As String = ";"
                    Dim result As String = _egm.SiteName & sep & _egm.VenueId & sep
                    result = result & _egm.MachineID & sep
                    result = result & _ad.AlertName & sep
                    result = result & CStr(_ad.Notification_ID) & sep
                    If _tms IsNot Nothing Then
                        result = result & MemberName & sep
                        result &= Memberid
                    Else
                        result &= sep
                    End If
                    Return result
                End Get
            End Property

            Public Overridable ReadOnly Property OutPutdataType As OutPutdataTypes
                Get
                    Return OutPutdataTypes.AMLAlert
                End Get
            End Property

            Public Overridable ReadOnly Property EGM As EGM
                Get
                    Return _egm
                End Get
            End Property

            ''' <summary>
            ''' The alert's primary key, or Nothing on the meter path. Assignments are ignored.
            ''' </summary>
            Public Property PrimaryKey As Object Implements IUniqueIDObject.PrimaryKey
                Get
                    Dim key As Object = Nothing
                    If _ad IsNot Nothing Then
                        key = CType(_ad, SqlObject).PrimaryKey
                    End If
                    Return key
                End Get
                Set(value As Object)
                End Set
            End Property

            Public ReadOnly Property SourceName As String Implements IAlertSourceType.SourceName
                Get
                    Return "AML Alert"
                End Get
            End Property

            Public ReadOnly Property HasLosssPercentage As Boolean
                Get
                    Return True
                End Get
            End Property

            Public Property Site_ID As Integer Implements IAlertSourceType.Site_ID

            ''' <summary>
            ''' Tracks whether each session primary key the alert asked for appeared in the first
            ''' query's rows.
            ''' </summary>
            Private Class Sessfound
                Public Property Found As Boolean
                Public Property SessionId As Long

                Public Sub New(id As Long)
                    Found = False
                    SessionId = id
                End Sub

                ''' <summary>
                ''' Returns True for an empty dictionary, which is always the case on the meter-data
                ''' path.
                ''' </summary>
                Public Shared Function AllFound(dict As Dictionary(Of Long, Sessfound)) As Boolean
                    For Each s As Sessfound In dict.Values
                        If Not s.Found Then
                            Return False
                        End If
                    Next
                    Return True
                End Function

                Public Overrides Function ToString() As String
                    Return CStr(SessionId) & " " & Found.ToString()
                End Function
            End Class
        End Class

    End Class

End Namespace
