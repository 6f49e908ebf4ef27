' Tracks gaming-machine sessions and ties incoming watch-group data rows, member card events and
' earlier sessions to the current one. SessionHandler owns a SessionWrapper holding the current
' session: it loads the latest one from the database, or creates a new one, on first use and
' replaces it when the session id is incremented. Every time the current session changes,
' CardAllocation is told, so it can walk its chain of recent cards and stamp each qualifying card
' with that session's id. SessionFinder and SessionHandler both search for an earlier funds-out
' row whose amount matches new funds-in, to link the current session to a previous one.
' ComplexAutoaddAraydict fans list-shaped machine data out to per-index child updaters that it
' creates on demand.
Imports MivaLio.STypes
Imports CommandMessageLib.CMessage
Imports CommandMessageLib.StringMessage
Imports CR.DateFMT
Imports CR.Debugging
Imports CR.Logging
Imports CR.ReportOutput
Imports CR.Reporting
Imports CR.STypes
Imports CR.ThreadClasses
Imports DAL.OBJ
Imports DAL.Serv
Imports NMP.MySocket
Imports NMP.MyThreading
Imports NMPApp
Imports NMPApp.eventtypes
Imports NMPApp.IpaclistData
Imports NMPApp.MachineStatuses
Imports NMPApp.Messages
Imports NMPDAL
Imports CyroRo.ServiceFuncs.CSVTranslater
Imports CyroRo.Extensions
Imports CyroRo.ServiceFuncs.Overriders
Imports SharedCardReader
Imports SQLLib.DBMaintFuncs
Imports SQLLib.Serv
Imports SQLLib.Serv.Exclusion
Imports TComm
Imports UpgraderApp.Registration

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Partial Public Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass

        Partial Public Class EGMHolder

            Partial Public Class MemberMultiSessions
                Partial Private Class Inout
                    ''' <summary>
                    ''' True only when the row's update time is strictly after the card-in time and,
                    ''' if there is a card-out, strictly before the card-out time; e.g. card-in
                    ''' 10:00, card-out 10:30 and a row at 10:15 gives True, a row at exactly 10:00
                    ''' gives False, and with no card-out any row after 10:00 gives True. With no
                    ''' card-in at all, the result is always False.
                    ''' </summary>
                    Public Function IsInSession(wg As TempWGDataDirect) As Boolean
                        If _CardIn IsNot Nothing Then
                            If (wg.UpdateTime > _CardIn.CardTimePlus) Then
                                If _cardout IsNot Nothing Then
                                    If (_cardout.CardTimePlus > wg.UpdateTime) Then
                                        Return True
                                    End If
                                Else
                                    Return True
                                End If
                            End If
                        End If
                        Return False
                    End Function
                    ''' <summary>
                    ''' Copies the row's values into the temp member session, which records the
                    ''' changed field names in FieldList. The session is saved before its
                    ''' MemberSession_ID is copied onto the row and into the watch-group data, so
                    ''' both refer to a stored session. Nothing happens when there is no temp member
                    ''' session.
                    ''' </summary>
                    Private Sub CreateNewDataUpdatetms(wg As TempWGDataDirect)
                        If _tms IsNot Nothing Then
                            Dim p = prop
                            Dim FieldList As New List(Of String)
                            _tms.UpdateFromWgDirect(wg, FieldList)
                            If _cardout Is Nothing Then
                                ' With no card-out yet, the finish time is pushed one second past
                                ' this row, e.g. an update at 10:00:00 gives 10:00:01, so the open
                                ' session still covers the row that was just added.
                                _tms.CardTimeFinish = wg.UpdateTime.AddSeconds(1)
                                FieldList.Add(p.CardTimeFinish)
                                TempMemberSessionSv.Inst.SaveObjectWithPropertyList(_tms, FieldList)
                            End If

                            TempMemberSessionSv.Inst.SaveObjectWithPropertyList(_tms, FieldList)
                            p = Nothing
                            wg.MemberSession_ID = _tms.MemberSession_ID
                            TempWgdDataDirectSv.Inst.SaveObjectOneProperty(wg, TempWGDataDirect.Prop.MemberSession_ID)
                            WatchGroupDataSv.Inst.UpdateMemberSessionID(wg.WatchGroupData_ID, _tms.MemberSession_ID)
                        End If
                    End Sub

                    ''' <summary>
                    ''' Once Level is above 10 the entry is always dropped. Otherwise _cardout is
                    ''' read without a null check, so callers must only reach this with a card-out
                    ''' set; rows after the card-out time mean the entry is finished.
                    ''' </summary>
                    Friend Function ShouldRemove(wg As TempWGDataDirect) As Boolean
                        If Level > 10 Then Return True
                        If wg.UpdateTime > _cardout.CardTimePlus Then
                            Return True
                        End If
                        Return False
                    End Function
                End Class

            End Class
            ''' <summary>
            ''' Searches stored watch-group rows for a funds-out that matches new funds-in on the
            ''' same site, and links the owning holder's current session to the session that row
            ''' belongs to.
            ''' </summary>
            Public Class SessionFinder
                Private _parent As EGMHolder
                Friend Sub New(parent As EGMHolder)

                    _parent = parent
                End Sub
                ''' <summary>
                ''' Takes the newest candidate (the last in the list) only when no other candidate
                ''' is less than three minutes older than it. For example, candidates at 10:00 and
                ''' 10:05 return the 10:05 one, while 10:00 and 10:02 return Nothing because the
                ''' match is ambiguous. A single candidate is returned as is, and an empty list
                ''' gives Nothing.
                ''' </summary>
                Private Function ChooseitemFromList(Of t As Temp.TWGDLogic)(newlst As List(Of t)) As Temp.TWGDLogic
                    Dim result = Nothing
                    Dim srcobj As t
                    If newlst.Count > 1 Then
                        srcobj = newlst.Last
                        Dim bTooCloseinTime As Boolean
                        For I As Integer = 0 To newlst.Count - 2
                            ' Negative differences are also under three minutes, so any candidate
                            ' later than the last one also blocks the choice.
                            If srcobj.UpdateTime - newlst(I).UpdateTime < New TimeSpan(0, 3, 0) Then
                                bTooCloseinTime = True
                            End If
                        Next
                        If Not bTooCloseinTime Then
                            result = srcobj
                        End If
                    ElseIf newlst.Count = 1 Then
                        result = newlst.Item(0)
                    End If
                    Return result
                End Function
                ''' <summary>
                ''' Returns the chosen earlier row only when it was the final row of its session,
                ''' after saving the link on both the session and this row. In all other cases it
                ''' returns Nothing, including when the chosen row's session has no stored rows,
                ''' although that case still saves the link.
                ''' </summary>
                Public Function FindPreviousfundsoutTemp(wgd As Temp.TWGDLogic) As Temp.TWGDLogic
                    SI.LastAction = "FindPreviousfundsoutTemp"
                    Dim _currentsession As ITSess = _parent._SessionHandler.CurrentSession
                    ' With no funds in there is no amount to match against a previous funds-out.
                    If wgd.TicketedFundsIn = 0 And wgd.ElectronicFundsIn = 0 Then Return Nothing
                    ' A non-zero PrevSession_ID converts to True, so a session that already has a
                    ' previous session is never re-linked.
                    If _currentsession.PrevSession_ID Then Return Nothing

                    Dim newlst As New List(Of Temp.TWGDLogic)
                    Dim it = SI.SCF
                    ' The search is bounded by the configured minutes for joined sessions and
                    ' excludes the current session's own rows.
                    Dim lst = TempWgdDataDirectSv.Inst.ZSearchWatchAmountFundsOut(Of Temp.TWGDLogic)(wgd.UpdateTime, wgd.FundsinforSearch, it.AutoSearchMinutesForJoinedSessions, _currentsession.Session_ID)
                    ' Keeps only the rows whose machine is on the same site as this holder's
                    ' machine.
                    _parent._parent.EgmDict.AddtoNewlistIfSameSite(lst, newlst, _parent.egm)
                    Dim bestchoice = ChooseitemFromList(newlst)
                    ' A Session_ID of zero converts to False, so candidates that belong to no
                    ' session are ignored.
                    If bestchoice IsNot Nothing AndAlso bestchoice.Session_ID Then
                        Dim wgds = TempWgdDataDirectSv.Inst.ZGetBySession(bestchoice.Session_ID)
                        If wgds.Count > 0 Then
                            ' Only a candidate that was the last row of its session counts, i.e.
                            ' the funds-out that ended that session.
                            If bestchoice.PrimaryKey = wgds.Last.PrimaryKey Then
                                _currentsession.SavePrevSessionid(bestchoice, wgd, wgd.ElectronicFundsIn, _currentsession.Session_ID)
                                wgd.SavePreviousWGD_ID(bestchoice.WatchGroupData_ID)
                                Return bestchoice
                            End If
                        Else
                            _currentsession.SavePrevSessionid(bestchoice, wgd, wgd.ElectronicFundsIn, _currentsession.Session_ID)
                            wgd.SavePreviousWGD_ID(bestchoice.WatchGroupData_ID)
                        End If
                    End If
                    Return Nothing
                End Function
            End Class
            ''' <summary>
            ''' Owns the current session through SessionWrapper and keeps the holder's
            ''' CardAllocation up to date whenever a session is loaded, created or replaced.
            ''' </summary>
            Public Class SessionHandler
                Private _parent As EGMHolder
                Friend SW As SessionWrapper
                Public ReadOnly Property CurrentSession() As Temp.TSessDirLogic
                    Get
                        Return SW.Session
                    End Get
                End Property

                ''' <summary>
                ''' Same selection rule as SessionFinder's version, but for any ITWGD type: the
                ''' newest candidate wins unless another candidate is within three minutes of it;
                ''' one candidate is returned as is; none gives Nothing.
                ''' </summary>
                Public Function ChooseitemFromList(Of t As {ITWGD})(newlst As List(Of t)) As ITWGD
                    Dim result = Nothing
                    Dim srcobj As t
                    If newlst.Count > 1 Then
                        srcobj = newlst.Last
                        Dim bTooCloseinTime As Boolean
                        For I As Integer = 0 To newlst.Count - 2
                            If srcobj.UpdateTime - newlst(I).UpdateTime < New TimeSpan(0, 3, 0) Then
                                bTooCloseinTime = True
                            End If
                        Next
                        If Not bTooCloseinTime Then
                            result = srcobj
                        End If
                    ElseIf newlst.Count = 1 Then
                        result = newlst.Item(0)
                    End If
                    Return result
                End Function
                ''' <summary>
                ''' A lighter form of the SessionFinder search: it links the current session to the
                ''' chosen row's session without checking that the row ended that session and
                ''' without marking the row itself.
                ''' </summary>
                Public Sub FindPreviousFundsout(wgd As ITWGD)
                    'look for a previous session, within the auto board time
                    Dim _currentsession As Temp.TSessDirLogic = CurrentSession
                    Dim egm = _parent.egm
                    If wgd.TicketedFundsIn = 0 And wgd.ElectronicFundsIn = 0 Then Exit Sub
                    If _currentsession.PrevSession_ID Then Exit Sub 'use the previous, do not look for old ones.

                    Dim newlst As New List(Of Temp.TWGDLogic)
                    Dim bWasElectronic As Boolean = False
                    ' The matched amount comes from FindPreviousFundsin, which prefers ticketed
                    ' over electronic funds-in.
                    Dim lst = FindPreviousFundsin(wgd, _currentsession, bWasElectronic)

                    _parent._parent._EgmDict.AddtoNewlistIfSameSite(lst, newlst, egm)
                    Dim bestchoice = ChooseitemFromList(newlst)
                    ' The link is saved only when a single, unambiguous candidate with a non-zero
                    ' Session_ID was found.
                    If bestchoice IsNot Nothing AndAlso bestchoice.Session_ID Then
                        _currentsession.SavePrevSessionid(bestchoice, wgd, wgd.ElectronicFundsIn, _currentsession.Session_ID)
                    End If
                End Sub



                ''' <summary>
                ''' Callers must ensure that at least one funds-in amount is non-zero, as
                ''' FindPreviousFundsout checks first; otherwise lst stays Nothing. Ticketed
                ''' funds-in takes precedence, e.g. ticketed 20 and electronic 50 searches for 20
                ''' and sets bwaselectronic to False. The untyped list is copied into a typed one
                ''' for the site filter.
                ''' </summary>
                Private Function FindPreviousFundsin(wgd As ITWGD, _currentsession As ITSess, ByRef bwaselectronic As Boolean) As List(Of Temp.TWGDLogic)
                    Dim result As New List(Of Temp.TWGDLogic)
                    Dim lst As IList = Nothing

                    If wgd.TicketedFundsIn Then
                        bwaselectronic = False
                        lst = TempWgdDataDirectSv.Inst.ZSearchWatchAmountFundsOut(Of Temp.TWGDLogic)(wgd.UpdateTime, wgd.TicketedFundsIn, SI.SCF.AutoSearchMinutesForJoinedSessions, _currentsession.Session_ID)
                    ElseIf wgd.ElectronicFundsIn Then
                        bwaselectronic = True
                        lst = TempWgdDataDirectSv.Inst.ZSearchWatchAmountFundsOut(Of Temp.TWGDLogic)(wgd.UpdateTime, wgd.ElectronicFundsIn, SI.SCF.AutoSearchMinutesForJoinedSessions, _currentsession.Session_ID)
                    End If
                    For Each obj As Temp.TWGDLogic In lst
                        result.Add(obj)
                    Next
                    Return result
                End Function
                ''' <summary>
                ''' The wrapper starts empty; the session is loaded or created lazily by
                ''' InitgetOrgetsession or Init.
                ''' </summary>
                Public Sub New(parent As EGMHolder)
                    SW = New SessionWrapper(parent)
                    _parent = parent
                End Sub

                Public Sub UpdateLastMsgTime(msg As ICsvMessage)
                    SI.LastAction = "UpdateLastMsgTime"
                    SW.UpdateLastMsgTime(msg)
                End Sub
                ''' <summary>
                ''' The session is loaded or created before the row is checked, so a Nothing wgd
                ''' still triggers session setup. The row is added to the session's data only when
                ''' both the session and its AllData exist, and each missing part is logged.
                ''' </summary>
                Public Sub AddWgdTemp(wgd As TempWGDataDirect, msg As ICsvMessage, egm As EGM)
                    SI.LastAction = "InitgetOrgetsession"
                    Dim newcreated As Boolean
                    Dim sess = InitgetOrgetsession(msg, newcreated)
                    If wgd Is Nothing Then Exit Sub
                    If sess Is Nothing Then
                        SI.LogAlways("sess was nothing")
                        Exit Sub
                    End If
                    If sess.AllData IsNot Nothing Then
                        SI.LastAction = "sess.AllData.AddWgd"
                        sess.AllData.AddWgd(wgd)
                    Else
                        SI.LogAlways("AllData was nothing")
                    End If
                End Sub

                ''' <summary>
                ''' When no session is held, the latest stored session for the machine is tried
                ''' first, and only if none exists is a new one created from the message, in which
                ''' case newcreated is set. Card allocation is refreshed only on this first-load
                ''' path; later calls just return the held session.
                ''' </summary>
                Private Function InitgetOrgetsession(msg As ICsvMessage, ByRef newcreated As Boolean) As Temp.TSessDirLogic
                    If SW.IsEmpty Then
                        Dim sess = SW.InitFromDB(_parent.egm, _parent._PMS)
                        If sess Is Nothing Then
                            sess = SW.Createnew(msg, _parent.egm)
                            newcreated = True
                        End If
                        _parent.CardAlloc.UpdatSession(sess)
                        Return sess
                    Else
                        Return SW.Session
                    End If
                End Function

                ''' <summary>
                ''' The wgd argument is not used; the result only reports whether a brand-new
                ''' session had to be created.
                ''' </summary>
                Public Function InitIfNull(msg As ICsvMessage, Optional wgd As TempWGDataDirect = Nothing) As Boolean
                    SI.LastAction = "InitIfNull"
                    Dim newcreated As Boolean
                    InitgetOrgetsession(msg, newcreated)
                    Return newcreated
                End Function

                ''' <summary>
                ''' Unlike InitgetOrgetsession, this always reloads from the database and refreshes
                ''' card allocation only when a new session had to be created.
                ''' </summary>
                Friend Sub Init(msg As ServiceFuncs.CSVTranslater.CSVMessage)
                    Dim sess = SW.InitFromDB(_parent.egm, _parent._PMS)
                    If sess Is Nothing Then
                        sess = SW.Createnew(msg, _parent.egm)
                        _parent.CardAlloc.UpdatSession(sess)
                    End If
                End Sub
                ''' <summary>
                ''' Replaces the current session with a new one. The new session is passed to
                ''' CardAllocation, which keeps the old one as its previous session and allocates
                ''' cards to both.
                ''' </summary>
                Public Sub IncrementSessionId(msg As ICsvMessage)

                    SI.LastAction = "IncrementSessionId"
                    Dim result = SW.IncrementSessionId(msg, _parent.egm)
                    If result IsNot Nothing Then

                        _parent.CardAlloc.UpdatSession(result.newsess)
                    End If
                End Sub
                ''' <summary>
                ''' Gives 0 when no session is held yet.
                ''' </summary>
                Public ReadOnly Property CurrentSessionId As Int64
                    Get
                        Return SW.CurrentsSessionId
                    End Get
                End Property
                ''' <summary>
                ''' Unlike CurrentSessionId, this needs a current session to be held.
                ''' </summary>
                Public ReadOnly Property CurrentTempSessionpk As Int64
                    Get
                        Return SW.CurrentTempSessionpk
                    End Get
                End Property

                ''' <summary>
                ''' The holder's parent acts as the logger for the alert.
                ''' </summary>
                Public Sub SetSessionAlert(ad As AlertData)
                    SW.SetSessionAlert(ad, _parent._parent)
                End Sub


                ''' <summary>
                ''' Returns the current session's combined data; the wrapper ignores the PM
                ''' argument.
                ''' </summary>
                Public Function GetAllsessiondata() As IAllSessionData
                    Return SW.GetAllTempsessiondata(_parent.PMMachineInfo)
                End Function

                ''' <summary>
                ''' Base for session data that can be asked whether it holds an alert of a given
                ''' severity.
                ''' </summary>
                Public Interface IAllSessionDatabase
                    Function ContainsSeverity(sev As AlertdataReportSeverity) As Boolean
                End Interface
                ''' <summary>
                ''' Combined view over one or more sessions on a machine, with totals, the machines
                ''' involved and any member data.
                ''' </summary>
                Public Interface IAllSessionData
                    Inherits IAllSessionDatabase
                    ReadOnly Property Sesstotals() As ISessionTotalsEX
                    ReadOnly Property IsMultiSession() As Boolean
                    ReadOnly Property SessionCount() As Integer
                    ReadOnly Property PM() As PMSLogic
                    ReadOnly Property SessionId() As Int64
                    ReadOnly Property EgMList() As List(Of Integer)
                    ReadOnly Property HasmemberData As Boolean
                    Function GetOneSessiontotal() As IAllSessionData
                    ReadOnly Property MD As IMemberInfo
                End Interface
                ''' <summary>
                ''' Holds time-stamped wrappers for member data and sessions, each aging out 20
                ''' minutes after it was created.
                ''' </summary>
                Public Class MemberDataUpdater

                    ''' <summary>
                    ''' Wraps member data with the time it was wrapped, to decide when it can be
                    ''' dropped.
                    ''' </summary>
                    Private Class MdTime
                        Private _md As ITMemberInfo
                        Private _dt As Date
                        Public Sub New(md As ITMemberInfo)
                            _md = md
                            _dt = Now
                        End Sub
                        ''' <summary>
                        ''' Default property taking a date: True once more than 20 minutes have
                        ''' passed since wrapping, e.g. wrapped at 10:00, it is True at 10:20:01 but
                        ''' False at 10:20.
                        ''' </summary>
                        Default Public ReadOnly Property IsTimeforRemove(dtnow As Date) As Boolean
                            Get
                                If _dt.AddMinutes(20) < dtnow Then
                                    Return True
                                Else
                                    Return False
                                End If
                            End Get
                        End Property
                        ''' <summary>
                        ''' The list must hold SessTime entries. The member data is removable when
                        ''' every listed session ended before its card time, which includes an empty
                        ''' list, or when the entry is over 20 minutes old. Example: one session
                        ''' that has not ended before the card time keeps it, until 20 minutes have
                        ''' passed.
                        ''' </summary>
                        Friend Function ShouldRemove(lst As IList, dtnow As Date) As Boolean
                            Dim bFound As Boolean
                            For Each st As SessTime In lst
                                If Not st.sess.SessionEndTimeisBeforeCardTime(_md) Then
                                    bFound = True
                                    Exit For
                                End If
                            Next
                            If Not bFound Then
                                Return True
                            ElseIf IsTimeforRemove(dtnow) Then
                                Return True
                            Else
                                Return False
                            End If
                        End Function
                        Public Sub SetSessionId(sessionid As Int64)
                        End Sub
                    End Class

                    ''' <summary>
                    ''' Wraps a session with the time it was wrapped; it ages out after 20 minutes
                    ''' in the same way as MdTime.
                    ''' </summary>
                    Private Class SessTime
                        Public sess As ITSess
                        Private _dt As Date
                        Public Sub New(sess As ITSess)
                            Me.sess = sess
                            _dt = Now
                        End Sub
                        Default Public ReadOnly Property IsTimeforRemove(dtnow As Date) As Boolean
                            Get
                                If _dt.AddMinutes(20) < dtnow Then
                                    Return True
                                Else
                                    Return False
                                End If
                            End Get
                        End Property
                        ''' <summary>
                        ''' Two entries are equal when their sessions have the same PK, whatever
                        ''' their wrap times; the argument is taken to be a SessTime.
                        ''' </summary>
                        Public Overrides Function Equals(obj As Object) As Boolean
                            Return TryCast(obj, SessTime).sess.PK = sess.PK
                        End Function
                    End Class

                End Class
                ''' <summary>
                ''' Holds the single current session for one holder; every session switch goes
                ''' through InitFromDB, Createnew or IncrementSessionId.
                ''' </summary>
                Public Class SessionWrapper
                    Private _currentsession As Temp.TSessDirLogic
                    Private _parent As EGMHolder
                    Public Sub New(parent As EGMHolder)
                        _parent = parent
                    End Sub
                    ''' <summary>
                    ''' Needs a current session whose AllData is set.
                    ''' </summary>
                    Public Sub AddWgdTemp(wgd As TempWGDataDirect)
                        _currentsession.AllData.AddWgd(wgd)
                    End Sub

                    Friend ReadOnly Property Session() As Temp.TSessDirLogic
                        Get
                            Return _currentsession
                        End Get
                    End Property

                    Friend ReadOnly Property CurrentsSessionId() As Int64
                        Get
                            If _currentsession IsNot Nothing Then Return _currentsession.Session_ID
                            Return 0
                        End Get
                    End Property
                    Friend ReadOnly Property CurrentTempSessionpk As Int64
                        Get
                            Return _currentsession.CurrentTempSessionpk
                        End Get
                    End Property

                    ''' <summary>
                    ''' Stores the message time as the session's last update and returns the
                    ''' session; with no session nothing is stored and Nothing is returned.
                    ''' </summary>
                    Public Function UpdateLastMsgTime(msg As ICsvMessage) As ITSess
                        If _currentsession IsNot Nothing Then
                            _currentsession.SaveLastUpdate(msg.updatedTime)
                            Return _currentsession
                        End If
                    End Function
                    Public ReadOnly Property IsEmpty() As Boolean
                        Get
                            Return _currentsession Is Nothing
                        End Get
                    End Property
                    'if found in the db, use it.  otherwise, return nothing, the upper level should add it.

                    Public Function InitFromDB(egm As EGM, pm As PMSLogic) As Temp.TSessDirLogic
                        ' Takes the most recent stored session for this machine, loads all its
                        ' data for the given PM and makes it current. When none is found, the held
                        ' session is left as it was and returned.
                        Dim sesslst = TempSesDirectSv.Inst.GetLatest(Of Temp.TSessDirLogic)(egm)
                        If sesslst IsNot Nothing Then
                            SI.LastAction = "sess.InitAllData"
                            sesslst.InitAllData(pm)
                            _currentsession = sesslst
                        End If
                        Return _currentsession
                    End Function



                    ''' <summary>
                    ''' A new session is created and saved from the message with a fixed 1900-01-01
                    ''' next-update date, since there is no earlier session to continue from.
                    ''' </summary>
                    Public Function Createnew(msg As ICsvMessage, egm As EGM) As Temp.TSessDirLogic
                        _currentsession = Temp.TSessDirLogic.GetNewSessionSave(msg, New Date(1900, 1, 1), egm, _parent._PMS)
                        Return _currentsession
                    End Function

                    Public Sub SetSessionAlert(ad As AlertData, logger As LoggingClass)
                        _currentsession.SetSessionAlert(ad, logger)
                    End Sub

                    ''' <summary>
                    ''' Closes off the old session by saving the message time as its first-next and
                    ''' last update, then starts the new session from that last update. When no
                    ''' session was held, the new session gets DATENOTSET and the old one in the
                    ''' result is Nothing.
                    ''' </summary>
                    Public Function IncrementSessionId(msg As ICsvMessage, egm As EGM) As OldNewSess
                        Dim nextupdatetime As Date = DATENOTSET
                        Dim oldsess As ITSess = _currentsession
                        If oldsess IsNot Nothing Then
                            oldsess.SaveFirstNextandLastUpdate(msg.updatedTime)
                            nextupdatetime = oldsess.LastUpdate
                        End If
                        _currentsession = Temp.TSessDirLogic.GetNewSessionSave(msg, nextupdatetime, egm, _parent._PMS)
                        Return New OldNewSess(oldsess, _currentsession)
                    End Function

                    Public Function GetAllTempsessiondata(pm As PMSLogic) As IAllSessionData
                        Return _currentsession.AllData
                    End Function

                End Class
                ''' <summary>
                ''' Pairs the replaced session with its replacement so callers can act on both.
                ''' </summary>
                Public Class OldNewSess
                    Public old As ITSess
                    Public newsess As ITSess
                    Sub New(old As ITSess, newsess As ITSess)
                        Me.old = old
                        Me.newsess = newsess
                    End Sub
                End Class

            End Class

            ''' <summary>
            ''' Keeps the recent card events for one machine as a chain linked through Previous,
            ''' with _currentCard as the newest, and assigns cards to the current session and the
            ''' one before it.
            ''' </summary>
            Public Class CardAllocation

                Private _parent As EGMHolder
                Private _currentCard As Temp.TMemberInfo
                Private _currentsess As Temp.TSessDirLogic

                Sub New(parent As EGMHolder)
                    _parent = parent
                End Sub

                ''' <summary>
                ''' Pushes the card onto the head of the chain, then records the machine on it.
                ''' </summary>
                Public Sub Addcard(card As Temp.TMemberInfo, egm As EGM)
                    card.Previous = _currentCard
                    ' An unlock card directly followed by a lock card are linked both ways, so the
                    ' pair can later be recognised as a gap between sessions.
                    If _currentCard IsNot Nothing AndAlso _currentCard.NotifyType = NotifyTypes.UnlockCard AndAlso card.NotifyType = NotifyTypes.LockCard Then
                        _currentCard.LinkedCard = card
                        card.LinkedCard = _currentCard
                    End If
                    _currentCard = card
                    card.UpdateMachine(egm)
                End Sub


                ''' <summary>
                ''' The new session becomes current and keeps the replaced one as its Prevsess.
                ''' Cards are allocated to the new session first, then to the old one. Clearing the
                ''' old session's own Prevsess first keeps the chain at most two sessions deep.
                ''' </summary>
                Public Sub UpdatSession(sess As Temp.TSSLogic)
                    Dim oldsess = _currentsess
                    _currentsess = sess
                    _currentsess.Prevsess = oldsess
                    Dim tooldsess = _currentsess.Prevsess
                    If _currentsess IsNot Nothing Then Allocate2(_currentsess)
                    If tooldsess IsNot Nothing Then
                        tooldsess.Prevsess = Nothing
                        Allocate2(tooldsess)
                    End If
                End Sub


                ''' <summary>
                ''' Reruns allocation against the current session only, e.g. after new cards were
                ''' added.
                ''' </summary>
                Public Sub Update()
                    Allocate2(_currentsess)
                End Sub


                ''' <summary>
                ''' A lock card that falls between sessions, together with its linked card, is taken
                ''' out of the chain by skipping two entries. When it is at the head, the head moves
                ''' past both. crd is left on the card after the pair, for the walk to go on from.
                ''' </summary>
                Private Function FindBetweenSessions(ByRef crd As Temp.TMemberInfo, sess As Temp.TSessDirLogic, parentcd As Temp.TMemberInfo) As Boolean
                    ' RemovePrevprev on the parent card unlinks the pair when the lock card is not
                    ' at the head.
                    If crd.NotifyType = NotifyTypes.LockCard AndAlso sess.IsBetweenSessions(crd, crd.LinkedCard) Then
                        If parentcd IsNot Nothing Then
                            crd = parentcd.RemovePrevprev
                        Else
                            _currentCard = crd.Previous?.Previous
                            crd = _currentCard
                        End If
                        Return True
                    Else
                        Return False
                    End If
                End Function

                ''' <summary>
                ''' Walks the card chain from the newest card. Each card that is allowed and lies
                ''' within the session gets the session id saved on it and is unlinked from the
                ''' chain, either through its parent or by moving the head. Cards outside the
                ''' session become the new parent and the walk moves past them, and cards that are
                ''' not allowed are skipped. A Nothing session does nothing.
                ''' </summary>
                Public Sub Allocate2(sess As Temp.TSessDirLogic)
                    If sess Is Nothing Then Exit Sub
                    Dim crd = _currentCard
                    Dim parentcd As Temp.TMemberInfo = Nothing
                    Dim bFoundbetween As Boolean
                    Dim bAllow As Boolean
                    Dim level As Integer
                    Do While crd IsNot Nothing
                        ' Only allowed cards are checked for being a lock card that falls between
                        ' sessions, which unlinks the card together with its linked card.
                        If crd.AllowAllocation(sess) Then
                            bAllow = True
                            bFoundbetween = FindBetweenSessions(crd, sess, parentcd)
                        Else
                            bAllow = False
                        End If

                        ' When the between-sessions pair was just removed, crd already points past
                        ' it, so this pass does not move crd again.
                        If Not bFoundbetween And bAllow Then

                            If sess.IsWithinSession(crd) Then
                                crd.Session_ID = sess.Session_ID
                                crd.SaveSessionId()
                                crd.UpdatSessionMd(sess)
                                ' The parent is left in place, so the next pass looks at the card
                                ' that now follows it.
                                If parentcd IsNot Nothing Then
                                    crd = parentcd.RemovePrev
                                Else
                                    _currentCard = crd.Previous
                                    crd = _currentCard
                                End If
                            Else
                                ' A card outside the session stays in the chain and becomes the
                                ' parent for unlinking the cards after it.
                                parentcd = crd
                                'crd cant be nothing in this loop.
                                If parentcd IsNot Nothing Then crd = parentcd.Previous
                            End If
                        ElseIf Not bAllow Then
                            crd = crd.Previous
                        End If
                        level += 1
                        ' The walk stops after 50 passes and is logged, so a chain that is very
                        ' long or loops back on itself cannot keep the thread busy.
                        If level >= 50 Then
                            Logexit(crd, bFoundbetween, bAllow)
                            Exit Do
                        End If

                    Loop
                End Sub

                ''' <summary>
                ''' Logs the flags and the card where the walk stopped, plus the card before it,
                ''' when present.
                ''' </summary>
                Private Sub Logexit(crd As Temp.TMemberInfo, bFoundbetween As Boolean, bAllow As Boolean)
                    Dim txt = "exiting loop bFoundbetween " + bFoundbetween.ToString + " bAllow " + bAllow.ToString + " "
                    If crd IsNot Nothing Then
                        txt += crd.ToString
                        If crd.Previous IsNot Nothing Then
                            txt += " Previous  " + crd.Previous.ToString
                        End If
                    End If
                    SI.LogAlways(txt)
                End Sub

                Private Sub RemoveoldSessions()
                    Dim crd = _currentCard
                    While crd IsNot Nothing
                        crd = crd.Previous
                    End While
                    Dim sess = _currentsess 'remove after crd
                    If sess IsNot Nothing AndAlso crd IsNot Nothing Then
                        ' Walks back through the Prevsess chain and detaches each session whose
                        ' first next update is earlier than the card time.
                        While sess IsNot Nothing
                            If sess.FirstNextUpdate < crd.CardTime Then
                                sess.RemoveFromParent()
                            End If
                            sess = sess.Prevsess
                        End While
                    End If
                End Sub

            End Class

            ''' <summary>
            ''' Base class for updaters that receive list-shaped machine data and pass each list
            ''' entry to a child updater, keyed by the entry's index object. Derived classes supply
            ''' the children through BuildChildren and GetNewDict.
            ''' </summary>
            Public MustInherit Class ComplexAutoaddAraydict
                Inherits ObjBase
                Private ph As MivaLio.STypes.TDWrapper = Discover.GetWrapper(Of PMSLogic)()
                Private _dict As New Dictionary(Of Object, EGMHolder.ObjBase)
                Protected _parent As EGMHolder
                Sub New(parent As EGMHolder)
                    _parent = parent
                    ' Derived classes build their children here, during construction.
                    BuildChildren()
                End Sub
                Public MustOverride Sub BuildChildren()
                ''' <summary>
                ''' Every child updater adds itself to the same fund-updater dictionary.
                ''' </summary>
                Public Overloads Overrides Sub AddToDict(fud As PMSLogic.IFundUpdterDict)
                    For Each updater In _dict.Values
                        updater.AddToDict(fud)
                    Next
                End Sub
                Private _GetNames As Object()
                Protected ReadOnly Property GetNames() As Object()
                    Get
                        Return _GetNames
                    End Get
                End Property
                Public MustOverride Function GetNewDict(indexobj As Object) As AddUpdaterDict
                ''' <summary>
                ''' This constructor neither sets a parent nor builds children.
                ''' </summary>
                Sub New()
                End Sub

                Private Function GetNormalObject(md As MachineData) As NormalObject
                    Return TryCast(md, NormalObject)
                End Function
                ''' <summary>
                ''' Only data that is a Listbase is handled. Each entry goes to the child updater
                ''' for its index object, which is created through GetNewDict the first time that
                ''' index is seen and reused afterwards; e.g. entries with indexes 1, 2, 1 create
                ''' two children and call the first one twice. Data of any other type is ignored.
                ''' </summary>
                Public Overrides Function AddUpdate(ui As MachineData.Updateinfo) As MachineData.IUpdater
                    Dim Callist = TryCast(ui.md, Listbase)
                    If Callist IsNot Nothing Then
                        For Each cai In Callist.DataValues
                            Dim u As AddUpdaterDict
                            If Not _dict.ContainsKey(cai.IndexObject) Then

                                u = GetNewDict(cai.IndexObject)

                                _dict.Add(cai.IndexObject, u)
                            Else
                                u = _dict(cai.IndexObject)
                            End If
                            Dim newui = New MachineData.Updateinfo(cai)
                            u.AddUpdate(newui)
                            ' Each per-entry update is also recorded on the incoming update, so
                            ' the changes are reported together.
                            ui.UpdateChangesAddToList(newui)
                        Next
                    End If


                    ' Children receive the updates directly, so no single updater is returned to
                    ' the caller.
                    Return Nothing

                End Function
            End Class
        End Class
    End Class
End Class
