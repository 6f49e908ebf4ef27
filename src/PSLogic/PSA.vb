' PSA extends the stored alert record with the rules and message text used when an alert fires for
' a machine or member. Matching checks on carded play and machine type decide whether the alert
' applies. A keeper owned by each alert remembers which temp members have already been logged for
' its alert type. To build a notification, GetHeaderFooter asks MsgBuilderBase.getMessageBuilder
' for a builder, chosen first by output type and then by alert type. The base builder writes the
' subject, venue and member lines, inserts the subclass's custom lines and appends machine lines
' for multi-session data, while NotifyMe output skips that layout and uses semicolons as
' separators.
Imports NMPApp
Imports NMPApp.PlaySafe
Imports CR.Dicts

Public Class PSA
    Inherits PSDAL.OBJ.PSAlert
    Public Addedtogroup As Boolean

    Private Class AlertSent
        Private _tempMemberId As Long
        Private _sentcount As Integer
        Private _psa As PSA

        Public Sub New(tempMemberId As Long, psa As PSA)
            Me._tempMemberId = tempMemberId
            Me._psa = psa
            _sentcount = 1
        End Sub

        Public Sub incCount()
            _sentcount += 1
        End Sub

        Friend Function shoudSend() As Boolean
            If _sentcount < 1 Then
                Me._sentcount += 1
                Return True
            Else
                Return False
            End If
        End Function

        Public Sub Clear()
            _sentcount = 0
        End Sub
    End Class

    ''' <summary>
    ''' Remembers, per alert type and temp member id, whether a problem has already been logged, so
    ''' the same member reads as logged until Clear empties the store. Each key takes the parent's
    ''' AlertType at the moment of the call.
    ''' </summary>
    Public Class MemberLogProblemKeeper
        Private psad As PSA
        Private _dict As New TwokeyDictionary(Of NMPApp.PlaySafe.AlertTypes, Long, AlertLogged)
        ''' <summary>
        ''' Default property, so keeper(id) reads it. It returns True when no entry exists for the
        ''' key. Once AddLogDone has stored an entry, its count starts at 1 and only grows, so
        ''' shoudSend returns False. Example: keeper(42) is True; after AddLogDone(42), keeper(42)
        ''' is False until Clear.
        ''' </summary>
        Default ReadOnly Property ShouldLog(Tempmember_id As Long) As Boolean
            Get
                Dim out As AlertLogged = Nothing
                If Me._dict.TryGetValue(psad.AlertType, Tempmember_id, out) Then
                    Return out.shoudSend()
                Else
                    Return True
                End If
            End Get
        End Property

        Public Sub New(parent As PSA)
            psad = parent
        End Sub

        ''' <summary>
        ''' A first call for a key stores a new entry with count 1; later calls for the same key
        ''' only raise the count.
        ''' </summary>
        Public Sub AddLogDone(tempmember_id As Long)
            Dim out As AlertLogged = Nothing
            If Me._dict.TryGetValue(psad.AlertType, tempmember_id, out) Then
                out.incCount()
            Else
                _dict.AddItem(psad.AlertType, tempmember_id, New AlertLogged(tempmember_id, Me.psad))
            End If
        End Sub

        ''' <summary>
        ''' Drops the entries for every alert type, so each member reads True again on the next
        ''' ShouldLog.
        ''' </summary>
        Public Sub Clear()
            Me._dict.Clear()
        End Sub

        ''' <summary>
        ''' Counter stored per key. shoudSend returns True only while the count is below 1, and
        ''' raises the count when it does so, which makes the next call return False.
        ''' </summary>
        Private Class AlertLogged
            Private _tempMemberId As Long
            Private _sentcount As Integer
            Private _psa As PSA

            Public Sub New(tempMemberId As Long, psa As PSA)
                Me._tempMemberId = tempMemberId
                Me._psa = psa
                _sentcount = 1
            End Sub

            Public Sub incCount()
                _sentcount += 1
            End Sub

            Friend Function shoudSend() As Boolean
                If _sentcount < 1 Then
                    Me._sentcount += 1
                    Return True
                Else
                    Return False
                End If
            End Function

            Public Sub Clear()
                _sentcount = 0
            End Sub
        End Class


    End Class

    ''' <summary>
    ''' The field initializer gives every PSA its own keeper, bound to this instance and therefore
    ''' to its AlertType.
    ''' </summary>
    Private _MemberLogProblemKeeper As MemberLogProblemKeeper = New MemberLogProblemKeeper(Me)
    Friend ReadOnly Property LogProblemKeeper As MemberLogProblemKeeper
        Get
            Return _MemberLogProblemKeeper
        End Get
    End Property

    ''' <summary>
    ''' Holds either a member group or a non-member group. The two properties below expose it
    ''' through TryCast, which returns Nothing when the group is the other kind or unset.
    ''' </summary>
    Public AlertGroup As PSAlertBuilder.AllAlertDictionary.AlertGroup

    Public ReadOnly Property AlertGroupMember As PSAlertBuilder.AllAlertDictionary.AlertGroupMember
        Get
            Return TryCast(Me.AlertGroup, PSAlertBuilder.AllAlertDictionary.AlertGroupMember)
        End Get
    End Property

    Public ReadOnly Property AlertGroupNonMember As PSAlertBuilder.AllAlertDictionary.AlertGroupnonMember
        Get
            Return TryCast(AlertGroup, PSAlertBuilder.AllAlertDictionary.AlertGroupnonMember)

        End Get
    End Property


    ''' <summary>
    ''' Single-session or any-session scope: time at machine, funds in and loss percentage alerts
    ''' are NOTMultiSessionStat, and every other alert type is AnySession.
    ''' </summary>
    Public ReadOnly Property Asd As MultiSessionStat
        Get
            Select Case Me.AlertType
                Case AlertTypes.Time_Atmachine, AlertTypes.Funds_In, AlertTypes.Loss_Percentage
                    Return MultiSessionStat.NOTMultiSessionStat
                Case Else
                    Return MultiSessionStat.AnySession
            End Select
        End Get
    End Property


    ''' <summary>
    ''' True when the alert's carded setting equals the given play type or is Both; for example, an
    ''' alert set to Both accepts both carded and uncarded play.
    ''' </summary>
    Public Function HandleCarded(cardedUncarded As PSApp.IsCardedPlay) As Boolean

        If Me.CardedUncarded = cardedUncarded Then
            Return True
        ElseIf Me.CardedUncarded = PSApp.IsCardedPlay.Both Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reports the base data type PSDAL.OBJ.PSAlert rather than PSA.
    ''' </summary>
    Public Overrides ReadOnly Property GetTypeLookup As Type
        Get
            Return GetType(PSDAL.OBJ.PSAlert)
        End Get
    End Property

    ''' <summary>
    ''' When no builder exists for this alert type and output type, the result is an empty
    ''' HeaderFooter whose Subject and Body are Nothing.
    ''' </summary>
    Function GetHeaderFooter(egm As IEGM, meminfo As IMemberInfo, contype As Output.OutputTypes, ai As PSAlertBuilder._InputDataBase) As IHeaderFooter
        Dim builder = MsgBuilderBase.getMessageBuilder(Me, contype)
        If builder IsNot Nothing Then
            Return builder.GetHeaderFooter(egm, meminfo, contype, ai)
        Else
            Return New HeaderFooter
        End If
    End Function

    ''' <summary>
    ''' Same test as HandleCarded, read through MyBase.
    ''' </summary>
    Public Function Cardedok(carded As PSApp.IsCardedPlay) As Boolean
        If MyBase.CardedUncarded = PSApp.IsCardedPlay.Both Then
            Return True
        Else
            Return carded = MyBase.CardedUncarded
        End If
    End Function

    ''' <summary>
    ''' An All setting accepts every machine type except Other. Otherwise the two enums are compared
    ''' by their integer values, so a match depends on MachineAlertTypes and MachineTypes sharing
    ''' numbering.
    ''' </summary>
    Public Function MachinetypeOk(MachineType As MachineTypes) As Object
        If MyBase.MachineType = MachineAlertTypes.All Then
            If MachineType = MachineTypes.Other Then
                Return False
            Else
                Return True
            End If
        Else
            Return CInt(MyBase.MachineType) = CInt(MachineType)
        End If
    End Function

    Public Overrides Function ToString() As String
        Return AlertName & " " & MyBase.AlertypeString & " Severity " & Severity
    End Function

    ''' <summary>
    ''' Copies the thresholds, name, notification id, machine type and Active flag onto the target.
    ''' AlertType, Severity and CardedUncarded are not copied, so the target keeps its own values
    ''' for them.
    ''' </summary>
    Public Sub BasicCopymeToTarget(TargetObj As PSA)
        TargetObj.MaxThreshold = MaxThreshold
        TargetObj.AlertName = AlertName
        TargetObj.Notification_ID = Notification_ID
        TargetObj.MaxThreshold2 = MyBase.MaxThreshold2
        TargetObj.MachineType = MyBase.MachineType
        TargetObj.MaxIntThreshold = MyBase.MaxIntThreshold
        TargetObj.ReservedInt1 = MyBase.ReservedInt1
        TargetObj.MaxLongThreshold = MyBase.MaxLongThreshold
        TargetObj.Active = MyBase.Active
    End Sub

    ''' <summary>
    ''' Base of the message builders: GetHeaderFooter lays out the lines every message shares, and
    ''' each subclass supplies only GetCustomParts with its own alert type's figures.
    ''' </summary>
    Public MustInherit Class MsgBuilderBase
        Protected _parent As PSA

        Protected MustOverride Function GetCustomParts(seplf As Seplf, contype As Output.OutputTypes, ai As PSAlertBuilder._InputDataBase) As String

        Public Sub New(parent As PSA)
            _parent = parent
        End Sub

        ''' <summary>
        ''' Total minutes with two decimals and group separators; under an English culture, 90.5
        ''' minutes gives "90.50" and 1234 gives "1,234.00".
        ''' </summary>
        Protected Function MinutesatMachine(ai As PSAlertBuilder._InputDataBase) As String
            Return Format(ai.tsAtMachine.TotalMinutes, "n2")
        End Function

        ''' <summary>
        ''' NotifyMe uses ";" as separator, line break and space alike, so all fields run together
        ''' on one line. Other outputs get ": ", CRLF and a single space.
        ''' </summary>
        Protected Function GETseperator(contype As Output.OutputTypes) As Seplf
            If contype <> Output.OutputTypes.NotifyMe Then
                Return New Seplf()
            Else
                Return New Seplf(";", ";", ";")
            End If
        End Function

        ''' <summary>
        ''' NotifyMe output always gets NotifymeBuilder, whatever the alert type. For other outputs
        ''' the alert type picks the builder, with Funds_In and MemFundsIn sharing one, and any
        ''' other type yields Nothing.
        ''' </summary>
        Public Shared Function getMessageBuilder(parent As PSA, contype As Output.OutputTypes) As MsgBuilderBase
            If contype = Output.OutputTypes.NotifyMe Then
                Return New NotifymeBuilder(parent)
            Else
                Select Case parent.AlertType
                    Case AlertTypes.Time_Atmachine
                        Return New Time_At_Machine(parent)
                    Case AlertTypes.Funds_In, AlertTypes.MemFundsIn
                        Return New Funds_In(parent)
                    Case AlertTypes.Loss_Percentage
                        Return New Loss_Percentage(parent)
                    Case AlertTypes.MemMCLoss
                        Return New Member_Multi_Machine_Loss(parent)
                    Case AlertTypes.MemMCTime
                        Return New Member_MultiMachine_Time(parent)
                End Select
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Both subject lines append .Space, so the subject is the site name, two spaces and the
        ''' alert name. The body starts with the venue id, adds member id and name only when meminfo
        ''' is given, then the subclass's custom lines. With email output the body begins "Venue Id:
        ''' " followed by the id and CRLF.
        ''' </summary>
        Public Overridable Function GetHeaderFooter(egm As IEGM, meminfo As IMemberInfo, contype As Output.OutputTypes, ai As PSAlertBuilder._InputDataBase) As HeaderFooter
            Dim sl = GETseperator(contype)
            Dim ret As HeaderFooter = Nothing
            With sl
                ret = New HeaderFooter
                ret.Subject = egm.SiteName & .Space
                ret.Subject &= .Space & _parent.AlertName
                ret.Body = "Venue Id" & .seperator & egm.VenueId & .lf
                If meminfo IsNot Nothing Then
                    ret.Body &= "MemberId" & .seperator & meminfo.MemberId & .seperator & "MemberName" & .seperator & meminfo.MemberName & .lf
                End If
                ret.Body &= GetCustomParts(sl, contype, ai) & .lf
                ' Machine and GMID lines, one pair per machine in the non-repeating list, are
                ' added only when the input data reports AnySession; this depends on ai, not on
                ' this alert's own Asd.
                If ai.Asd = MultiSessionStat.AnySession Then
                    For Each egm In ai.GetNonRepeatEgmlist()
                        ret.Body &= .lf & "Machine" & .seperator & egm.MachineId & .lf
                        ret.Body &= "GMID" & .seperator & egm.GMID & .lf
                    Next
                End If
            End With
            Return ret
        End Function

        ''' <summary>
        ''' Separator strings shared by the builders; the parameterless constructor keeps the
        ''' defaults ": ", CRLF and a single space.
        ''' </summary>
        Protected Class Seplf
            Public seperator As String = ": "
            Public lf As String = vbCrLf
            Public Space As String = " "

            Public Sub New()
            End Sub

            Public Sub New(seperator As String, lf As String, space As String)
                Me.seperator = seperator
                Me.lf = lf
                Me.Space = space
            End Sub
        End Class

    End Class
    Public Class Time_At_Machine
        Inherits MsgBuilderBase
        Public Sub New(parent As PSA)
            MyBase.New(parent)
        End Sub

        Protected Overrides Function GetCustomParts(seplf As MsgBuilderBase.Seplf, contype As Output.OutputTypes, ai As PSAlertBuilder._InputDataBase) As String
            With seplf
                Return "Minutes at Machine" & .seperator & MinutesatMachine(ai)
            End With
        End Function

    End Class

    Public Class Funds_In
        Inherits MsgBuilderBase
        Public Sub New(parent As PSA)
            MyBase.New(parent)
        End Sub

        Protected Overrides Function GetCustomParts(seplf As MsgBuilderBase.Seplf, contype As Output.OutputTypes, ai As PSAlertBuilder._InputDataBase) As String
            With seplf
                ' Currency format of the current culture; for example, 250 shows as "$250.00"
                ' under en-US.
                Return "Funds In" & .seperator & ai.Funds_inDec.ToString("c")
            End With
        End Function

    End Class

    Public Class Loss_Percentage
        Inherits MsgBuilderBase
        Public Sub New(parent As PSA)
            MyBase.New(parent)
        End Sub

        Protected Overrides Function GetCustomParts(seplf As MsgBuilderBase.Seplf, contype As Output.OutputTypes, ai As PSAlertBuilder._InputDataBase) As String
            With seplf
                ' "{0:p0}" multiplies the ratio by 100 and rounds to a whole percent, so 0.456
                ' shows as "46%" under en-US.
                Dim lossDec = ai.LossToFundsInRatio
                Dim MessageBody As String = " Loss to Funds In Ratio" & .seperator & String.Format("{0:p0}", lossDec) & .lf
                ' DirectCast throws InvalidCastException when ai.wgd does not implement
                ' IWatchGroupData.
                MessageBody &= "Games Played" & .seperator & DirectCast(ai.wgd, IWatchGroupData).GamesPlayed & .lf
                MessageBody &= "Minutes At Machine " & .seperator & MinutesatMachine(ai)
                Return MessageBody
            End With
        End Function

    End Class

    Public Class Member_Multi_Machine_Loss
        Inherits MsgBuilderBase
        Public Sub New(parent As PSA)
            MyBase.New(parent)
        End Sub

        Protected Overrides Function GetCustomParts(seplf As MsgBuilderBase.Seplf, contype As Output.OutputTypes, ai As PSAlertBuilder._InputDataBase) As String
            With seplf
                Dim lossDec = ai.LossToFundsInRatio
                Dim MessageBody As String = " Loss to Funds In Ratio" & .seperator & String.Format("{0:p0}", lossDec) & .lf
                MessageBody &= "Games Played" & .seperator & DirectCast(ai.wgd, IWatchGroupData).GamesPlayed & .lf
                ' Same layout as Loss_Percentage; only the minutes label differs.
                MessageBody &= "Minutes At All Machines " & .seperator & MinutesatMachine(ai)
                Return MessageBody
            End With
        End Function
    End Class

    Public Class Member_MultiMachine_Time
        Inherits MsgBuilderBase
        Public Sub New(parent As PSA)
            MyBase.New(parent)
        End Sub

        Protected Overrides Function GetCustomParts(seplf As MsgBuilderBase.Seplf, contype As Output.OutputTypes, ai As PSAlertBuilder._InputDataBase) As String
            With seplf
                Return "Minutes At All Machines " & .seperator & MinutesatMachine(ai)
            End With
        End Function
    End Class

    ''' <summary>
    ''' Builds the NotifyMe body with one call to AlertStringBuilder, passing "nsw-", and leaves
    ''' Subject empty. Its GetHeaderFooter does not call GetCustomParts, which returns "".
    ''' </summary>
    Public Class NotifymeBuilder
        Inherits MsgBuilderBase
        Public Sub New(parent As PSA)
            MyBase.New(parent)
        End Sub

        ''' <summary>
        ''' Replace removes "nsw-" anywhere in the id, so "nsw-123" gives "123".
        ''' </summary>
        Private Function GetShortvenueid(egm As IEGM) As String
            Return egm.VenueId.Replace("nsw-", "")
        End Function

        Public Overrides Function GetHeaderFooter(egm As IEGM, meminfo As IMemberInfo, contype As Output.OutputTypes, ai As PSAlertBuilder._InputDataBase) As HeaderFooter
            GETseperator(contype)
            ' DirectCast requires the parent PSA to implement IAlertWithDescription; otherwise it
            ' throws InvalidCastException.
            Return New HeaderFooter With {.Subject = "", .Body = NMPApp.NotifyMe.AlertStringBuilder.GetAlertstring(egm, meminfo, DirectCast(_parent, NMPApp.NotifyMe.IAlertWithDescription), "nsw-")}
        End Function

        Protected Overrides Function GetCustomParts(seplf As MsgBuilderBase.Seplf, contype As Output.OutputTypes, ai As PSAlertBuilder._InputDataBase) As String
            Return ""
        End Function
    End Class


    ''' <summary>
    ''' Plain holder for the subject and body that every builder returns.
    ''' </summary>
    Public Class HeaderFooter
        Implements NMPApp.IHeaderFooter

        Public Property Subject As String Implements IHeaderFooter.Subject
        Public Property Body As String Implements IHeaderFooter.Body
    End Class

End Class

''' <summary>
''' Keeps PSAs keyed by their primary key converted to Integer; the constructor stores the first
''' one.
''' </summary>
Public Class JoinedPSA
    Private _dict As New Dictionary(Of Integer, PSA)

    Public Sub New(psa As PSA)
        _dict.Add(CInt(psa.PrimaryKey), psa)
    End Sub

    Public Sub AddPsa(psa As PSA)
    End Sub

    Public Function Islinked(psa As PSA) As Boolean
    End Function
End Class
