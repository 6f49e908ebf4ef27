' Represents one member session row, stored in TempMemberSessions unless _TableName is set and
' keyed by MemberSession_ID. Its column properties read and write through the base GetValue and
' SetValue by column-name string, and lProp exposes those same strings for callers that save
' selected columns. Writes go through the shared Srv service: SaveMe saves the whole object,
' SaveObjectProps and SaveObjectOneprop save named columns, and the OverrideFundsInCheck setter
' saves its own column at once. Read-only members derive funds totals, net win/loss, delay-padded
' card times and time at machine. Throughout, #1/1/1900# marks a date that has not been set.
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.CompilerServices
Imports DAL.Serv
Imports NMPApp
Imports NMPApp.MemSess
Imports NMPApp.Misc
Imports SQLLib

Namespace OBJ
    Public Class TempMemSessDirect
        Inherits SqlDirectObject
        Implements MemSess.IMemberSession
        Implements ISessionWithStartEnd
        Implements MemSess.IMemberSessionEx
        Implements IMemberInfo

        ''' <summary>
        ''' Shared by every instance; Prop creates it on first read and reuses it afterwards.
        ''' </summary>
        Private Shared _Prop As lProp

        Public Shared ReadOnly Property Prop As lProp
            Get
                If _Prop Is Nothing Then _Prop = New lProp
                Return _Prop
            End Get
        End Property

        ''' <summary>
        ''' Each field holds its own name as text, so Prop.X gives the column string that GetValue
        ''' and SetValue use. That makes Prop.OverrideFundsInCheck a valid column argument for
        ''' SaveObjectOneProperty. The GamesPlayed property's column appears here as Games_Played,
        ''' because that is the string its accessors use.
        ''' </summary>
        Public Class lProp
            Inherits SQLLib.PropListBase

            Public TempMember_ID As String = "TempMember_ID"
            Public MemberId As String = "MemberId"
            Public CardTimeStart As String = "CardTimeStart"
            Public CardTimeFinish As String = "CardTimeFinish"
            Public Cash_In As String = "Cash_In"
            Public ElectronicFundsIn As String = "ElectronicFundsIn"
            Public TicketedFundsIn As String = "TicketedFundsIn"
            Public Funds_Out As String = "Funds_Out"
            Public Turnover As String = "Turnover"
            Public GameAndSAPWon As String = "GameAndSAPWon"
            Public WinsMeter As String = "WinsMeter"
            Public Games_Played As String = "Games_Played"
            Public EGM_ID As String = "EGM_ID"
            Public CardOutTime As String = "CardOutTime"
            Public LastWatchGroupData_ID As String = "LastWatchGroupData_ID"
            Public TempMemberOut_ID As String = "TempMemberOut_ID"
            Public LastWGDUpdateTime As String = "LastWGDUpdateTime"
            Public Session_ID As String = "Session_ID"
            Public MachineId As String = "MachineId"
            Public MemberName As String = "MemberName"
            Public MovementStatus As String = "MovementStatus"
            Public MemberData_ID_In As String = "MemberData_ID_In"
            Public HasLaterCardIn As String = "HasLaterCardIn"
            Public FirstWatchGroupData_ID As String = "FirstWatchGroupData_ID"
            Public LastCashOut As String = "LastCashOut"
            Public TicketsOut As String = "TicketsOut"
            Public MemberData_ID_Out As String = "MemberData_ID_Out"
            Public FirstMeterData_ID As String = "FirstMeterData_ID"
            Public LastMeterData_ID As String = "LastMeterData_ID"
            Public MeterDataPKS As String = "MeterDataPKS"
            Public TimedOutLowCashable As String = "TimedOutLowCashable"
            Public LastCashable As String = "LastCashable"
            Public LastMemberFundsOut As String = "LastMemberFundsOut"
            Public OverrideFundsInCheck As String = "OverrideFundsInCheck"
            Public FirstUpdateTime As String = "FirstUpdateTime"
        End Class

        Public Overridable Property FirstUpdateTime As Date Implements IMemberSessionBase.FirstUpdateTime
            Set(Value As Date)
                MyBase.SetValue(Value, "FirstUpdateTime")
            End Set
            Get
                ' #1/1/1900# is the first argument here, the same sentinel that HasCardOut,
                ' CardOutTimePlus and TimeAtMachine compare against. TimeAtMachine falls back to
                ' card times when this returns it.
                Return MyBase.GetValue(#1/1/1900#, "FirstUpdateTime")
            End Get
        End Property

        Public Property OverrideFundsInCheck As Boolean
            Get
                Return GetValue(Nothing, "OverrideFundsInCheck")
            End Get

            Set(value As Boolean)
                ' The value is stored first so that the save call below picks up the new value.
                SetValue(value, "OverrideFundsInCheck")

                ' This column is persisted the moment it is assigned; the other setters in this
                ' class make no save call themselves and rely on SaveMe or the SaveObject methods.
                Srv.SaveObjectOneProperty(Me, Prop.OverrideFundsInCheck)
            End Set
        End Property

        Public Property LastMemberFundsOut As Long
            Get
                Return GetValue(Nothing, "LastMemberFundsOut")
            End Get
            Set(value As Long)
                SetValue(value, "LastMemberFundsOut")
            End Set
        End Property

        Public Overridable Property LastCashable As Long
            Get
                ' If the column holds a Date rather than a number, the getter returns 0 instead of
                ' converting it. Visual Basic cannot convert a Date to Long, so converting it
                ' would throw.
                Dim Res = GetValue(-1, "LastCashable")
                If Res.GetType = GetType(Date) Then
                    Res = GetValue(-1, "LastCashable")
                    Return 0
                Else
                    Return Res
                End If
            End Get
            Set(value As Long)
                SetValue(value, "LastCashable")
            End Set
        End Property

        Public Property TimedOutLowCashable As Boolean Implements IMemberSessionEx.TimedOutLowCashable,
                                            ISessionWithStartEnd.TimedOutLowCashable
            Set(Value As Boolean)
                SetValue(Value, "TimedOutLowCashable")
            End Set
            Get
                Return GetValue(Nothing, "TimedOutLowCashable")
            End Get
        End Property

        Public Property MeterDataPKS As String
            Get
                Return GetValue(Nothing, "MeterDataPKS")
            End Get
            Set(value As String)
                SetValue(value, "MeterDataPKS")
            End Set
        End Property

        Public Property LastMeterData_ID As Long
            Get
                Return GetValue(Nothing, "LastMeterData_ID")
            End Get
            Set(value As Long)
                SetValue(value, "LastMeterData_ID")
            End Set
        End Property

        Public Property FirstMeterData_ID As Long
            Get
                Return GetValue(Nothing, "FirstMeterData_ID")
            End Get
            Set(value As Long)
                SetValue(value, "FirstMeterData_ID")
            End Set
        End Property

        Public Property MemberData_ID_Out As Long
            Get
                Return GetValue(Nothing, "MemberData_ID_Out")
            End Get
            Set(value As Long)
                SetValue(value, "MemberData_ID_Out")
            End Set
        End Property

        Public Property LastCashOut As Long
            Get
                Return GetValue(Nothing, "LastCashOut")
            End Get
            Set(value As Long)
                SetValue(value, "LastCashOut")
            End Set
        End Property

        Public Property TicketsOut As Long
            Get
                Return GetValue(Nothing, "TicketsOut")
            End Get
            Set(value As Long)
                SetValue(value, "TicketsOut")
            End Set
        End Property

        Public Property FirstWatchGroupData_ID As Long
            Get
                Return GetValue(Nothing, "FirstWatchGroupData_ID")
            End Get
            Set(value As Long)
                SetValue(value, "FirstWatchGroupData_ID")
            End Set
        End Property

        Public Property HasLaterCardIn As Date
            Get
                ' Despite the name this is a Date, and ToString prints it as the later card-in
                ' time.
                Return GetValue(Nothing, "HasLaterCardIn")
            End Get
            Set(value As Date)
                SetValue(value, "HasLaterCardIn")
            End Set
        End Property

        Public Overridable Property MachineId As String
            Get
                Return GetValue(Nothing, "MachineId")
            End Get
            Set(value As String)
                SetValue(value, "MachineId")
            End Set
        End Property

        Public Property MemberName As String Implements IMemberSessionEx.MemberName, IMemberInfo.MemberName
            Set(Value As String)
                SetValue(Value, "MemberName")
            End Set
            Get
                Return GetValue(Nothing, "MemberName")
            End Get
        End Property

        Public Property MovementStatus As CardInOutStatus
            Get
                ' When nothing is stored, CardInOutStatus.NotDefined is supplied as the first
                ' argument.
                Return GetValue(CardInOutStatus.NotDefined, "MovementStatus")
            End Get
            Set(value As CardInOutStatus)
                SetValue(value, "MovementStatus")
            End Set
        End Property

        Public Property MemberData_ID_In As Long
            Get
                Return GetValue(Nothing, "MemberData_ID_In")
            End Get
            Set(value As Long)
                SetValue(value, "MemberData_ID_In")
            End Set
        End Property

        Public Property Session_ID As Long Implements ISessionWithStartEnd.Session_ID
            Set(Value As Long)
                SetValue(Value, "Session_ID")
            End Set
            Get
                Return GetValue(Nothing, "Session_ID")
            End Get
        End Property

        Public Property LastWGDUpdateTime As Date Implements IMemberSessionEx.LastWGDUpdateTime,
                                                          ISessionWithStartEnd.LastWGDUpdateTime
            Set(Value As Date)
                SetValue(Value, "LastWGDUpdateTime")
            End Set
            Get
                Return GetValue(Nothing, "LastWGDUpdateTime")
            End Get
        End Property

        Public Property TempMemberOut_ID As Long
            Get
                Return GetValue(Nothing, "TempMemberOut_ID")
            End Get
            Set(value As Long)
                SetValue(value, "TempMemberOut_ID")
            End Set
        End Property

        Public Property LastWatchGroupData_ID As Long Implements IMemberSessionBase.LastWatchGroupData_ID, ISessionWithStartEnd.LastWatchGroupData_ID
            Set(Value As Long)
                SetValue(Value, "LastWatchGroupData_ID")
            End Set
            Get
                Return GetValue(Nothing, "LastWatchGroupData_ID")
            End Get
        End Property

        Public Property CardOutTime As Date Implements MemSess.IMemberSessionEx.CardOutTime
            Get
                Return GetValue(Nothing, "CardOutTime")
            End Get
            Set(value As Date)
                SetValue(value, "CardOutTime")
            End Set
        End Property

        ''' <summary>
        ''' Probably won't eventually be overriding EGM_ID
        ''' </summary>
        Public Shadows Property EGM_ID As Integer Implements IMemberSessionEx.EGM_ID
            Set(Value As Integer)
                ' Shadows hides the base class member of the same name, so code holding a
                ' SqlDirectObject reference reaches the base EGM_ID, not this column.
                SetValue(Value, "EGM_ID")
            End Set
            Get
                Return GetValue(Nothing, "EGM_ID")
            End Get
        End Property

        Public Overridable Property GamesPlayed As Long Implements IWatchGroupData.GamesPlayed
            Set(value As Long)
                ' The property is named GamesPlayed but reads and writes the Games_Played column.
                SetValue(value, "Games_Played")
            End Set
            Get
                Return GetValue(Nothing, "Games_Played")
            End Get
        End Property

        Public Overridable Shadows Property Cash_In As Long Implements IWatchGroupData.Cash_In
            Set(Value As Long)
                ' Also Shadows a base member, so access through a base-typed reference bypasses
                ' this column.
                SetValue(Value, "Cash_In")
            End Set
            Get
                Return GetValue(Nothing, "Cash_In")
            End Get
        End Property

        Public Overridable Property ElectronicFundsIn As Long Implements IWatchGroupData.ElectronicFundsIn
            Set(Value As Long)
                SetValue(Value, "ElectronicFundsIn")
            End Set
            Get
                Return GetValue(Nothing, "ElectronicFundsIn")
            End Get
        End Property

        Public Overridable Property TicketedFundsIn As Long Implements IWatchGroupData.TicketedFundsIn
            Set(Value As Long)
                SetValue(Value, "TicketedFundsIn")
            End Set
            Get
                Return GetValue(Nothing, "TicketedFundsIn")
            End Get
        End Property

        Public Overridable Shadows Property Funds_Out As Long Implements IWatchGroupData.FundsOut, MemSess.IMemberSessionEx.FundsOut
            Set(Value As Long)
                ' One column serves both IWatchGroupData.FundsOut and IMemberSessionEx.FundsOut.
                SetValue(Value, "Funds_Out")
            End Set
            Get
                Return GetValue(Nothing, "Funds_Out")
            End Get
        End Property

        Public Overridable Property Turnover As Long Implements ISessionWithStartEnd.Turnover
            Set(Value As Long)
                SetValue(Value, "Turnover")
            End Set
            Get
                Return GetValue(Nothing, "Turnover")
            End Get
        End Property

        Public Overridable Property GameAndSAPWon As Long Implements ISessionWithStartEnd.GameAndSAPWon
            Set(Value As Long)
                SetValue(Value, "GameAndSAPWon")
            End Set
            Get
                Return GetValue(Nothing, "GameAndSAPWon")
            End Get
        End Property

        Public Overridable Property WinsMeter As Long Implements IWatchGroupData.WinsMeter
            Set(Value As Long)
                SetValue(Value, "WinsMeter")
            End Set
            Get
                Return GetValue(Nothing, "WinsMeter")
            End Get
        End Property

        Public Overridable Property TempMember_ID As Long Implements IMemberSessionBase.TempMember_ID
            Get
                Return GetValue(Nothing, "TempMember_ID")
            End Get
            Set(value As Long)
                SetValue(value, "TempMember_ID")
            End Set
        End Property

        Public Overridable Property MemberId As String Implements IMemberSessionEx.MemberId, IMemberInfo.MemberId
            Get
                Return GetValue(Nothing, "MemberId")
            End Get
            Set(value As String)
                SetValue(value, "MemberId")
            End Set
        End Property

        Public Overridable Property CardTimeStart As Date Implements IMemberSession.CardTimeStart, ISessionWithStartEnd.CardTimeStart
            Get
                Return GetValue(Nothing, "CardTimeStart")
            End Get
            Set(value As Date)
                SetValue(value, "CardTimeStart")
            End Set
        End Property

        Public Overridable Property CardTimeFinish As Date Implements IMemberSession.CardTimeFinish, ISessionWithStartEnd.CardTimeFinish
            Get
                Return GetValue(Nothing, "CardTimeFinish")
            End Get
            Set(value As Date)
                SetValue(value, "CardTimeFinish")
            End Set
        End Property

        Public Overrides Property PrimaryKey As Object Implements MemSess.IMemberSession.PrimaryKey
            Get
                ' Overridden only to pass through to the base key, which lets it also implement
                ' IMemberSession.PrimaryKey.
                Return MyBase.PrimaryKey
            End Get
            Set(value As Object)
                MyBase.PrimaryKey = value
            End Set
        End Property

        Public Overrides ReadOnly Property GetTableName As String
            Get
                ' An empty _TableName selects the default table; any other value redirects all
                ' table lookups for this object.
                If _TableName = "" Then
                    Return "TempMemberSessions"
                Else
                    Return _TableName
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property PrimaryKeyName As String
            Get
                ' The key column is not listed in lProp, so it is reached through PrimaryKey or
                ' MemberSession_ID rather than by column string.
                Return "MemberSession_ID"
            End Get
        End Property

        Public Property MemberSession_ID As Long Implements IMemberSessionBase.MemberSession_ID
            Get
                ' Long view of the Object PrimaryKey; reading and setting both go through the
                ' overridable PrimaryKey.
                Return PrimaryKey
            End Get
            Set(value As Long)
                PrimaryKey = value
            End Set
        End Property

        ''' <summary>
        ''' Auto-implemented, so like the other auto properties below it lives only on this instance
        ''' and is not a GetValue column.
        ''' </summary>
        Public Property WasAdded As Boolean Implements MemSess.IMemberSession.WasAdded

        Public Property TotalFundsIn As Long Implements ISessionWithStartEnd.TotalFundsIn
            Get
                ' Always recomputed from the three funds-in columns, and the empty setter discards
                ' assignments. Example: Cash_In 500, ElectronicFundsIn 200 and TicketedFundsIn 300
                ' give 1000.
                Return Cash_In + ElectronicFundsIn + TicketedFundsIn
            End Get
            Set(value As Long)
            End Set
        End Property

        Public ReadOnly Property HasCardOut As Boolean Implements IMemberSessionBase.HasCardOut
            Get
                ' True whenever a real card-out time is stored; an unset column or one holding
                ' #1/1/1900# gives False.
                Return Not CardOutTime = #1/1/1900#
            End Get
        End Property

        Public Property PSAlertData_ID As Long Implements ISessionWithStartEnd.PSAlertData_ID

        ''' <summary>
        ''' Starts as an empty list on each instance, so callers can add to it without a null check.
        ''' </summary>
        Public Property FinalSessList As New List(Of ISessionWithStartEnd) Implements ISessionWithStartEnd.FinalSessList

        Public Property ResetNo As Long Implements ISessionWithStartEnd.ResetNo

        ''' <summary>
        ''' Private, so it is reachable only through an ISessionWithStartEnd reference. It returns
        ''' the same key as MemberSession_ID, and its setter ignores the value.
        ''' </summary>
        Private Property MemberSession_ID1 As Long Implements ISessionWithStartEnd.MemberSession_ID
            Get
                Return PrimaryKey
            End Get
            Set(value As Long)
            End Set
        End Property

        Public Property NetTotalFundsInd As Double Implements MemSess.IMemberSessionEx.NetTotalFundsInd

        Public ReadOnly Property NetWinLoss As Long Implements MemSess.IMemberSessionEx.NetWinLoss
            Get
                ' Example: GameAndSAPWon 300 plus WinsMeter 50 minus Turnover 400 gives -50, a net
                ' loss for the session.
                Return GameAndSAPWon + WinsMeter - Turnover
            End Get
        End Property

        Public ReadOnly Property TotaFundsIn As Long Implements MemSess.IMemberSessionEx.TotaFundsIn
            Get
                ' Same sum as TotalFundsIn, exposed read-only under the IMemberSessionEx member
                ' name.
                Return TicketedFundsIn + Cash_In + ElectronicFundsIn
            End Get
        End Property
        ''' <summary>
        ''' Per instance, 90 seconds unless SetDelayTime changes it; both padded card times read it.
        ''' </summary>
        Dim _delayseconds As Integer = 90
        Public Overridable Sub SetDelayTime(delayseconds As Integer)
            _delayseconds = delayseconds
        End Sub

        Public ReadOnly Property CardInTimePlus As Date
            Get
                ' Example: a CardTimeStart of 10:00:00 with the default delay gives 10:01:30.
                Return CardTimeStart.AddSeconds(_delayseconds)
            End Get
        End Property

        Public ReadOnly Property CardOutTimePlus As Date
            Get
                ' The sentinel passes through unchanged, so an absent card-out is not turned into
                ' 1900 plus 90 seconds.
                If CardOutTime <> #1/1/1900# Then
                    Return CardOutTime.AddSeconds(_delayseconds)
                Else
                    Return #1/1/1900#
                End If
            End Get
        End Property

        Public Shared ReadOnly Property Srv As TempMemSessDirectSv
            Get
                ' Every save method on this class goes through this single shared instance.
                Return TempMemSessDirectSv.Inst
            End Get
        End Property

        Public Overridable Sub SaveMe()
            Srv.SaveObject(Me)
        End Sub

        Public Sub SaveObjectlstProps(lst As IEnumerable(Of String))
            ' The empty third argument is passed unchanged to the service.
            Srv.SaveObjectprops(Me, lst, "")
        End Sub

        Public Sub SaveObjectProps(ParamArray lst As String())
            ' ParamArray lets callers list columns inline, for example
            ' SaveObjectProps(Prop.Turnover, Prop.Funds_Out).
            Srv.SaveObjectprops(Me, lst, "")
        End Sub


        Public Sub SaveObjectOneprop(prop As String)
            ' Saves one column by its string, usually taken from Prop.
            Srv.SaveObjectOneProperty(Me, prop)
        End Sub

        ''' <summary>
        ''' Helper for walking count sessions by index. Only the final index, count - 1, is treated
        ''' specially, and SetPrevious must supply the earlier session before that index is
        ''' evaluated.
        ''' </summary>
        Private Class sholder
            Private _last As TempMemSessDirect
            Private _count As Integer

            Public Sub New(count As Integer)
                _count = count
            End Sub

            Friend Function GetElectronic(tsd As TempMemSessDirect, i As Integer) As Long
                ' The zeroing applies only at the final index and only when a previous session was
                ' set. Example: with count 3 and a previous Funds_Out of 500, index 2 with
                ' ElectronicFundsIn 500 returns 0, while index 1 returns 500.
                If i = _count - 1 AndAlso _last IsNot Nothing _
            AndAlso _last.Funds_Out = tsd.ElectronicFundsIn Then
                    Return 0
                End If

                Return tsd.ElectronicFundsIn
            End Function

            Friend Function GetTicketed(tsd As TempMemSessDirect, i As Integer) As Long
                ' Same rule as GetElectronic, applied to TicketedFundsIn: the final index returns
                ' 0 when it equals the previous session's Funds_Out.
                If i = _count - 1 AndAlso _last IsNot Nothing _
            AndAlso _last.Funds_Out = tsd.TicketedFundsIn Then
                    Return 0
                End If

                Return tsd.TicketedFundsIn
            End Function

            Friend Function GetNetTotal(tsd As TempMemSessDirect, i As Integer) As Long
                Dim b As Long

                ' The final index returns gross funds in without subtracting Funds_Out.
                If i = _count - 1 Then
                    b = tsd.TotalFundsIn
                    Return b
                End If

                ' Every earlier index is net. Example: TotalFundsIn 1000 and Funds_Out 400 give
                ' 600.
                Return tsd.TotalFundsIn - tsd.Funds_Out
            End Function

            Public Sub SetPrevious(tsd As TempMemSessDirect)
                ' Until this is called, _last is Nothing and the final-index zeroing in
                ' GetElectronic and GetTicketed never happens.
                _last = tsd
            End Sub
        End Class

        Public Property EGM_Parent As EGM
        Public ReadOnly Property GMID As String
            Get
                ' The null-conditional makes this Nothing when no parent EGM is attached, instead
                ' of throwing.
                Return EGM_Parent?.egmElectronicId
            End Get
        End Property

        Public Overrides Function ToString() As String
            ' A missing GMID still concatenates, because & treats Nothing as an empty string.
            Return GMID & " " & PrimaryKey & " " & CardTimeStart.ToShortTimeString & " to " & CardTimeFinish.ToShortTimeString & " later card in time " & HasLaterCardIn
        End Function

        Public ReadOnly Property TimeAtMachine As TimeSpan
            Get
                ' The last update time is preferred; card start is used only when that is still
                ' the sentinel.
                Dim claimtime As Date = LastWGDUpdateTime
                If claimtime = #1/1/1900# Then claimtime = CardTimeStart

                If claimtime = #1/1/1900# Then
                    ' With neither time set, Nothing becomes the default TimeSpan, which is zero.
                    Return Nothing
                End If

                ' Example: a claim time of 10:30 and a FirstUpdateTime of 10:05 give 25 minutes.
                Dim newActualTimeAtMachine As TimeSpan = claimtime - FirstUpdateTime
                Dim tim As TimeSpan = newActualTimeAtMachine

                ' An unset FirstUpdateTime must be checked explicitly, since subtracting
                ' #1/1/1900# would give a large positive span that passes the tick test.
                If tim.Ticks <= 0 OrElse FirstUpdateTime = #1/1/1900# Then
                    If CardTimeFinish = #1/1/1900# Then
                        Return Nothing
                    End If

                    ' Fallback uses card duration. Example: start 10:00 and finish 10:40 give 40
                    ' minutes, or zero when the finish is unset.
                    tim = CardTimeFinish - CardTimeStart
                End If

                Return tim
            End Get
        End Property
    End Class
End Namespace
