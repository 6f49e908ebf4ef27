' These classes keep in-memory session and watch-group fields in step with stored rows. Most save
' methods set a field, update the session or watch-group row keyed by an id, then save the same
' properties on the temporary object through its own service. TSSLogic and SESS decide whether a
' member card event belongs to a session by comparing its CardTimePlus with lower and upper limits
' that depend on the notify type. TWGDLogic inserts its row through a nested stored-procedure
' builder that reads properties by descriptor and writes output keys back. The ids that later
' updates use are filled by those inserts, so SaveMe has to run first.
Imports System.ComponentModel
Imports CR
Imports CR.Logging
Imports CR.ThreadClasses
Imports DAL.OBJ
Imports DAL.Serv
Imports NMPApp
Imports SQLLib
Imports SQLLib.Serv
Imports SQLLib.Utilities

Partial Public Class ServiceFuncs
    Inherits SafeThread

    Partial Public Class Overriders
        Partial Public Class Temp

            Partial Public Class TSSLogic
                Inherits TempSesDirect
                Implements ITSess

                ''' <summary>
                ''' Links the current session to the previously found one. The flag chooses which
                ''' funds amount is recorded: electronic or ticketed. The session row updated is the
                ''' one keyed by currentsesionid, not this object's Session_ID. Each call writes
                ''' only one of the two linked fields, so the other keeps whatever value it had.
                ''' </summary>
                Public Overridable Sub SavePrevSessionid(wgdfound As IWGDExtra, wgd As IWatchGroupData, bwaselectronic As Boolean, currentsesionid As Long) Implements ITSess.SavePrevSessionid
                    PrevSession_ID = wgdfound.Session_ID
                    If bwaselectronic Then
                        LinkedElectronic = wgd.ElectronicFundsIn
                        SessionSv.inst.UpdateTwoPropertyFromSession_ID(Prop.PrevSession_ID, PrevSession_ID, Prop.LinkedElectronic, LinkedElectronic, currentsesionid)
                        TempSesDirectSv.inst.SaveObjectTwoProperties(Me, Prop.PrevSession_ID, Prop.LinkedElectronic)
                    Else
                        LinkedTicket = wgd.TicketedFundsIn
                        SessionSv.inst.UpdateTwoPropertyFromSession_ID(Prop.PrevSession_ID, PrevSession_ID, Prop.LinkedTicket, LinkedTicket, currentsesionid)
                        TempSesDirectSv.inst.SaveObjectTwoProperties(Me, Prop.PrevSession_ID, Prop.LinkedTicket)
                    End If
                End Sub
                ''' <summary>
                ''' Stores the alert's key on this session and stamps the alert with this
                ''' Session_ID. That stamp changes only the alert object in memory, because nothing
                ''' here saves the alert. AlertData_ID is then written to both the session row and
                ''' the temporary object.
                ''' </summary>
                Public Sub SetSessionAlert(ad As AlertData, logger As LoggingClass) Implements ITSess.SetSessionAlert
                    AlertData_ID = ad.PrimaryKey
                    ad.Session_ID = Session_ID

                    logger.LogInDebug("set session alert " & ad.shortDescription)
                    SessionSv.inst.UpdateOneProperty(Prop.AlertData_ID, AlertData_ID, Session_ID)
                    TempSesDirectSv.inst.SaveObjectOneProperty(Me, Prop.AlertData_ID)
                End Sub
                ''' <summary>
                ''' Copies both times from the meter data. The session row receives only LastUpdate,
                ''' while the temporary object saves LastUpdate and LastReadTime together.
                ''' </summary>
                Public Sub SaveLastvalues(amc As PMMachineInfoHandler.EGMHolder.ADLHolder.MeterdataLogic)
                    LastUpdate = amc.UpdateTime
                    LastReadTime = amc.ReadTimeDate
                    SessionSv.inst.UpdateOneProperty(Prop.LastUpdate, amc.UpdateTime, Session_ID)
                    TempSesDirectSv.inst.SaveObjectTwoProperties(Me, Prop.LastUpdate, Prop.LastReadTime)
                End Sub
                ''' <summary>
                ''' Sets LastUpdate and writes that single property to the session row keyed by this
                ''' Session_ID and to the temporary object.
                ''' </summary>
                Public Sub SaveLastUpdate(updatedtime As Date) Implements ITSess.SaveLastUpdate
                    LastUpdate = updatedtime
                    ToString()
                    SessionSv.inst.UpdateOneProperty(Prop.LastUpdate, updatedtime, Session_ID)
                    TempSesDirectSv.inst.SaveObjectOneProperty(Me, Prop.LastUpdate)
                End Sub
                ''' <summary>
                ''' Only FirstNextUpdate takes the argument. LastUpdate is not changed here, but its
                ''' current in-memory value is written alongside it in both stores.
                ''' </summary>
                Public Sub SaveFirstNextandLastUpdate(updatedtime As Date) Implements ITSess.SaveFirstNextandLastUpdate
                    FirstNextUpdate = updatedtime
                    SessionSv.inst.UpdateTwoPropertyFromSession_ID(Prop.FirstNextUpdate, FirstNextUpdate, Prop.LastUpdate, LastUpdate, Session_ID)
                    TempSesDirectSv.inst.SaveObjectTwoProperties(Me, Prop.FirstNextUpdate, Prop.LastUpdate)
                End Sub
                ''' <summary>
                ''' The procedure returns Session_ID, PrimaryKey and LongSession_ID through output
                ''' parameters. A failure is logged and then rethrown to the caller.
                ''' </summary>
                Public Overrides Sub SaveMe() Implements ITSess.SaveMe
                    Try
                        Dim sp = New SpCreator(Me, "sp_Insert_Session", TempSesDirectSv.inst)

                        sp.BuildandExecute(
                            {Prop.FirstUpdate, Prop.LastUpdate, Prop.LastPrevUpdate, Prop.EGM_ID, Prop.ResetNo, Prop.MemberData_ID, Prop.MemberSession_ID},
                            {Prop.Session_ID, Prop.PrimaryKey, Prop.LongSession_ID})
                    Catch ex As Exception
                        SI.LogException("ITSess Save me", ex)
                        Throw
                    End Try
                End Sub
                ''' <summary>
                ''' Returns True only for a card event on the same EGM whose CardTimePlus is
                ''' strictly later than the card-out upper limit. For example, with a limit of
                ''' 10:30:00, a card time of 10:30:01 gives True and 10:30:00 gives False.
                ''' </summary>
                Public Function SessionEndTimeisBeforeCardTime(md As IMemberData) As Boolean Implements ITSess.SessionEndTimeisBeforeCardTime
                    If md.EGM_ID <> EGM_ID Then
                        Return False
                    End If
                    If md.CardTimePlus > Me.GetUpperLimit(NotifyTypes.cardout) Then
                        Return True
                    Else
                        Return False
                    End If
                End Function
                ''' <summary>
                ''' Mirror of the check above, using the card-in lower limit and requiring a
                ''' strictly earlier time. A missing member record returns False instead of being
                ''' dereferenced.
                ''' </summary>
                Public Function CardTimeisBeforeSessionMinTime(md As IMemberData) As Boolean
                    If md Is Nothing Then Return False

                    If md.EGM_ID <> EGM_ID Then
                        Return False
                    End If
                    If md.CardTimePlus < Me.GetLowerLimit(NotifyTypes.cardin) Then
                        Return True
                    Else
                        Return False
                    End If
                End Function
                ''' <summary>
                ''' Accepts the card event only when CardTimePlus lies strictly between the lower
                ''' and upper limits for its own notify type. limittoLast is passed through to the
                ''' upper limit only. Every outcome leaves a reason in md.serr, and a match also
                ''' assigns this Session_ID to md. Example: with limits 10:00:00 and 10:30:00,
                ''' 10:30:00 fails with "card time &gt;= 10:30:00", 10:00:00 fails with "card time
                ''' &lt;= 10:00:00", and 10:15:00 matches.
                ''' </summary>
                Public Overridable Function CheckUpdateSessionId(md As IMemberData, Optional limittoLast As Boolean = False) As Boolean Implements ITSess.CheckUpdateSessionId
                    If md.EGM_ID <> EGM_ID Then
                        Dim crr As String
                        crr = "wrong egmid"
                        md.serr = crr
                        Return False
                    End If
                    Dim minSesLimit = Me.GetLowerLimit(md.NotifyType)
                    Dim maxSesLimit = Me.GetUpperLimit(md.NotifyType, limittoLast)

                    If md.CardTimePlus < maxSesLimit Then
                        If md.CardTimePlus > minSesLimit Then
                            md.serr = " In session "

                            md.Session_ID = Session_ID

                            Return True
                        Else
                            ' The "<=" in the message matches the failing case, because equality
                            ' with the lower limit is also rejected by the strict comparison.
                            md.serr = "card time <= " & Format(minSesLimit, "dd/MM/yyyy HH:mm:ss")
                            Return False
                        End If
                    Else
                        md.serr = "card time >= " & Format(maxSesLimit, "dd/MM/yyyy HH:mm:ss")

                        Return False
                    End If

                End Function
                ''' <summary>
                ''' Runs the same open-interval test as CheckUpdateSessionId with limittoLast forced
                ''' to True, but it leaves md untouched. No serr is written and no Session_ID is
                ''' assigned, so it can be used as a read-only probe.
                ''' </summary>
                Public Overridable Function IsWithinSession(md As IMemberData) As Boolean
                    Dim Res As Boolean, crr As String
                    If md.EGM_ID <> EGM_ID Then
                        crr = "wrong egmid"
                        Return False
                    End If

                    Dim minSesLimit = Me.GetLowerLimit(md.NotifyType)
                    Dim maxSesLimit = Me.GetUpperLimit(md.NotifyType, True)

                    If md.CardTimePlus < maxSesLimit Then
                        If md.CardTimePlus > minSesLimit Then
                            Res = True
                        Else
                            Res = False
                        End If
                    Else

                        Res = False
                    End If

                    Return Res

                End Function

                ''' <summary>
                ''' Exposes PrimaryKey, which is filled only after SaveMe's insert returns its
                ''' output parameters.
                ''' </summary>
                Public ReadOnly Property CurrentTempSessionpk As Long Implements ITSess.CurrentTempSessionpk
                    Get
                        Return PrimaryKey
                    End Get
                End Property
            End Class
            Public Class TWGDLogic
                Inherits TempWGDataDirect

                Implements ITWGD
                Friend AMC As PMMachineInfoHandler.EGMHolder.ADLHolder.AMC
                Public Sub New()
                End Sub
                ''' <summary>
                ''' Returns early when the member session is already linked, which avoids repeated
                ''' writes for the same member session. Otherwise it copies both ids, saves them on
                ''' this object, and then updates the watch-group row keyed by WatchGroupData_ID.
                ''' </summary>
                Public Sub UpdateMemberidsSave(tms As AllTempMemberSessionhandler.TMSDirectLogic)
                    If MemberSession_ID = tms.MemberSession_ID Then Return
                    MemberSession_ID = tms.MemberSession_ID
                    MemberData_ID = tms.MemberData_ID_In
                    SaveObjectProps(Prop.MemberSession_ID, Prop.MemberData_ID)
                    WatchGroupDataSv.inst.ZUpdateMemberIds(WatchGroupData_ID, tms.PrimaryKey, tms.MemberData_ID_In)

                End Sub
                ''' <summary>
                ''' Records the previous watch-group id in both stores, each keyed by this object's
                ''' WatchGroupData_ID.
                ''' </summary>
                Public Sub UpdatePrevWgdataId(wgdidfound As Long)
                    TempWGDataDirect.srv.UpdatePrevWgdataId(wgdidfound, WatchGroupData_ID)
                    WatchGroupDataSv.inst.UpdatePrevWgdataId(wgdidfound, WatchGroupData_ID)
                End Sub
                ''' <summary>
                ''' True when any of the three funds-in amounts indicates money in.
                ''' ElectronicFundsIn is tested by conversion to Boolean, so any nonzero value
                ''' counts for it, including a negative one.
                ''' </summary>
                Public ReadOnly Property HasFundsIn As Boolean
                    Get
                        Dim Res As Boolean
                        If Cash_In > 0 Then
                            Res = True
                        ElseIf ElectronicFundsIn Then
                            Res = True
                        ElseIf TicketedFundsIn > 0 Then
                            Res = True
                        End If
                        Return Res
                    End Get
                End Property
                ''' <summary>
                ''' Prefers the ticketed amount whenever it is nonzero and otherwise returns the
                ''' electronic amount, which may be zero. Example: ticketed 0 and electronic 500
                ''' gives 500; ticketed 200 and electronic 500 gives 200.
                ''' </summary>
                Public ReadOnly Property FundsinforSearch As Long
                    Get
                        If TicketedFundsIn Then Return TicketedFundsIn
                        Return ElectronicFundsIn
                    End Get
                End Property
                Dim _EGM_Parent As EGM
                ''' <summary>
                ''' The setter keeps EGM_ID in step with the parent's key. Assigning Nothing clears
                ''' the reference but leaves EGM_ID at its previous value.
                ''' </summary>
                Public Property EGM_Parent As EGM Implements ITWGD.EGM_Parent
                    Get
                        Return _EGM_Parent
                    End Get
                    Set(value As EGM)
                        If value IsNot Nothing Then
                            EGM_ID = value.PrimaryKey
                        End If
                        _EGM_Parent = value
                    End Set
                End Property
                ''' <summary>
                ''' Reports the base type rather than this subclass, so type lookups treat a
                ''' TWGDLogic as TempWGDataDirect.
                ''' </summary>
                Public Overrides ReadOnly Property GetTypeLookup As Type
                    Get
                        Return Me.GetType.BaseType
                    End Get
                End Property
                ''' <summary>
                ''' Uses the nested spc builder, whose override sends the listed properties as
                ''' inputs. It then copies WatchGroupData_ID and PrimaryKey back from the output
                ''' parameters.
                ''' </summary>
                Public Sub SaveMe() Implements ITWGD.SaveMe
                    Dim sp = New spc(Me, "sp_Insert_WatchGroupData", TempSesDirectSv.inst)

                    With Prop
                        sp.BuildandExecute(
                     {.EGM_ID, .Cash_In, .ElectronicFundsIn, .TicketedFundsIn, .Funds_Out, .Turnover, .GameAndSAPWon, .WinsMeter, .Cashable, .UpdateTime, .Session_ID, .Message_ID,
                     .Games_Played, .ResetNo, .IsTestData, .LongSession_ID, .TicketsOut, .PreviousWGD_ID, .MeterData_ID, .MemberSession_ID, .MemberData_ID},
                           {.WatchGroupData_ID, .PrimaryKey})
                    End With

                End Sub

                ''' <summary>
                ''' Moves an amount from the next record onto the previous match's FundsOut. The
                ''' ticketed amount is used if it is positive; otherwise a positive electronic
                ''' amount is used. The used amount is zeroed on nextwgd. Example: previous FundsOut
                ''' 1000 and next ticketed 400 gives previous 600 and next ticketed 0, with
                ''' electronic left untouched even if positive.
                ''' </summary>
                Private Shared Sub ReduceByFundsout(PeviousMatchedWgd As IWGDWithMatching, nextwgd As IWGDWithMatching)

                    If nextwgd.TicketedFundsIn > 0 Then
                        PeviousMatchedWgd.FundsOut -= nextwgd.TicketedFundsIn
                        nextwgd.TicketedFundsIn = 0
                    ElseIf nextwgd.ElectronicFundsIn > 0 Then
                        PeviousMatchedWgd.FundsOut -= nextwgd.ElectronicFundsIn
                        nextwgd.ElectronicFundsIn = 0
                    End If
                End Sub

                ''' <summary>
                ''' One-line summary for logs. UpdateTime is formatted with DateFMT.LongDate and the
                ''' key is appended last.
                ''' </summary>
                Public Overrides Function ToString() As String
                    Return "WGD" & " EGM_ID " & EGM_ID & " Update Time " & Format(UpdateTime, DateFMT.LongDate) & " Cash_In " & Cash_In & " TicketedFundsIn " & TicketedFundsIn & " Funds_Out " & FundsOut & " pk " & PrimaryKey.ToString
                End Function

                ''' <summary>
                ''' Stored-procedure builder that replaces the base command construction. It keeps
                ''' the object, procedure name and service that the base constructor receives.
                ''' </summary>
                Private Class spc : Inherits SpCreator
                    Sub New(obj As Object, procedureName As String, sqlservice As ServiceBase)

                        MyBase.new(obj, procedureName, sqlservice)

                    End Sub

                    Public Overrides Sub BuildandExecute(inputprops() As String, outputprops() As String,
                                                     Optional timeout As Integer = -1)

                        Dim cmd As New SqlClient.SqlCommand, param As SqlClient.SqlParameter,
                            pd As PropertyDescriptor, v As Object
                        cmd.CommandType = CommandType.StoredProcedure

                        cmd.CommandText = ProcedureName
                        ' The default of -1 leaves the command's own timeout in place.
                        If timeout > -1 Then
                            cmd.CommandTimeout = timeout
                        End If

                        For Each s In inputprops
                            pd = tw.GetPD(s)

                            ' An input name with no matching property descriptor is skipped, so no
                            ' parameter is sent for it.
                            If pd Is Nothing Then Continue For

                            ' Enum properties are sent as Int16. For example, an enum whose value
                            ' is 3 goes to the procedure as the small integer 3.
                            If pd.PropertyType.IsEnum Then
                                Dim sh As Int16 = pd.GetValue(Me._obj)
                                param = New SqlClient.SqlParameter("@" & s, sh)
                            Else
                                v = pd.GetValue(Me._obj)
                                ' A Nothing value is replaced by DBNull.Value so that the
                                ' parameter is sent as SQL NULL.
                                If v Is Nothing Then
                                    v = DBNull.Value
                                End If
                                param = New SqlClient.SqlParameter("@" & s, v)
                                ' The string size is set to the value's length with a floor of 1,
                                ' so a zero-length string still gets a positive size.
                                If v.GetType Is GetType(String) Then
                                    param.Size = Math.Max(1, v.ToString.Length)
                                End If

                            End If
                            cmd.Parameters.Add(param)
                        Next

                        For Each s In outputprops
                            pd = tw.GetPD(s)

                            ' The SQL type of each output parameter comes from GetDBType, given
                            ' the property's type and name.
                            param = New SqlClient.SqlParameter("@" & s, GetDBType(pd.PropertyType, s))

                            param.Direction = Data.ParameterDirection.Output
                            cmd.Parameters.Add(param)
                        Next
                        Dim li As New List(Of Integer)
                        For Each param In cmd.Parameters
                            li.Add(param.Size)
                        Next
                        ' Executes through the service passed to the constructor, with no result
                        ' set expected.
                        sqlservice.RuncmdNonquery(cmd)

                        ' Copies each output value onto the matching property. A database NULL
                        ' becomes 0, so a key the procedure did not return reads as zero.
                        For Each s In outputprops
                            v = cmd.Parameters("@" & s).Value

                            pd = tw.GetPD(s)
                            If pd IsNot Nothing Then
                                If v Is DBNull.Value Then
                                    pd.SetValue(Me._obj, 0)
                                Else
                                    pd.SetValue(Me._obj, v)
                                End If
                            End If
                        Next
                    End Sub
                End Class

            End Class

        End Class

        Partial Public Class Old
            ''' <summary>
            ''' Member card record that adds machine, name and notify details on top of MemberData,
            ''' together with the checks used to match it to sessions and alerts.
            ''' </summary>
            Public Class Memberinfo
                Inherits MemberData
                Implements IMemberData, IMemberInfo, DecodeSettings.IUnnaceptable
                Implements ITLogicMemberInfo
                Public Property MachineOut As String = ""
                ''' <summary>
                ''' Starts at 1 January 1900 until a finish time is assigned.
                ''' </summary>
                Public Property CardFinishTime As Date = #1/1/1900# Implements NMPApp.ITMemberInfo.CardFinishTime
                Public Property MachineId As String = "" Implements NMPApp.ITMemberInfo.MachineId
                Public Property FirstName As String = ""
                Public Property LastName As String = ""
                Public Property NotifyChars As String = "" Implements NMPApp.ITMemberInfo.NotifyChars
                Public Property IsUnaccepdableLength As Boolean Implements DecodeSettings.IUnnaceptable.IsUnaccepdableLength

                Public Overrides Property ReadTime As Date Implements NMPApp.ITMemberInfo.ReadTime
                    Get
                        Return MyBase.ReadTime
                    End Get
                    Set(value As Date)
                        MyBase.ReadTime = value
                    End Set
                End Property
                ''' <summary>
                ''' Type lookups treat this class as MemberData.
                ''' </summary>
                Public Overrides ReadOnly Property GetTypeLookup As Type
                    Get
                        Return GetType(MemberData)
                    End Get
                End Property
                ''' <summary>
                ''' Falls back to first and last name when no stored name is set. Example: "Ann" and
                ''' "Lee" gives "Ann Lee"; if both are empty, a single space is returned.
                ''' </summary>
                Overrides Property MemberName As String
                    Get
                        If _MemberName = "" Then
                            Return FirstName & " " & LastName
                        Else
                            Return _MemberName
                        End If
                    End Get
                    Set(value As String)
                        _MemberName = value
                    End Set
                End Property

                Sub New()
                End Sub
                Overrides Property MemberId As String Implements IMemberData.MemberId
                    Set(value As String)
                        MyBase.MemberId = value
                    End Set
                    Get
                        Return MyBase.MemberId
                    End Get
                End Property
                Overrides Property NotifyType As NotifyTypes Implements IMemberData.NotifyType
                    Get
                        Return MyBase.NotifyType
                    End Get
                    Set(value As NotifyTypes)
                        MyBase.NotifyType = value
                    End Set
                End Property
                Overrides ReadOnly Property CardTime As Date Implements IMemberData.CardTime
                    Get
                        Return MyBase.CardTime
                    End Get
                End Property
                ''' <summary>
                ''' Hides the base member and returns PrimaryKey, so this record's own key serves as
                ''' its member-data id.
                ''' </summary>
                Overloads ReadOnly Property MemberData_ID As Long Implements NMPApp.ITMemberInfo.MemberData_ID

                    Get
                        Return PrimaryKey
                    End Get
                End Property
                Overrides Property ResetNo As Long Implements NMPApp.ITMemberInfo.ResetNo
                    Get
                        Return MyBase.ResetNo
                    End Get
                    Set(value As Long)
                        MyBase.ResetNo = value
                    End Set
                End Property

                Public Overrides Function ToString() As String
                    Return "" & NotifyType.ToString & " " & MemberName & " " & MachineId & " " & NotifyChars & " " & " Session Id " & Session_ID & " " & Format(CardTime, DateFMT.LongDate) &
                   " pk " & PrimaryKey
                End Function

                ''' <summary>
                ''' True only when this record is a card-in strictly before the alert time and the
                ''' next record is a card-out strictly after it. Example: card-in at 09:00, alert at
                ''' 09:30 and card-out at 10:00 gives True.
                ''' </summary>
                Public Function CardIsInAtAlert(mdnext As ITMemberInfo, ad As AlertData) As Boolean Implements ITLogicMemberInfo.CardIsInAtAlert

                    If CardTimePlus < ad.updatedTime AndAlso NotifyType = NotifyTypes.cardin AndAlso mdnext.NotifyType = NotifyTypes.cardout AndAlso mdnext.CardTimePlus > ad.updatedTime Then
                        Return True
                    End If
                    Return False
                End Function
                ''' <summary>
                ''' Shifts the card time forward by three seconds, so 10:00:00 compares as 10:00:03
                ''' in every window check that uses this record.
                ''' </summary>
                Public Overrides ReadOnly Property CardTimePlus As Date Implements IMemberData.CardTimePlus
                    Get
                        Return CardTime.AddSeconds(3)
                    End Get
                End Property

                ''' <summary>
                ''' A record counts as complete only when it has a member id, a machine id and a
                ''' notify type other than NOT_SET_.
                ''' </summary>
                Public ReadOnly Property IscompletOk As Boolean Implements NMPApp.ITMemberInfo.IscompletOk
                    Get
                        If _MemberId = "" Then Return False
                        If MachineId = "" Then Return False
                        If NotifyType = NotifyTypes.NOT_SET_ Then Return False
                        Return True
                    End Get
                End Property
                ''' <summary>
                ''' Saves the whole record, whereas SaveSessionId below writes only the Session_ID
                ''' property.
                ''' </summary>
                Public Sub SaveMe() Implements NMPApp.ITMemberInfo.SaveMe
                    MemberDataSv.inst.SaveObject(Me)
                End Sub
                Public Sub SaveSessionId() Implements NMPApp.ITMemberInfo.SaveSessionId
                    MemberDataSv.inst.SaveObjectOneProperty(Me, Prop.Session_ID)
                End Sub

                ''' <summary>
                ''' Only a card-in makes this record the machine's member parent. Any other notify
                ''' type clears the parent.
                ''' </summary>
                Public Sub SetPmMemberParent(pm As PMMachineInfo) Implements ITLogicMemberInfo.SetPmMemberParent
                    If NotifyType = NotifyTypes.cardin Then
                        pm.MemberData_Parent = Me
                    Else
                        pm.MemberData_Parent = Nothing
                    End If
                End Sub
                ''' <summary>
                ''' Keeps only the characters that IsNumeric accepts, in their original order.
                ''' Example: "A12-3" becomes "123".
                ''' </summary>
                Public Sub CheckMachineId() Implements NMPApp.ITMemberInfo.CheckMachineId
                    Dim s = "", c As Char

                    For i = 0 To MachineId.Length - 1
                        c = MachineId.Chars(i)
                        If IsNumeric(c) Then
                            s &= c
                        End If
                    Next

                    MachineId = s
                End Sub
            End Class

            Partial Public Class SESS
                Inherits itSession

                Implements ITSess

                ''' <summary>
                ''' Type lookups treat this class as itSession.
                ''' </summary>
                Public Overrides ReadOnly Property GetTypeLookup As Type
                    Get
                        Return GetType(itSession)
                    End Get
                End Property


                ''' <summary>
                ''' Private implementation of the interface limit, which forwards to itSession so
                ''' that ITSess callers get the base limits.
                ''' </summary>
                Private ReadOnly Property SessUpperLimit(nt As NotifyTypes, Optional limittoLast As Boolean = False) As Date Implements ITSess.GetUpperLimit
                    Get
                        Return MyBase.GetUpperLimit(nt, limittoLast)
                    End Get
                End Property

                Private ReadOnly Property SessLowerLimit(nt As NotifyTypes) As Date Implements ITSess.GetLowerLimit
                    Get
                        Return MyBase.GetLowerLimit(nt)
                    End Get
                End Property


                ''' <summary>
                ''' Creates a session whose first and last update are both the message time, then
                ''' inserts it. The log line runs after SaveMe, so it shows the Session_ID the
                ''' insert assigned.
                ''' </summary>
                Public Shared Function GetNewSessionSave(msg As CSVTranslater.CSVMessage, LastPrevUpdate As Date, egm As EGM) As SESS
                    Dim ns As New SESS
                    ns.FirstUpdate = msg.updatedTime
                    ns.LastPrevUpdate = LastPrevUpdate
                    ns.LastUpdate = msg.updatedTime
                    ns.EGM_ID = egm.PrimaryKey
                    ns.SaveMe()
                    SI.LogInDebug(egm.ToString & " GetNewSessionSave " & ns.Session_ID)
                    Return ns
                End Function
                ''' <summary>
                ''' Copies only the listed fields. Session_ID and every other field not named here
                ''' keep their defaults in the copy.
                ''' </summary>
                Public Function Cloneme() As ITSess Implements ITSess.Cloneme
                    Return New SESS With {
                    .EGM_ID = EGM_ID, .LastPrevUpdate = LastPrevUpdate, .FirstNextUpdate = FirstNextUpdate,
                    .LastUpdate = LastUpdate, .FirstUpdate = FirstUpdate, .AlertData_ID = AlertData_ID, .PrimaryKey = PrimaryKey
                }
                End Function
                ''' <summary>
                ''' Checks the lower limit only, so any strictly later CardTimePlus on the same EGM
                ''' matches. A match assigns PrimaryKey, not Session_ID, to md.Session_ID and
                ''' records the reason in md.serr.
                ''' </summary>
                Public Overridable Function IsAfterLowerBounds(md As IMemberData, Optional limittoLast As Boolean = False) As Boolean Implements ITSess.IsAfterLowerBounds
                    If md.EGM_ID <> EGM_ID Then
                        Dim crr As String
                        crr = "wrong egmid"
                        md.serr = crr
                        Return False
                    End If

                    Dim minSesLimit = Me.GetLowerLimit(md.NotifyType)

                    If md.CardTimePlus > minSesLimit Then
                        md.serr = " In session "
                        md.Session_ID = PrimaryKey
                        Return True
                    Else

                        md.serr = "card time <= " & Format(minSesLimit, "dd/MM/yyyy HH:mm:ss")
                        Return False
                    End If


                End Function
                ''' <summary>
                ''' Formats the window as times of day without the date. Example: "09:15:00 to
                ''' 11:40:00".
                ''' </summary>
                Public Function Getsesstionstring(nt As NotifyTypes, Optional limittoLast As Boolean = False) As String Implements ITSess.Getsesstionstring
                    Dim minSesLimit = Me.GetLowerLimit(nt)
                    Dim maxSesLimit = Me.GetUpperLimit(nt, limittoLast)
                    Return Format(minSesLimit, "HH:mm:ss") & " to " & Format(maxSesLimit, "HH:mm:ss")

                End Function
            End Class
        End Class
    End Class


End Class
