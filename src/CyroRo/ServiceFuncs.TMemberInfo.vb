' Models a machine's temporary play session as a time window and the card and alert events that
' are assigned to it. TSSLogic works out lower and upper window limits from four boundary times:
' FirstUpdate, LastUpdate, LastPrevUpdate and FirstNextUpdate. #1/1/1900# marks a neighbouring
' boundary that is not known yet, and the event type decides which limit rule applies. TMemberInfo
' is one event filled from a mapping object; events chain backwards through Previous, so a session
' can walk from the newest event to older ones until one falls inside its window. Both types
' persist single changed properties through their service singletons rather than whole rows.
Imports DAL.OBJ
Imports DAL.Serv
Imports NMPApp
Imports CR.DateFMT
Imports SQLLib.Utilities

Partial Public Class ServiceFuncs
    Partial Public Class Overriders
        Partial Public Class Temp

            Partial Public Class TSSLogic
                Inherits TempSesDirect
                Implements ITSess

                ''' <summary>
                ''' Sets the long session id and writes only that column, so the rest of the stored
                ''' row is untouched.
                ''' </summary>
                Public Sub SaveLongsessionId(longsessionid As Long)
                    LongSession_ID = longsessionid
                    SaveObjectOneprop(TempSesDirect.Prop.LongSession_ID)
                End Sub

                ''' <summary>
                ''' Upper edge of the window. A card-in (ECard) must come no later than LastUpdate.
                ''' Other events use the next session's start when it is known. With no next session
                ''' (FirstNextUpdate still #1/1/1900#) they get ten minutes past LastUpdate, or none
                ''' when limittoLast is True. Example: LastUpdate 14:00:00 and no next session gives
                ''' 14:10:00 for an alert and 14:00:00 for a card.
                ''' </summary>
                Protected ReadOnly Property GetUpperLimit(nt As NotifyTypes, Optional limittoLast As Boolean = False) As Date Implements ITSess.GetUpperLimit
                    Get
                        If nt = NotifyTypes.ECard Then

                            Return LastUpdate
                        ElseIf FirstNextUpdate = #1/1/1900# Then

                            If limittoLast = False Then
                                Return LastUpdate.AddMinutes(10)
                            Else
                                Return LastUpdate
                            End If
                        Else
                            Return FirstNextUpdate
                        End If
                    End Get
                End Property

                ''' <summary>
                ''' Lower edge of the window. A card-in may reach back to the previous session's end
                ''' (LastPrevUpdate), or to ten minutes before FirstUpdate when there is none. Every
                ''' other event type gets three seconds of slack. Example: FirstUpdate 14:00:00 with
                ''' no previous session gives 13:50:00 for a card and 13:59:57 for an alert.
                ''' </summary>
                Protected ReadOnly Property GetLowerLimit(nt As NotifyTypes) As Date Implements ITSess.GetLowerLimit
                    Get
                        If nt = NotifyTypes.ECard Then
                            If LastPrevUpdate = #1/1/1900# Then
                                Return FirstUpdate.AddMinutes(-10)
                            Else
                                Return LastPrevUpdate
                            End If
                        Else
                            Return FirstUpdate.AddSeconds(-3)
                        End If
                    End Get
                End Property
                ''' <summary>
                ''' Card-in event stored here by TMemberInfo.UpdatSessionMd when it matches this
                ''' session; Cloneme does not copy it.
                ''' </summary>
                Public MD As TMemberInfo

                Public Overrides ReadOnly Property GetTypeLookup() As Type
                    Get
                        Return GetType(TempSesDirect)
                    End Get
                End Property

                ''' <summary>
                ''' Creates and stores a session that starts and ends at the message time, so its
                ''' window begins as one instant widened only by the limit rules; LastPrevUpdate
                ''' ties it to the end of the session before it.
                ''' </summary>
                Public Shared Function GetNewSessionSave(msg As CSVTranslater.CSVMessage, LastPrevUpdate As Date, egm As EGM, pm As PMSLogic) As TSSLogic
                    'we have a new card in
                    Dim tss As New TSSLogic
                    tss.FirstUpdate = msg.updatedTime
                    tss.LastPrevUpdate = LastPrevUpdate
                    tss.LastUpdate = msg.updatedTime
                    tss.EGM_ID = egm.PrimaryKey
                    tss.SaveMe()
                    Return tss
                End Function

                ''' <summary>
                ''' Copies the boundary times, ids and PrimaryKey, so the copy carries the same key
                ''' as the source; MD and any other fields keep their defaults.
                ''' </summary>
                Public Function Cloneme() As ITSess Implements ITSess.Cloneme
                    Dim TSSNew As New TSSLogic
                    TSSNew.EGM_ID = EGM_ID
                    TSSNew.LastPrevUpdate = LastPrevUpdate
                    TSSNew.FirstNextUpdate = FirstNextUpdate
                    TSSNew.LastUpdate = LastUpdate
                    TSSNew.FirstUpdate = FirstUpdate
                    TSSNew.AlertData_ID = AlertData_ID
                    TSSNew.PrimaryKey = PrimaryKey
                    TSSNew.Session_ID = Session_ID
                    Return TSSNew

                End Function

                ''' <summary>
                ''' Checks only the lower edge. An event from another machine is rejected first.
                ''' Otherwise the event is accepted when strictly after GetLowerLimit, and it then
                ''' takes this session's id. md.serr holds the reason in both cases.
                ''' </summary>
                Public Overridable Function IsAfterLowerBounds(md As IMemberData, Optional limittoLast As Boolean = False) As Boolean Implements ITSess.IsAfterLowerBounds
                    If md.EGM_ID <> EGM_ID Then
                        md.serr = "wrong egmid"
                        Return False
                    End If
                    ' The event's own type picks the rule, so a card and an alert at the same
                    ' instant can get different answers.
                    Dim lowerlimit As Date = GetLowerLimit(md.NotifyType)
                    If md.CardTimePlus > lowerlimit Then
                        md.serr = " In session "
                        md.Session_ID = Session_ID
                        Return True
                    Else
                        md.serr = "card time <= " & Format(lowerlimit, "dd/MM/yyyy HH:mm:ss")
                    End If
                    Return False
                End Function

                ''' <summary>
                ''' Builds an "HH:mm:ss to HH:mm:ss" label of the window as seen by the given event
                ''' type; dates are dropped, so a window crossing midnight shows an end time earlier
                ''' than its start.
                ''' </summary>
                Public Function Getsesstionstring(nt As NotifyTypes, Optional limittoLast As Boolean = False) As String Implements ITSess.Getsesstionstring
                    Dim _lower = GetLowerLimit(nt)
                    Dim _upper = GetUpperLimit(nt, limittoLast)
                    Return Format(_lower, "HH:mm:ss") & " to " & Format(_upper, "HH:mm:ss")
                End Function

                ''' <summary>
                ''' Lists the previous end, this start and end, the next start and the session id;
                ''' unset boundaries print as 00:00:00, since #1/1/1900# has no time part.
                ''' </summary>
                Public Overrides Function ToString() As String
                    Return Format(LastPrevUpdate, "HH:mm:ss") & " " & Format(FirstUpdate, "HH:mm:ss") & "  to " & Format(LastUpdate, "HH:mm:ss") & "  " & Format(FirstNextUpdate, "HH:mm:ss") & " session id " & Session_ID

                End Function

            End Class


            ''' <summary>
            ''' One card or alert event for a machine, filled from a MappingObject and stored as a
            ''' temp member-data row.
            ''' </summary>
            Public Class TMemberInfo
                Inherits TempMemDataDirect
                Implements DecodeSettings.IUnnaceptable, ITLogicMemberInfowithMapObject
                ''' <summary>
                ''' Older event on the same chain; RemovePrev, RemovePrevprev and UpdatSessionMd
                ''' shorten the chain by reassigning this field.
                ''' </summary>
                Public Previous As TMemberInfo
                Public LinkedCard As TMemberInfo
                ''' <summary>
                ''' Picks whichever of this event and tmdresult has a ReadTime nearer dt, keeping
                ''' this event on a tie or when tmdresult is Nothing, so it can be folded over a
                ''' list. Example: dt 10:00:00, this 10:00:05, tmdresult 09:59:58 gives 5000 ms
                ''' against 2000 ms, so tmdresult wins.
                ''' </summary>
                Public Function GetClosestToDate(tmdresult As TMemberInfo, dt As Date) As TMemberInfo
                    If tmdresult Is Nothing Then
                        Return Me
                    End If


                    If Math.Abs((ReadTime - dt).TotalMilliseconds) > Math.Abs((tmdresult.ReadTime - dt).TotalMilliseconds) Then
                        Return tmdresult
                    End If
                    Return Me
                End Function

                ''' <summary>
                ''' Refuses only a card-in that falls after the session's LastUpdate while the
                ''' session has no next boundary yet; any other event, or any event once
                ''' FirstNextUpdate is set, is allowed.
                ''' </summary>
                Public Function AllowAllocation(sess As TSessDirLogic) As Boolean

                    If sess.FirstNextUpdate = #1/1/1900# Then
                        If NotifyType = NotifyTypes.ECard Then
                            If CardTimePlus > sess.LastUpdate Then
                                Return False

                            End If
                        End If
                    End If
                    Return True

                End Function
                ''' <summary>
                ''' Skips one link: Previous becomes its own predecessor and is returned, or Nothing
                ''' when there was no Previous.
                ''' </summary>
                Public Function RemovePrev() As TMemberInfo

                    If Previous IsNot Nothing Then
                        Previous = Previous.Previous
                        Return Previous
                    End If
                    Return Nothing

                End Function
                ''' <summary>
                ''' With at least two links back, Previous jumps to the third entry back and that
                ''' entry is returned; with only one link Previous is cleared. Both that case and an
                ''' empty chain return Nothing.
                ''' </summary>
                Public Function RemovePrevprev() As TMemberInfo

                    If Previous IsNot Nothing Then
                        Dim prevprev = Previous.Previous
                        If prevprev IsNot Nothing Then
                            Previous = prevprev.Previous
                            Return Previous
                        Else
                            Previous = Nothing
                        End If
                    End If
                    Return Nothing

                End Function
                ''' <summary>
                ''' Returns the third entry back, Previous.Previous.Previous, without changing the
                ''' chain; Nothing when the chain is shorter.
                ''' </summary>
                Public Function GetPrevprev() As TMemberInfo

                    If Previous IsNot Nothing Then
                        Dim prevprev = Previous.Previous
                        If prevprev IsNot Nothing Then
                            Return prevprev.Previous
                        End If
                    End If
                    Return Nothing

                End Function
                ''' <summary>
                ''' Walks back from this event to the first one inside sess and ties it to the
                ''' session: its MemberData_ID is stored on the session, and a card-in also becomes
                ''' sess.MD. Recursion stops at a match or at the chain's end. It also stops at an
                ''' entry older than the session's minimum time, where the chain is cut so older
                ''' entries are not searched again.
                ''' </summary>
                Public Sub UpdatSessionMd(sess As TSSLogic)
                    If sess.IsWithinSession(Me) Then
                        If NotifyType = NotifyTypes.ECard Then
                            sess.MD = Me

                        End If
                        sess.MemberData_ID = MemberData_ID
                        TempSesDirectSv.Inst.SaveObjectOneProperty(sess, TempSesDirect.Prop.MemberData_ID)
                    Else
                        If Previous IsNot Nothing Then
                            If sess.CardTimeisBeforeSessionMinTime(Previous) Then
                                Previous = Nothing
                            Else
                                Previous.UpdatSessionMd(sess)

                            End If
                        End If

                    End If
                End Sub
                ''' <summary>
                ''' The machine is given this event only for a card-in; any other type passes
                ''' Nothing.
                ''' </summary>
                Public Sub UpdateMachine(egm As EGM)
                    If NotifyType = NotifyTypes.ECard Then

                        PMMachineInfoSv.Inst.UpdateMemberData(Me, egm)
                    Else
                        PMMachineInfoSv.Inst.UpdateMemberData(Nothing, egm)

                    End If
                End Sub
                ''' <summary>
                ''' Assigning a mapping object copies its fields onto this event, writing the card
                ''' string and name backing fields directly. ReadTime is set to the local clock at
                ''' assignment, not to a time from the object.
                ''' </summary>
                Public Property MappingObject As ServiceFuncs.InputConHandler.MappingObject Implements ITLogicMemberInfowithMapObject.MappingObject
                    Set(value As ServiceFuncs.InputConHandler.MappingObject)
                        _Mappingobject = value
                        Me.MachineId = value.MachineId
                        Me.TimeCreated = value.TimeCreated
                        Me.TimeCreatedString = value.TimeCreatedString
                        Me.NotifyChars = value.NotifyChars
                        _CardString = value.CardString
                        ReadTime = Now
                        _FirstName = value.FirstName
                        _LastName = value.LastName
                        ' Falls back to first and last name joined by a space; with both empty the
                        ' name becomes a single space.
                        If value.MemberName = "" Then
                            MemberName = _FirstName & " " & _LastName
                        Else
                            MemberName = value.MemberName
                        End If

                        MemberId = value.MemberId
                        NotifyType = value.NotifyType

                    End Set
                    Get
                        Return _Mappingobject
                    End Get

                End Property


                Private _Mappingobject As ServiceFuncs.InputConHandler.MappingObject
                ''' <summary>
                ''' #1/1/1900# is the same not-set marker the session windows use.
                ''' </summary>
                Public Property CardFinishTime As New Date(1900, 1, 1) Implements NMPApp.ITMemberInfo.CardFinishTime
                Public Property CardString As String = ""
                Public Property MachineId As String Implements NMPApp.ITMemberInfo.MachineId
                Public Property FirstName As String = ""
                Public Property LastName As String = ""
                Public Property NotifyChars As String = "" Implements NMPApp.ITMemberInfo.NotifyChars
                Public Property TimeCreatedString As String
                ''' <summary>
                ''' Stored in the base-class value store under the "Session_ID" key rather than in a
                ''' field.
                ''' </summary>
                Public Overrides Property Session_ID As Long Implements ITMemberInfo.Session_ID
                    Set(value As Long)
                        MyBase.SetValue(value, "Session_ID")
                    End Set
                    Get
                        Return Me.GetValue(0, "Session_ID")

                    End Get
                End Property
                Public Overrides Function ToString() As String
                    Return "" & NotifyType.ToString & " " & MemberName & " " & "Machine " & MachineId & " " & NotifyChars & " " & " Session Id " & Session_ID & " " & Format(CardTime, LongDate) & " Memberid " & MemberId
                End Function
                ''' <summary>
                ''' True when this is a card-in read before the alert time and mdnext is an alert
                ''' read after it, so the card was in at the alert. Example: card 13:58, alert
                ''' 14:00, next event an alert at 14:01 gives True; a card at 14:02 gives False.
                ''' </summary>
                Public Function CardIsInAtAlert(mdnext As ITMemberInfo, ad As AlertData) As Boolean Implements ITLogicMemberInfo.CardIsInAtAlert
                    If CardTimePlus < ad.updatedTime AndAlso NotifyType = NotifyTypes.ECard AndAlso mdnext.NotifyType = NotifyTypes.EAlert AndAlso mdnext.CardTimePlus > ad.updatedTime Then
                        Return True
                    End If
                    Return False
                End Function
                Public Property IsUnaccepdableLength As Boolean Implements DecodeSettings.IUnnaceptable.IsUnaccepdableLength

                Public Overrides Property ReadTime() As Date Implements ITMemberInfo.ReadTime
                    Set(value As Date)
                        MyBase.ReadTime = value
                    End Set
                    Get
                        Return MyBase.ReadTime
                    End Get
                End Property

                Public Overrides Property TempMember_ID As Long
                    Get
                        Return MyBase.TempMember_ID
                    End Get
                    Set(value As Long)
                        MyBase.TempMember_ID = value
                    End Set
                End Property

                Private ReadOnly Property ITMemberInfo_MemberData_ID As Long Implements ITMemberInfo.MemberData_ID
                    Get
                        Return MyBase.MemberData_ID
                    End Get
                End Property

                ''' <summary>
                ''' Writes the session id to the temp row, then pushes it to the member-data row so
                ''' both agree.
                ''' </summary>
                Public Sub SaveSessionId() Implements NMPApp.ITMemberInfo.SaveSessionId
                    TempMemDataDirectSv.Inst.SaveObjectOneProperty(Me, TempMemDataDirect.Prop.Session_ID)
                    MemberDataSv.Inst.UpdateSessionId(MemberData_ID, Session_ID)

                End Sub
                ''' <summary>
                ''' Computed from MemberName on every read; assigned values are not kept, so SaveMe
                ''' stores the value for the current name.
                ''' </summary>
                Public Property BCC As Short
                    Get
                        Return TempMember.CalculateBCC(MemberName)
                    End Get
                    Set(value As Short)

                    End Set
                End Property
                ''' <summary>
                ''' Needs a member id, a machine id and a known event type; VB string comparison
                ''' treats Nothing as "", so missing ids also fail.
                ''' </summary>
                Public ReadOnly Property IscompletOk As Boolean Implements NMPApp.ITMemberInfo.IscompletOk
                    Get
                        If MemberId = "" Then
                            Return False
                        End If

                        If MachineId = "" Then
                            Return False
                        End If
                        If NotifyType = NotifyTypes.EUnknown Then
                            Return False
                        End If

                        Return True
                    End Get
                End Property
                Public Property ResetNo As Long Implements NMPApp.ITMemberInfo.ResetNo
                Public Overridable Sub SaveMe() Implements NMPApp.ITMemberInfo.SaveMe
                    ' Inserts through the named stored procedure. The first list names nine
                    ' fields, with ResetNo and BCC given as literal names. The second names the
                    ' member-data id, the primary key and the temp member id.
                    Dim sp As New SpCreator(Me, "sp_Insert_MemberData2", TempSesDirectSv.Inst)
                    With TempMemDataDirect.Prop
                        sp.BuildandExecute(New String() { .MemberId, .ReadTime, .EGM_ID, .NotifyType, .TimeCreated, .MemberName, "ResetNo", "BCC", .Session_ID},
                                           New String() { .MemberData_ID, CType(TempMemDataDirect.Prop, SQLLib.PropListBase).PrimaryKey, TempMemDataDirect.Prop.TempMember_ID},
                                           -1)
                    End With

                End Sub

                ''' <summary>
                ''' For a card-in the machine gets a new TempMemData carrying only this row's
                ''' primary key as its parent; any other event clears the parent.
                ''' </summary>
                Public Sub SetPmMemberParent(pm As PMMachineInfo) Implements ITLogicMemberInfo.SetPmMemberParent
                    If NotifyType = NotifyTypes.ECard Then
                        Dim TempMemData As New TempMemData
                        TempMemData.PrimaryKey = PrimaryKey
                        pm.TempMemData_Parent = TempMemData
                    Else
                        pm.TempMemData_Parent = Nothing
                    End If

                End Sub

                ''' <summary>
                ''' Keeps only digit characters, so "M12A3" becomes "123"; an id with no digits
                ''' becomes "".
                ''' </summary>
                Public Sub CheckMachineId() Implements NMPApp.ITMemberInfo.CheckMachineId
                    Dim sid As String = ""
                    For Each ch As Char In MachineId
                        If IsNumeric(ch) Then
                            sid &= ch
                        End If
                    Next
                    MachineId = sid
                End Sub

                ''' <summary>
                ''' Records the member session id on this event, its temp row and the member-data
                ''' row, in that order.
                ''' </summary>
                Public Sub SaveTempMemberSessionId(ms As TempMemberSession)
                    MemberSession_ID = ms.MemberSession_ID
                    TempMemDataDirectSv.Inst.SaveObjectOneProperty(Me, TempMemDataDirect.Prop.MemberSession_ID)
                    MemberDataSv.Inst.ZUpdatemembersessionId(MemberData_ID, ms.MemberSession_ID)
                End Sub

                Public Overrides ReadOnly Property GetTypeLookup() As Type
                    Get
                        Return GetType(TempMemDataDirect)
                    End Get
                End Property
            End Class
        End Class
    End Class
End Class
