' Decides whether a member's play has crossed an alert threshold, then saves the alert and sends
' it out. It also groups open temporary member sessions by member, records which AML alerts were
' already sent, and turns framed JSON messages into CSVMessage objects. SessiondbToBuilder loads
' open sessions and builds one MembersessionListBulder per member. BuildTotaldicts must fill
' dictTots before AlertRaiser.Raisalert runs, or no multisession alert can match. Raisalert tries
' single-session rules first, then multisession rules; the first rule that passes is saved with
' Savealert and passed to SendMemberalert. AMLAlertKeeper holds its sent-alert lists in memory,
' and Init rebuilds them from stored alerts.
Imports MivaLio
Imports MivaLio.EDIParsing
Imports Newtonsoft.Json.Linq
Imports CR.Bytes
Imports CR.DateFMT
Imports CR.Logging
Imports CR.SQLLib.Util
Imports NMPDAL.CSVGroupSV
Imports CR.ThreadClasses

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread

    Partial Public Class AllAlertBuilder


        Partial Public Class MemberAlertBuilder

            Partial Private Class AlertRaiser
                ''' <summary>
                ''' Single-session rules are judged on totals of _latestSession alone. If any of
                ''' them fires, the method returns before the multisession rules are looked up, so
                ''' one call raises at most one alert.
                ''' </summary>
                Friend Sub Raisalert(atype As NMPApp.PlaySafe.AlertTypes, mutitype As NMPApp.PlaySafe.AlertTypes, mlb As ServiceFuncs.AllAlertBuilder.MemberAlertBuilder.MembersessionListBulder)
                    Dim mst = mlb.GetonesessionTotals 'single session
                    Dim lstpsa = PSLogic.PSAlertBuilder.inst.AllDictionary.GetPsalist2(atype, PSApp.IsCardedPlay.NA, SI.GetEGM(mlb.EGM_ID))
                    For Each psa In lstpsa
                        If Me.CheckRaiseAlert(psa, mst, mlb) Then
                            Dim al = Me.Savealert(psa, mst, mlb)
                            Me.SendMemberalert(al, mst, mlb)
                            Return 'only one per site per member
                        End If
                    Next
                    'check for multisession alert
                    lstpsa = PSLogic.PSAlertBuilder.inst.AllDictionary.GetPsalist2(mutitype, PSApp.IsCardedPlay.NA, mlb.EGM)
                    Me.CheckMultiAlertList(lstpsa, mlb)
                End Sub

                ''' <summary>
                ''' Each rule reads the totals stored under its own MinMemberSessBreakTimeMinutes. A
                ''' rule whose break time was never passed to BuildTotaldicts finds no key and is
                ''' skipped without error.
                ''' </summary>
                Private Sub CheckMultiAlertList(lst As List(Of PSLogic.PSA), mlb As ServiceFuncs.AllAlertBuilder.MemberAlertBuilder.MembersessionListBulder)
                    For Each psa In lst
                        If mlb.dictTots.ContainsKey(psa.MinMemberSessBreakTimeMinutes) Then 'have the breaktime
                            Dim mst = mlb.dictTots.Item(psa.MinMemberSessBreakTimeMinutes)
                            If Me.CheckRaiseAlert(psa, mst, mlb) Then
                                Dim al = Me.Savealert(psa, mst, mlb)
                                Me.SendMemberalert(al, mst, mlb)
                                Return
                            End If
                        End If
                    Next
                End Sub

                ''' <summary>
                ''' Two gates come first: SCF must allow the type for single or multi play, where
                ''' SessionCount above 1 counts as multi, and the group member must accept this temp
                ''' member. All thresholds are strict. With MaxMinutesAtMachine at 120, exactly 120
                ''' minutes does not fire, but 121 does. Alert types not named in the Select fall
                ''' through to False.
                ''' </summary>
                Public Function CheckRaiseAlert(psa As PSLogic.PSA, tots As ServiceFuncs.AllAlertBuilder.MemberAlertBuilder.MSTotals, mlb As ServiceFuncs.AllAlertBuilder.MemberAlertBuilder.MembersessionListBulder) As Boolean
                    Dim at = psa.AlertType
                    If SI.SCF.AllowAlertifMultisessionorNot(at, tots.SessionCount > 1) Then
                        If psa.AlertGroupMember.CheckTempmeberidShouldSend(tots.TempMember_ID, psa) Then
                            Select Case at
                                Case NMPApp.PlaySafe.AlertTypes.Excessive_play_without_resting, NMPApp.PlaySafe.AlertTypes.Multi_Excessive_play_without_resting
                                    If tots.TsatMachine.TotalMinutes > psa.MaxMinutesAtMachine Then
                                        ' The send is recorded before True is returned, so the
                                        ' recorded list covers every alert this method lets
                                        ' through.
                                        psa.AlertGroupMember.AddMemberAlertSent(mlb.TempMember_ID, psa) 'add to list only for types that can only send one per session
                                        Return True
                                    End If
                                Case NMPApp.PlaySafe.AlertTypes.High_loss_per_deposit_ratio, NMPApp.PlaySafe.AlertTypes.Multi_High_loss_per_deposit_ratio
                                    If tots.FundsinDec > psa.MaxFundsIn Then
                                        psa.AlertGroupMember.AddMemberAlertSent(mlb.TempMember_ID, psa)
                                        Return True
                                    End If
                                ' Both limits must be exceeded. With a ratio threshold of 0.8 and
                                ' 90 allowed minutes, a ratio of 0.85 after 60 minutes still
                                ' returns False.
                                Case NMPApp.PlaySafe.AlertTypes.Maximum_depletion_and_resting_time, NMPApp.PlaySafe.AlertTypes.Multi_Maximum_depletion_and_resting_time
                                    If tots.GetLossToFundsinRatio > psa.LossToFundsInRatioThreshold Then
                                        If tots.TsatMachine.TotalMinutes > psa.MaxMinutesAtMachine Then
                                            psa.AlertGroupMember.AddMemberAlertSent(mlb.TempMember_ID, psa)
                                            Return True
                                        End If
                                    End If
                            End Select
                        Else
                            psa.AlertGroupMember.CheckTempmeberidShouldSend(tots.TempMember_ID, psa) 'for logging
                        End If
                    End If
                    Return False
                End Function


                ''' <summary>
                ''' Copies the totals into a new PSAlertData and persists it with SaveMe before
                ''' returning it. SendMemberalert therefore gets a record that has already been
                ''' saved, and it filters users on its PSAlertPk.
                ''' </summary>
                Private Function Savealert(psa As PSDAL.OBJ.PSAlert, tots As ServiceFuncs.AllAlertBuilder.MemberAlertBuilder.MSTotals, mld As ServiceFuncs.AllAlertBuilder.MemberAlertBuilder.MembersessionListBulder) As PSDAL.OBJ.PSAlertData
                    Dim al As New PSDAL.OBJ.PSAlertData()
                    al.PSAlert_Parent = psa
                    al.Funds_In = tots.Cash_In 'FundsIn
                    al.Turnover = tots.Turnover
                    al.UpdateTime = SI.GetDate
                    al.TotalTimatMachineSeconds = CLng(tots.TsatMachine.TotalSeconds)
                    al.GameAndSAPWon = tots.GameAndSAPWon
                    al.GamesPlayed = tots.GamesPlayed
                    al.Funds_Out = tots.FundsOut 'FundsOut


                    ' The machine and session details come from the builder's EGM and latest
                    ' session, not from the totals.
                    al.SetMdEgmData(mld.EGM, mld.latestSession)

                    ' This is the same ratio that CheckRaiseAlert tested for the depletion rule.
                    al.Loss_Percentage = tots.GetLossToFundsinRatio
                    al.LastWatchGroupData_ID = tots.LastWatchGroupData_ID
                    al.TempMemberSessPKS = tots.TempmembersessionPKs
                    ' A member alert is not tied to a long session or to session keys, so these
                    ' are set to empty and zero. The temp member session keys are carried instead.
                    al.SessionPKs = ""
                    al.LastMeterData_ID = tots.LastMeterData_ID

                    al.StartTimeAtMachine = tots.Firsttimeatmachine
                    al.EndTimeAtMachine = tots.lasttimatmachine

                    al.LongSession_ID = 0
                    al.FirstUpdateTime = mld.FirstUpdateTime 'first session update

                    al.SaveMe()
                    Return al

                End Function

                ''' <summary>
                ''' Sends email only to users who take PlayerTrax alerts and pass both the player
                ''' filter and the site filter. Site_Id is 0 while the builder's EGM is unset. The
                ''' output handler is called whether or not any email was sent.
                ''' </summary>
                Friend Sub SendMemberalert(ad As PSDAL.OBJ.PSAlertData, tots As ServiceFuncs.AllAlertBuilder.MemberAlertBuilder.MSTotals, mlb As ServiceFuncs.AllAlertBuilder.MemberAlertBuilder.MembersessionListBulder)
                    Dim rm = New LorbeZo.Reportmakers.MSessReportMaker(ad)

                    Dim emailUsers As New List(Of DAL.OBJ.AnUser)
                    For Each us In DAL.Serv.AnUserSv.Inst.GetEmailUsers
                        If us.ReceivePlayerTraxAlerts AndAlso us.PassPlayerFilter(ad.PSAlertPk) AndAlso us.PassSiteFilter(mlb.Site_Id) Then
                            emailUsers.Add(us)
                        End If
                    Next
                    If emailUsers.Count > 0 Then
                        ' The asynchronous email build uses a clone rather than rm itself, and rm
                        ' goes to the output handler below.
                        Dim clonerm = rm.CloneMe
                        Dim erros = ""
                        clonerm.BuildEmailSendAsync(emailUsers, Emails.AnEmailCreator2.Inst, erros)
                    End If
                    SI._OutputHandler2.SendPlayerAlerts(ad, rm, tots, mlb)
                End Sub

            End Class

            ''' <summary>
            ''' Collects all open sessions of one temp member. _latestSession is the session given
            ''' to the constructor, and AddTms never replaces it, so it is whichever session the
            ''' query returned first. dictTots caches one totals object per break length.
            ''' </summary>
            Public Class MembersessionListBulder
                Public lst As New List(Of ServiceFuncs.AllTempMemberSessionhandler.TMSDirectLogic)
                Public dictTots As New Dictionary(Of Integer, MSTotals)  'uses int key for member break time 
                Private _latestSession As ServiceFuncs.AllTempMemberSessionhandler.TMSDirectLogic
                ''' <summary>
                ''' Must be set by the caller. While it is Nothing, Site_Id returns 0.
                ''' </summary>
                Public EGM As DAL.OBJ.EGM 'cant pull for stuff inour join

                Friend Sub New(tms As ServiceFuncs.AllTempMemberSessionhandler.TMSDirectLogic)
                    Me.lst.Add(tms)
                    Me._latestSession = tms
                End Sub

                ''' <summary>
                ''' Takes the first list entry, so the result depends on list order. It returns the
                ''' 1/1/1900 sentinel when the list is empty.
                ''' </summary>
                Public ReadOnly Property FirstUpdateTime As Date
                    Get
                        If Me.lst IsNot Nothing AndAlso Me.lst.Count > 0 Then
                            Return Me.lst.First.FirstUpdateTime
                        End If
                        Return #1/1/1900#
                    End Get
                End Property

                Public ReadOnly Property IsMultiSession As Boolean
                    Get
                        If Me.lst IsNot Nothing Then
                            Return Me.lst.Count > 1
                        Else
                            Return False
                        End If
                    End Get
                End Property

                Public Sub AddTms(tms As ServiceFuncs.AllTempMemberSessionhandler.TMSDirectLogic)
                    Me.lst.Add(tms)

                End Sub

                Public ReadOnly Property latestSession As ServiceFuncs.AllTempMemberSessionhandler.TMSDirectLogic
                    Get
                        Return Me._latestSession
                    End Get
                End Property

                Public ReadOnly Property Site_Id As Integer
                    Get
                        If Me.EGM IsNot Nothing Then
                            Return Me.EGM.Site_ID
                        End If
                        Return 0
                    End Get
                End Property

                ''' <summary>
                ''' Both EGM_ID and TempMember_ID below come from _latestSession, not from the list.
                ''' </summary>
                Public ReadOnly Property EGM_ID As Integer
                    Get
                        Return Me._latestSession.EGM_ID

                    End Get
                End Property

                Public ReadOnly Property TempMember_ID As Long
                    Get
                        Return Me._latestSession.TempMember_ID
                    End Get
                End Property

                ''' <summary>
                ''' List.Sort with no comparer uses TMSDirectLogic's default comparison and throws
                ''' if the type has none. BuildByBreaktime walks the list in this order.
                ''' </summary>
                Friend Sub Sort()
                    Me.lst.Sort()
                End Sub

                'test if this listbuilder will be consolidated
                Private Function BuildByBreaktime(breakminutes As Integer) As MSTotals
                    ' The loop links each session to the next one through Nexttms.
                    ' ShouldincludeIntotals then decides, from the break length and the previous
                    ' session, whether to count it. When iscont comes back True, the totals
                    ' restart, so the result only holds sessions counted since the last restart.
                    ' For sessions A, B and C, where C sets iscont, only C is in the returned
                    ' totals.
                    Dim icount As Integer
                    Dim prevtms As ServiceFuncs.AllTempMemberSessionhandler.TMSDirectLogic = Nothing
                    Dim tots As New MSTotals
                    For Each tms In Me.lst
                        ' The last session's Nexttms is left as it was.
                        If icount < Me.lst.Count - 1 Then
                            tms.Nexttms = Me.lst(icount + 1)
                        End If
                        Dim iscont As Boolean = False
                        If tms.ShouldincludeIntotals(breakminutes, prevtms, iscont) Then
                            If iscont Then
                                tots = New MSTotals
                            End If
                            ' The second argument is True only for the final session in the list.
                            tots.AddTms(tms, tms Is Me.lst.Last)
                        End If
                        prevtms = tms 'save last tms
                        icount += 1
                    Next
                    Return tots
                End Function

                ''' <summary>
                ''' Builds totals once per distinct break length. Repeated minutes and keys that
                ''' already exist are skipped, so sessions added later are not counted again for
                ''' those keys.
                ''' </summary>
                Friend Sub BuildTotaldicts(lstMulti As List(Of Integer))
                    For Each minutes In lstMulti
                        If Not Me.dictTots.ContainsKey(minutes) Then
                            Dim tots = Me.BuildByBreaktime(minutes)

                            Me.dictTots.Add(minutes, tots)
                        End If
                    Next
                End Sub

                ''' <summary>
                ''' Always returns a fresh totals object built from the latest session only, passing
                ''' False for the last-session flag.
                ''' </summary>
                Public Function GetonesessionTotals() As MSTotals
                    Dim ms = New MSTotals
                    ms.AddTms(Me._latestSession, False)
                    Return ms
                End Function


            End Class

            ''' <summary>
            ''' The constructor loads open sessions after dt within the EGM id range. Getdict then
            ''' queries again by member id, so each builder gets all of that member's sessions, not
            ''' only the ones from the first load.
            ''' </summary>
            Private Class SessiondbToBuilder
                Private _ht As Hashtable
                Private _dt As Date
                Private _serv As DAL.Serv.TempMemSessDirectSv
                Public Sub New(dt As Date, minmax As ServiceFuncs.PMMachineInfoHandler.EgmDictionary.PartialEgmListGetter.Minmax)
                    Me._serv = DAL.Serv.TempMemSessDirectSv.Inst
                    Me._ht = Me._serv.GetAllOpenAfter(Of ServiceFuncs.AllTempMemberSessionhandler.TMSDirectLogic)(dt, minmax.MinId, minmax.MaxID)
                    Dim i = Me._ht.Count

                End Sub

                ''' <summary>
                ''' Splits member ids into batches of at most 20 for the per-member query. For
                ''' example, 45 distinct ids give batches of 20, 20 and 5. Repeats are skipped
                ''' across all batches. With no open sessions, one empty batch is returned,
                ''' and Getdict skips it.
                ''' </summary>
                Private Function GetListOflist() As List(Of List(Of Long))
                    Dim lstoflist As New List(Of List(Of Long))
                    Dim lst As New List(Of Long)
                    lstoflist.Add(lst)
                    For Each tms As ServiceFuncs.AllTempMemberSessionhandler.TMSDirectLogic In Me._ht.Values
                        ' A batch becomes full at 20 ids. A repeat id arriving at that point still
                        ' opens a new batch. If no new id follows, the last batch stays empty, and
                        ' Getdict skips it.
                        If lst.Count > 19 Then
                            lst = New List(Of Long)
                            lstoflist.Add(lst)
                        End If
                        ' Exists searches every batch, so the cost of this check grows with the
                        ' number of members.
                        If Not lstoflist.Exists(Function(l) l.Contains(tms.TempMember_ID)) Then
                            lst.Add(tms.TempMember_ID)
                        End If

                    Next

                    Return lstoflist

                End Function

                ''' <summary>
                ''' The first session the query returns for a member creates that member's builder
                ''' and becomes its latest session. Later sessions are added to its list. Each
                ''' member's sessions come from a single query, because the batches never share an
                ''' id.
                ''' </summary>
                Public Function Getdict() As Dictionary(Of Long, MembersessionListBulder)
                    Dim dict As New Dictionary(Of Long, MembersessionListBulder)
                    For Each lst As List(Of Long) In Me.GetListOflist
                        If lst.Count > 0 Then
                            For Each tms In Me._serv.GetAllBytempmemid(Of ServiceFuncs.AllTempMemberSessionhandler.TMSDirectLogic)(lst)
                                If Not dict.ContainsKey(tms.TempMember_ID) Then
                                    dict.Add(tms.TempMember_ID, New MembersessionListBulder(tms))
                                Else
                                    dict(tms.TempMember_ID).AddTms(tms)
                                End If
                            Next
                        End If

                    Next
                    Return dict
                End Function


            End Class

        End Class

        'for multi amlreport saving
        Public Class AMLAlertKeeper
            ''' <summary>
            ''' Five severity lists hold LongSession_IDs. Duration alerts are kept apart in
            ''' _listIlga by Session_ID.
            ''' </summary>
            Private _dict As New Dictionary(Of NMPApp.AlertdataReportSeverity, List(Of Long))
            Private _listIlga As New List(Of Long)
            Friend Sub New()

                Me._dict.Add(NMPApp.AlertdataReportSeverity.Funds_out, New List(Of Long))
                Me._dict.Add(NMPApp.AlertdataReportSeverity.Total_cash_out, New List(Of Long))
                Me._dict.Add(NMPApp.AlertdataReportSeverity.Funds_in_no_play, New List(Of Long))
                Me._dict.Add(NMPApp.AlertdataReportSeverity.Duration, New List(Of Long))
                Me._dict.Add(NMPApp.AlertdataReportSeverity.Funds_out_immediately, New List(Of Long))

            End Sub
            ''' <summary>
            ''' Uses the alert's severity as the key into the report-severity dictionary. Any
            ''' severity other than Duration that is not one of the five preset keys makes Item
            ''' throw KeyNotFoundException.
            ''' </summary>
            Public Sub AddAlert(ad As DAL.OBJ.AlertData)
                If ad.Severity = NMPApp.AlertdataSeverity.Funds_out_immediately Then
                    Me._dict.Item(ad.Severity).Add(ad.LongSession_ID)
                ElseIf ad.Severity = NMPApp.AlertdataSeverity.Duration Then
                    Me._listIlga.Add(ad.Session_ID)
                Else
                    Me._dict.Item(ad.Severity).Add(ad.LongSession_ID)
                End If

            End Sub

            ''' <summary>
            ''' Only the immediate funds-out list is checked.
            ''' </summary>
            Public Function FundsoutAlreadySent(sessionId As Long) As Boolean
                Return Me._dict.Item(NMPApp.AlertdataReportSeverity.Funds_out_immediately).Contains(sessionId)
            End Function

            ''' <summary>
            ''' Each higher level also counts the ones below it. Say long session 77 is recorded
            ''' under Total_cash_out. Then a Funds_out or Total_cash_out query returns True, but a
            ''' Funds_in_no_play query returns False.
            ''' </summary>
            Public Function AlertAlreadySent(sev As NMPApp.AlertdataReportSeverity, longsession As Long) As Boolean
                Select Case sev
                    Case NMPApp.AlertdataReportSeverity.Funds_out
                        If Me._dict.Item(NMPApp.AlertdataReportSeverity.Funds_out).Contains(longsession) OrElse Me._dict.Item(NMPApp.AlertdataReportSeverity.Total_cash_out).Contains(longsession) OrElse Me._dict.Item(NMPApp.AlertdataReportSeverity.Funds_in_no_play).Contains(longsession) Then
                            Return True
                        End If
                    Case NMPApp.AlertdataReportSeverity.Total_cash_out
                        If Me._dict.Item(NMPApp.AlertdataReportSeverity.Total_cash_out).Contains(longsession) OrElse Me._dict.Item(NMPApp.AlertdataReportSeverity.Funds_in_no_play).Contains(longsession) Then
                            Return True
                        End If
                    Case NMPApp.AlertdataReportSeverity.Funds_in_no_play
                        Return Me._dict.Item(NMPApp.AlertdataReportSeverity.Funds_in_no_play).Contains(longsession)
                End Select
                Return False 'only covers those above
            End Function

            Public Function ILgaAlertAlreadySent(sessionid As Long) As Boolean
                Return Me._listIlga.Contains(sessionid)
            End Function

            ''' <summary>
            ''' Renumbers matching ids in all five severity lists. _listIlga holds Session_IDs and
            ''' is left as it is.
            ''' </summary>
            Public Sub UpdateLongSessions(oldlonsess As Long, newlongsess As Long)
                For Each lst In Me._dict.Values
                    For index = 0 To lst.Count - 1
                        If lst(index) = oldlonsess Then
                            lst(index) = newlongsess

                        End If
                    Next
                Next
            End Sub

            Public Sub Clear()
                For Each lst In Me._dict.Values
                    lst.Clear()
                Next
                Me._listIlga.Clear()
            End Sub

            ''' <summary>
            ''' Rebuilds the lists from alerts stored after the last temp-data delete. If that time
            ''' is still the 1/1/1900 sentinel, the keeper stays empty.
            ''' </summary>
            Public Sub Init()
                Me.Clear()
                Dim fmdt = SI._TempDataUpdate.TimeLastDelete
                If fmdt <> #1/1/1900# Then
                    For Each ad In DAL.Serv.AlertDataSv.Inst.GetAlertsAfter(fmdt)
                        Me.AddAlert(ad)
                    Next
                End If

            End Sub

        End Class

        Private Enum Amlcreation As Integer
            Unknown = 0
            Created = 1
            PrimarykeyNotFound = 2
            RatingTooLow = 3
            AlreadySent = 4
            HasNovalues = 5
        End Enum

    End Class


    Partial Public Class CSVTranslater
        Private _parent As ServiceFuncs
        ''' <summary>
        ''' The ASCII end-of-text byte, which Translate strips from the end of a message.
        ''' </summary>
        Public Const ETX As Byte = &H3


        Public Sub New(parent As ServiceFuncs)
            _parent = parent
        End Sub

        ''' <summary>
        ''' Gives the property that owns a JValue. It returns Nothing for any other token, or when
        ''' the value's parent is not a property.
        ''' </summary>
        Private ReadOnly Property JProp(_jtk As JToken) As JProperty
            Get
                If TypeOf _jtk Is JValue Then
                    Return TryCast(DirectCast(_jtk, JValue).Parent, JProperty)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' The JSON starts after a prefix as long as LONGDATE plus one character. At least three
        ''' more bytes must follow, or Nothing is returned. Rundelegate gets the whole buffer before
        ''' parsing, so JSON that fails to parse is still passed on.
        ''' </summary>
        Public Function Translate(bas As ByteAppender) As CSVMessage
            Dim strblock As String
            Dim jobj As JObject = Nothing
            Dim msg As CSVMessage
            Dim posat As Integer
            posat = LONGDATE.Length + 1
            If bas.Length < posat + 3 Then
                Return Nothing
            End If
            strblock = bas.GetStringAt(posat, bas.Length - posat)
            ' Only a single trailing ETX is removed before parsing.
            If strblock.EndsWith(ChrW(ETX)) Then
                strblock = strblock.Remove(strblock.Length - 1)
            End If
            _parent.Rundelegate(bas.GetString)
            Try
                jobj = JObject.Parse(strblock)
            Catch ex As Exception
                ' The text that failed to parse is logged next to the exception.
                _parent.LogException("Json Parsing csv ", ex)
                _parent.LogAlways(strblock)

                Return Nothing
            End Try

            msg = New CSVMessage(jobj, _parent._FieldDataHolder, _parent._EgmPkGetter)
            msg.Json = strblock
            ' A message is returned only when its electronic id is longer than five characters and
            ' it was updated within the last 30 days. The EGM key is looked up through GetPkUpdate
            ' first. Anything else gives Nothing.
            If msg.egmElectronicId IsNot Nothing AndAlso msg.egmElectronicId.Length > 5 Then
                If SI.ISTEST Then
                    If msg.updatedTime > Now.AddDays(-30) Then
                        _parent._EgmPkGetter.GetPkUpdate(msg)
                        Return msg
                    End If
                Else
                    If msg.updatedTime > Now.AddDays(-30) Then
                        _parent._EgmPkGetter.GetPkUpdate(msg)
                        Return msg
                    End If
                End If
            End If

            Return Nothing

        End Function

        Partial Public Class CSVMessage
            Inherits CSVTranslater.ComplexChild
            Implements NMPApp.ICsvMessage

            Friend ci As ServiceFuncs.ServerSocket.BuffWithTimeout.CompletionData
            Public Json As String

            Public Property MsgTypeName As String Implements NMPApp.ICsvMessage.MsgTypeName
            Private _venueId As String
            Public Property EgmPk As Integer Implements NMPApp.ICsvMessage.EgmPk
            Public MessageGroupId As Long
            Private _MessageId As Long
            Public scId As String
            Public Property interfaceId As String Implements NMPApp.ICsvMessage.interfaceId
            Public Property egmElectronicId As String Implements NMPApp.ICsvMessage.egmElectronicId
            Private _updatedTime As Date
            Private _ReadTime As Date
            Protected _egmpkGetter As CSVTranslater.IEgMPKGetter
            Public Sub New(jtk As JToken, fdgetter As CSVTranslater.IFielddataGetter, egmpkGetter As CSVTranslater.IEgMPKGetter)
                MyBase.New(jtk, fdgetter, 0, Nothing, egmpkGetter)

            End Sub

            Public Property VenueId As String Implements NMPApp.ICsvMessage.VenueId
                Get
                    Return _venueId
                End Get
                Set(value As String)
                    _venueId = value
                End Set
            End Property

            Public Property Message_ID As Long Implements NMPApp.ICsvMessage.Message_ID
                Get
                    Return _MessageId
                End Get
                Set(value As Long)
                    _MessageId = value
                End Set
            End Property

            Public Property updatedTime As Date Implements NMPApp.ICsvMessage.updatedTime
                Get
                    Return _updatedTime
                End Get
                Set(Value As Date)
                    _updatedTime = Value
                End Set
            End Property

            Public Property ReadTimeDate As Date Implements NMPApp.ICsvMessage.ReadTimeDate
                Get
                    Return _ReadTime
                End Get
                Set(value As Date)
                    _ReadTime = value
                End Set
            End Property


            ''' <summary>
            ''' DirectCast throws InvalidCastException if the object does not implement
            ''' IEgMPKGetter.
            ''' </summary>
            Public Overrides Sub SetOtherObject(Otherobject As Object)
                Me._egmpkGetter = DirectCast(Otherobject, CSVTranslater.IEgMPKGetter)
            End Sub

            ''' <summary>
            ''' Both dates are reset to DATENOTSET before the values are applied. A message whose
            ''' JSON sets no time keeps that value, which Translate then compares against its 30-day
            ''' window.
            ''' </summary>
            Protected Overrides Sub BuildChildren()
                Dim jeum As IJEnumerable(Of JToken) = Me.GetValues
                If jeum IsNot Nothing Then
                    ' The child list is created only when there is at least one value.
                    If jeum.Count > 0 Then
                        Me.Createlist()
                    End If
                    Me._updatedTime = CR.DateFMT.DATENOTSET
                    Me._ReadTime = CR.DateFMT.DATENOTSET
                    For Each itm In jeum
                        Me.SetData(itm, _fdgetter)
                    Next
                End If


            End Sub

            ''' <summary>
            ''' Maps the message type name to a table through ProtocolTranslater.
            ''' </summary>
            Public ReadOnly Property TableName As String
                Get
                    Return ProtocolTranslater.GetTableName(Me.MsgTypeName)
                End Get
            End Property

            ''' <summary>
            ''' Returns the value only when the token is a JValue inside a property named exactly
            ''' "from.venueId". This is a dotted name compared case-sensitively. Any other token
            ''' gives an empty string.
            ''' </summary>
            Public Function GetVenueid(jtsub As JToken) As String
                Dim jval As JValue = TryCast(jtsub, JValue)
                Dim jprp As JProperty = Nothing
                If jtsub.Parent IsNot Nothing Then
                    jprp = TryCast(jtsub.Parent, JProperty)
                End If
                If jval IsNot Nothing AndAlso jprp IsNot Nothing Then
                    If jprp.Name = "from.venueId" Then
                        Return CStr(jval.Value)
                    End If
                End If


                Return ""

            End Function

        End Class


    End Class

End Class
