' Extends the session logic into a chain of sessions per machine, each linked to the one before
' and after. It also adds TMD, a sortable event that remembers the session it was placed in. New
' sessions are stored when created, and their id is copied to the machine record. Events are
' matched by testing them against a session's window and adopting its id. The chain is kept short
' by cutting links more than two or three sessions back, or once an older closed session has been
' idle for three minutes.
Imports CyroRo.ServiceFuncs.Overriders.Temp
Imports CRCypto
Imports CR.ThreadClasses
Imports CR.ReportsCR
Imports CR.ReportsCR.Forms
Imports System.ServiceProcess
Imports TCP
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports SQLLib
Imports SQLLib.Extensions
Imports CR.DateFMT
Imports TComSettings.TCPCommSettings
Imports DAL.Serv
Imports DAL.OBJ
Imports SQLLib.Utilities
Imports SQLLib.Serv.Serv
Imports SQLLib.Serv.Init
Imports SQLLib.Serv
Imports NMPApp.Utilities
Imports CR.CSV
Imports SQLLib.Filters
Imports CyroRo.PMSMsgHandler
Imports NMPApp
Imports SULogic.FileClient
Imports CyroRo.Translators
Imports CyroRo.TComLib

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements SQLLib.Serv.Init.IWinServFunctions, IGrandParent, UpgraderApp.Registration.IRegGrandparent


    Partial Public Class Overriders
        Partial Public Class Temp
            Partial Public Class TSessDirLogic
                Inherits TSSLogic

                ''' <summary>
                ''' Walks back from this session. The first session that has a next boundary and a
                ''' LastUpdate more than three minutes before dtnow is unlinked from nextsess, which
                ''' drops it and everything older. Example: dtnow 14:10 and LastUpdate 14:06 keeps
                ''' it, since 14:06 is not before 14:07, and the walk moves on.
                ''' </summary>
                Friend Overridable Sub DeleteoldPrevious(nextsess As PMMachineInfoHandler.EGMHolder.ADLHolder.ADLTempSessionLogic, dtnow As Date)
                    If Me.FirstNextUpdate <> #1/1/1900# AndAlso LastUpdate < dtnow.AddMinutes(-3) Then
                        nextsess.Prevsess = Nothing
                    Else
                        If Prevsess IsNot Nothing Then
                            Prevsess.DeleteoldPrevious(Me, dtnow)
                        End If
                    End If
                End Sub

                ''' <summary>
                ''' True when both card events fall strictly inside the same gap: either between the
                ''' previous end and this start, or between this end and the next start. A missing
                ''' card, or an unset boundary for that gap, gives False.
                ''' </summary>
                Public Function IsBetweenSessions(_card_In As TMemberInfo, _card_out As TMemberInfo) As Boolean

                    If _card_out Is Nothing Then Return False
                    If _card_In Is Nothing Then Return False
                    If LastPrevUpdate <> DATENOTSET AndAlso
                        _card_In.CardTimePlus < FirstUpdate AndAlso
                        _card_In.CardTimePlus > LastPrevUpdate AndAlso
                       _card_out.CardTimePlus < FirstUpdate AndAlso
                        _card_out.CardTimePlus > LastPrevUpdate Then
                        Return True

                    ElseIf FirstNextUpdate <> DATENOTSET AndAlso
                        _card_In.CardTimePlus > LastUpdate AndAlso
                        _card_In.CardTimePlus < FirstNextUpdate AndAlso
                        _card_out.CardTimePlus > LastUpdate AndAlso
                        _card_out.CardTimePlus < FirstNextUpdate Then
                        Return True
                    End If
                    Return False
                End Function

                Public Property NextSess As TSessDirLogic
                    Get
                        Return _NextSess
                    End Get
                    Set(value As TSessDirLogic)
                        _NextSess = value
                    End Set
                End Property

                ''' <summary>
                ''' Setting a previous session also points its NextSess back at this one, so links
                ''' made here are two-way; assigning Nothing leaves the old predecessor's NextSess
                ''' as it was.
                ''' </summary>
                Public Property Prevsess As TSessDirLogic
                    Set(value As TSessDirLogic)
                        _Prevsess = value
                        If value IsNot Nothing Then
                            value._NextSess = Me
                        End If
                    End Set
                    Get
                        Return _Prevsess
                    End Get
                End Property

                ''' <summary>
                ''' Adopts md when its time is strictly between the lower and upper limits for its
                ''' type. TSDParent is set on every match, but True comes back only when the session
                ''' id actually changed.
                ''' </summary>
                Public Function CheckUpdateSessionId(md As TMD) As Boolean
                    Dim lowerlimit As Date = GetLowerLimit(md.NotifyType)
                    Dim upperlimit As Date = GetUpperLimit(md.NotifyType)
                    If md.CardTimePlus < upperlimit Then
                        If md.CardTimePlus > lowerlimit Then
                            md.TSDParent = Me
                            If md.Session_ID <> Session_ID Then
                                md.Session_ID = Session_ID
                                Return True
                            End If
                        End If
                    End If
                    Return False
                End Function

                ''' <summary>
                ''' Leaves at most this session and the one before it.
                ''' </summary>
                Friend Sub ClearBelowPrevious()
                    If _Prevsess IsNot Nothing Then
                        _Prevsess._Prevsess = Nothing
                    End If
                End Sub
                ''' <summary>
                ''' Leaves at most three sessions: this one, the previous one and the one before
                ''' that.
                ''' </summary>
                Friend Sub clearOldSessions()
                    If _Prevsess IsNot Nothing Then
                        If Me._Prevsess._Prevsess IsNot Nothing Then
                            Me._Prevsess._Prevsess._Prevsess = Nothing
                        End If
                    End If
                End Sub



                ''' <summary>
                ''' Returns up to three sessions, oldest first and ending with this one, the same
                ''' span clearOldSessions keeps.
                ''' </summary>
                Public Function GetList() As List(Of TSessDirLogic)
                    Dim _ltsd As New List(Of TSessDirLogic)
                    If _Prevsess IsNot Nothing Then
                        If _Prevsess._Prevsess IsNot Nothing Then
                            _ltsd.Add(_Prevsess._Prevsess)
                        End If
                        _ltsd.Add(_Prevsess)
                    End If
                    _ltsd.Add(Me)
                    Return _ltsd

                End Function

                ''' <summary>
                ''' Earliest time a card-in can still belong here: the previous session's card lower
                ''' limit when there is one, else this session's own.
                ''' </summary>
                Friend Function GetFirsCardInMinDate() As Date
                    If _Prevsess IsNot Nothing Then
                        Return _Prevsess.GetLowerLimit(NotifyTypes.ECard)
                    Else
                        Return GetLowerLimit(NotifyTypes.ECard)
                    End If
                End Function

                ''' <summary>
                ''' Follows Prevsess back to the oldest session still linked.
                ''' </summary>
                Public Function GetFirst() As TSSLogic
                    If _Prevsess IsNot Nothing Then
                        Return _Prevsess.GetFirst()
                    Else
                        Return Me
                    End If
                End Function

                ''' <summary>
                ''' Session_ID is read only after SaveMe, so the machine record gets whatever id the
                ''' save left on the session, and only that column of it is written.
                ''' </summary>
                Public Shared Function GetNewSessionSave(msg As NMPApp.ICsvMessage, LastPrevUpdate As Date, egm As EGM, pm As PMSLogic) As TSessDirLogic
                    'we have a new card in
                    Dim tss As New TSessDirLogic
                    tss.FirstUpdate = msg.updatedTime

                    tss.LastPrevUpdate = LastPrevUpdate
                    tss.LastUpdate = msg.updatedTime
                    tss.EGM_ID = egm.PrimaryKey

                    tss.SaveMe()
                    pm.Session_ID = tss.Session_ID
                    PMMachineInfoSv.Inst.SaveObjectOneProperty(pm, PMMachineInfo.Prop.Session_ID)
                    tss._TempSData2 = New TempAllsData2(tss, pm)
                    Return tss
                End Function

                Public Overrides Sub SavePrevSessionid(wgdfound As IWGDExtra, wgd As IWatchGroupData, bwaselectronic As Boolean, currentsesionid As Long)
                    MyBase.SavePrevSessionid(wgdfound, wgd, bwaselectronic, currentsesionid)
                End Sub

                ''' <summary>
                ''' Labels the window by start and end time and by whether IsComplete holds.
                ''' </summary>
                Public Overrides Function ToString() As String
                    Dim timeformat = "HH:mm:ss"
                    Dim ss As String = "sess " & Format(FirstUpdate, timeformat) & " to " & Format(LastUpdate, timeformat)
                    If IsComplete Then
                        ss &= " Complete"
                    Else
                        ss &= " Incomplete"
                    End If

                    Return ss
                End Function

                Public Shared ReadOnly Property Srv As TempSesDirectSv
                    Get
                        Return TempSesDirectSv.Inst
                    End Get
                End Property

                Public Sub SaveOneProperty(prop As String)
                    Srv.SaveObjectOneProperty(Me, prop)
                End Sub
            End Class

            ''' <summary>
            ''' Event type ordered by ReadTime that records the session window it matched.
            ''' </summary>
            Public Class TMD
                Inherits TMemberInfo
                Implements IComparable(Of TMD)
                Public AddedtoInOutList As Boolean ''only used when getting all cards of a user in a session to see if have added card to the dictionary maybe can use in future for adding card events (ie if person card is in and out )
                ''' <summary>
                ''' Set by CheckUpdateSessionId when this event falls inside that session's window.
                ''' </summary>
                Public TSDParent As TSessDirLogic
                Public Sub New()
                    'constructor
                End Sub
                ''' <summary>
                ''' With bsyncomplete the event is detached (Session_ID 0) and marked SyncComplete,
                ''' and both columns are written together. In either case the resulting Session_ID,
                ''' possibly 0, is pushed to the member-data row.
                ''' </summary>
                Public Sub SaveSessionIdSetComplete(Optional bsyncomplete As Boolean = False)
                    If bsyncomplete Then
                        Session_ID = 0
                        SyncComplete = True

                        TempMemDataDirectSv.Inst.SaveObjectTwoProperties(Me, TempMemDataDirect.Prop.Session_ID, TempMemDataDirect.Prop.SyncComplete)
                    Else
                        TempMemDataDirectSv.Inst.SaveObjectOneProperty(Me, TempMemDataDirect.Prop.Session_ID)
                    End If
                    MemberDataSv.Inst.UpdateSessionId(MemberData_ID, Session_ID)
                End Sub
                ''' <summary>
                ''' Typed form of the base choice: the nearer ReadTime wins, and ties or a Nothing
                ''' argument keep this event.
                ''' </summary>
                Public Function GetClosestToDate(tmdresult As TMD, dt As Date) As TMD
                    If tmdresult Is Nothing Then
                        Return Me
                    End If

                    If Math.Abs((ReadTime - dt).TotalMilliseconds) > Math.Abs((tmdresult.ReadTime - dt).TotalMilliseconds) Then
                        Return tmdresult
                    End If
                    Return Me
                End Function

                ''' <summary>
                ''' Orders by ReadTime ascending, so sorting a list puts the earliest event first;
                ''' equal times compare as 0.
                ''' </summary>
                Public Function CompareTo(other As TMD) As Integer Implements IComparable(Of TMD).CompareTo
                    If ReadTime > other.ReadTime Then
                        Return 1
                    ElseIf ReadTime = other.ReadTime Then
                        Return 0
                    Else
                        Return -1
                    End If
                End Function

                ''' <summary>
                ''' Links this event to a meter record by its primary key and saves that column
                ''' alone.
                ''' </summary>
                Public Sub SaveMeterCardId(amc As PMMachineInfoHandler.EGMHolder.ADLHolder.AMC)
                    MeterData_ID = amc.PrimaryKey
                    SaveoneProperty(TempMemDataDirect.Prop.MeterData_ID)
                End Sub

                ''' <summary>
                ''' Another name for ReadTime; setting it changes ReadTime.
                ''' </summary>
                Public Property EventTime As Date
                    Get
                        Return ReadTime
                    End Get
                    Set(value As Date)
                        ReadTime = value
                    End Set
                End Property

                ''' <summary>
                ''' Read-only alias of MachineId.
                ''' </summary>
                Public ReadOnly Property MachindeId As String

                    Get
                        Return MachineId
                    End Get
                End Property

            End Class

        End Class

    End Class
End Class
