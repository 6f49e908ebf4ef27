' Holds helper classes nested in ServiceFuncs. MemberDataInitialiser runs once on a background
' thread. It goes through every EGM's watch group records that have no session, splits them into
' linked runs that share a ResetNo, and stamps each member data record with the ResetNo of the run
' whose time window holds its CardTime. A registry flag stops later runs. Other classes cache
' approval specs and sites by key, delete unused unapproved machines one every five seconds, and
' work out the daily value-reset time from the site's configured time of day.
Imports System.Threading
Imports DAL
Imports DAL.Serv
Imports DAL.OBJ
Imports NMPApp
Imports NMPApp.AmErrorlogging
Imports Newtonsoft.Json
Imports SQLLib.Utilities
Imports SQLLib.Serv.Init
Imports CodeRepository.TCP
Imports CR.Logging
Imports LorbeZo.ReportObjects


Partial Public Class ServiceFuncs
	Inherits CR.ThreadClasses.SafeThread

	Public Class MemberDataInitialiser
		Private Shared _inst As MemberDataInitialiser
		''' <summary>
		''' Created on first access and then reused for every later call.
		''' </summary>
		Public Shared ReadOnly Property Ins As MemberDataInitialiser
			Get
				If _inst Is Nothing Then _inst = New MemberDataInitialiser
				Return _inst
			End Get
		End Property


		''' <summary>
		''' Set before the thread starts and never cleared, so after one launch, start returns at
		''' once for the life of this instance.
		''' </summary>
		Private _isrunning As Boolean
		Private Sub New()
		End Sub
		Public Sub start()
			If _isrunning Then Return
			' The registry flag is written only after a complete pass, so an earlier successful
			' run skips all work.
			If New AmRegistry().MemberDataChecked Then Return
			Dim tst = DAL.Serv.MemberDataDirectSv.Inst.GetTopOne

			' No member data at all means there is nothing to stamp, so no thread is started.
			If tst Is Nothing Then Return
			Dim th = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf Initandrun))
			_isrunning = True
			th.Start()
		End Sub

		Private Sub Initandrun()
			_isrunning = True
			Dim nns As NullSessesionInitialiser = New NullSessesionInitialiser
			nns.Initandrun()
			' Reached only if the pass returns without throwing, so a failed pass leaves the flag
			' unset.
			With New AmRegistry()
				.MemberDataChecked = True
			End With
		End Sub

		''' <summary>
		''' Also updates sessions when given a Hashtable of sessions keyed by Session_ID, copying
		''' the EGM key onto each matched session and saving that one property. With Nothing, as
		''' passed by Initandrun, it behaves like the base class.
		''' </summary>
		Public Class NoPrePastInitialiser
			Inherits NullSessesionInitialiser

			Protected Overrides Function GetWatchGrouplist(egm As EGM, ht As Object) As List(Of WGD)

				Dim ht2 As Hashtable = CType(ht, Hashtable)
				Dim lst1 As List(Of WGD) = WGDSv.Inst.ZGetByEGMNullSession(Of WGD)(egm.PrimaryKey)
				For Each wgd In lst1
					If ht2 IsNot Nothing AndAlso ht2.ContainsKey(wgd.Session_ID) Then
						Dim sess As itSession = CType(ht2.Item(wgd.Session_ID), itSession)
						sess.EGM_ID = CInt(egm.PrimaryKey)
						SessionSv.Inst.SaveObjectOneProperty(sess, itSession.Prop.EGM_ID)
					End If
				Next
				Return lst1
			End Function
		End Class

		Public Class NullSessesionInitialiser
			Protected Overridable Function GetWatchGrouplist(egm As EGM, lst As Object) As List(Of WGD)
				Return WGDSv.Inst.ZGetByEGMNullSession(Of WGD)(egm.PrimaryKey)
			End Function
			Public Sub Initandrun()
				Dim ss As SiteConfigSetting = SiteConfigSettingSv.Inst.ZGetSiteConfig()
				Dim lstegm As List(Of EGM) = New List(Of EGM)
				lstegm = EGMSv.Inst.Getall

				For Each egm As EGM In lstegm
					Dim lstwg As List(Of WGD) = GetWatchGrouplist(egm, Nothing)
					If lstwg.Count > 0 Then
						Dim currentas As asession = BuildSession(lstwg)
						' The query window runs from 10 minutes before the list's first record to
						' 10 minutes after its last, e.g. first 09:00 and last 17:00 give 08:50 to
						' 17:10; the earlier bound is passed first.
						Dim startDate As DateTime = lstwg.Last.UpdateTime.AddMinutes(10)
						Dim endDate As DateTime = lstwg(0).UpdateTime.AddMinutes(-10)
						Dim lst2 = MemberDataDirectSv.Inst.ZGetBetweenDates(endDate, startDate, egm.PrimaryKey, False)
						' If nothing is found, the same window is queried again with the flag set
						' to True.
						If lst2.Count = 0 Then
							lst2 = MemberDataDirectSv.Inst.ZGetBetweenDates(endDate, startDate, egm.PrimaryKey, True)
						End If
						For Each md As MemberDataDirect In lst2
							' Moves the cursor forward past runs whose Added upper bound is
							' earlier than this card time, so later records are checked from a
							' later run onward.
							currentas = currentas.RemoveOld(md)
							currentas.CheckUpdateMD(md)
						Next
						If lst2.Count > 0 Then
							SI.LogInDebug(egm.MachineID & " Member update complete")
						Else
							SI.LogInDebug(egm.MachineID & " Member data HandledCount 0")
						End If
					Else
						SI.LogInDebug(egm.MachineID & " No watch data")
					End If
				Next

			End Sub

			''' <summary>
			''' Overridable so a subclass can shape the chain; only called with a non-empty list, so
			''' Build never returns Nothing here.
			''' </summary>
			Friend Overridable Function BuildSession(lstwg As List(Of WGD)) As asession
				Return asession.Build(lstwg).GetFirst
			End Function

			''' <summary>
			''' A run of consecutive watch group records with the same ResetNo, held in a doubly
			''' linked chain through Prev and nextAS.
			''' </summary>
			Friend Class asession
				Private _lst As List(Of WGD)
				Friend Prev As asession

				Friend nextAS As asession
				Sub New(wgd As WGD)
					_lst = New List(Of WGD)
					_lst.Add(wgd)
				End Sub

				''' <summary>
				''' Compares only with the run's first record. A ResetNo sequence 3,3,4,3 therefore
				''' gives three runs, [3,3], [4] and [3].
				''' </summary>
				Friend Function Add(wgd As WGD) As Boolean
					If wgd.ResetNo = _lst(0).ResetNo Then
						_lst.Add(wgd)
						Return True
					End If
					Return False
				End Function
				''' <summary>
				''' Drops runs that end before the card time and clears the back link of the run
				''' kept, so GetFirst on the result starts from there.
				''' </summary>
				Friend Function RemoveOld(md As MemberDataDirect) As asession
					If GetUpper(NotifyTypes.Added) < md.CardTime Then
						nextAS.Prev = Nothing
						Return nextAS.RemoveOld(md)
					End If
					Return Me
				End Function
				''' <summary>
				''' Gives the same Closed lower bound as LastDateTime.
				''' </summary>
				Friend ReadOnly Property StartDateTime As DateTime
					Get
						Return GetLower(NotifyTypes.Closed)
					End Get
				End Property
				Friend ReadOnly Property EndTime As DateTime
					Get
						' The Added upper bound of the chain's tail.
						Return Me.GetLast.GetUpper(NotifyTypes.Added)
					End Get
				End Property
				Friend ReadOnly Property LastDateTime As DateTime
					Get
						Return GetLower(NotifyTypes.Closed)
					End Get
				End Property


				Friend ReadOnly Property GetLast As asession
					Get
						Dim nn As asession = Me.nextAS
						If nn Is Nothing Then
							Return Me
						End If
						Return nn.GetLast
					End Get
				End Property
				Friend ReadOnly Property GetFirst As asession
					Get
						Dim nn As asession = Me.Prev
						If nn Is Nothing Then
							Return Me
						End If
						Return nn.GetFirst
					End Get
				End Property

				''' <summary>
				''' Walks the list in order, appending a new node whenever Add refuses a record, and
				''' returns the head. An empty list gives Nothing.
				''' </summary>
				Friend Shared Function Build(lst As List(Of WGD)) As asession
					Dim currentas As asession = Nothing
					For Each wg In lst
						If currentas Is Nothing Then
							currentas = New asession(wg)
						Else
							If currentas.Add(wg) = False Then
								Dim nas As New asession(wg)
								nas.Prev = currentas
								currentas.nextAS = nas
								currentas = nas
							End If
						End If
					Next
					If currentas IsNot Nothing Then Return currentas.GetFirst
					Return Nothing
				End Function

				Private ReadOnly Property LastUpdate As DateTime
					Get
						Return _lst.Last.UpdateTime
					End Get
				End Property
				Private ReadOnly Property FirstUpdate As DateTime
					Get
						Return _lst(0).UpdateTime
					End Get
				End Property


				''' <summary>
				''' Same value as GetUpper(Added).
				''' </summary>
				Public ReadOnly Property UpperDate As DateTime
					Get
						If nextAS IsNot Nothing Then Return nextAS.FirstUpdate Else Return LastUpdate.AddMinutes(10)
					End Get
				End Property

				''' <summary>
				''' Same value as GetLower(Closed).
				''' </summary>
				Public ReadOnly Property lowerDate As DateTime
					Get
						If Prev IsNot Nothing Then Return Prev.LastUpdate Else Return FirstUpdate.AddMinutes(-10)
					End Get
				End Property

				''' <summary>
				''' Closed windows reach back to the end of the previous run, and Added windows
				''' start at this run's first update. For run A 10:00–11:00 followed by run B
				''' 12:00–13:00, B's Closed lower bound is 11:00 and its Added lower bound is 12:00.
				''' The head pads back by 10 minutes.
				''' </summary>
				Public Function GetLower(nt As NotifyTypes) As DateTime
					If nt = NotifyTypes.Closed Then
						If Prev IsNot Nothing Then Return Prev.LastUpdate Else Return FirstUpdate.AddMinutes(-10)
					Else
						Return FirstUpdate
					End If
				End Function

				''' <summary>
				''' Closed windows end at this run's last update, and Added windows reach forward to
				''' the next run's first update. With the runs above, A's Added window ends at
				''' 12:00, and the tail B's ends at 13:10.
				''' </summary>
				Public Function GetUpper(nt As NotifyTypes) As DateTime
					If nt = NotifyTypes.Closed Then
						Return LastUpdate
					Else
						If nextAS IsNot Nothing Then Return nextAS.FirstUpdate Else Return LastUpdate.AddMinutes(10)
					End If
				End Function


				''' <summary>
				''' Queries member data for this run's widest window, Closed lower to Added upper,
				''' using the EGM of the run's first record. It stamps each record and then recurses
				''' down the chain, so recursion depth equals chain length. It sleeps 10 ms when the
				''' counter is 0, 5, 10 and so on.
				''' </summary>
				Public Sub FindDataCheck(ByRef ncount As Integer)

					Dim lstmd As List(Of MemberDataDirect) = Serv.MemberDataDirectSv.Inst.ZGetBetweenDates(Me.lowerDate, Me.UpperDate, _lst(0).EGM_ID, False)
					If ncount Mod 5 = 0 Then
						System.Threading.Thread.Sleep(10)
					End If
					For Each md In lstmd
						Me.CheckUpdateMD(md)
					Next

					If Me.nextAS IsNot Nothing Then nextAS.FindDataCheck(ncount + 1)

				End Sub

				''' <summary>
				''' Both bounds are strict, so a card time exactly on a bound is not matched by this
				''' run. Example with the runs above: a Closed record at 11:30 fails A
				''' (09:50–11:00). Because 11:30 is before B's Added upper bound of 13:10, it is
				''' passed to B (11:00–13:00), matches there and takes B's ResetNo. The result is
				''' True only when a record was saved.
				''' </summary>
				Public Function CheckUpdateMD(md As MemberDataDirect) As Boolean
					Dim cdt As DateTime = md.CardTime
					Dim lower As DateTime = GetLower(md.NotifyType)
					If cdt > lower Then
						Dim upper As DateTime = GetUpper(md.NotifyType)
						If cdt < upper Then
							md.ResetNo = _lst(0).ResetNo

							MemberDataDirectSv.Inst.SaveObjectOneProperty(md, MemberData.Prop.ResetNo)
							Return True
						End If
					End If
					If nextAS IsNot Nothing Then
						Dim checkTime As DateTime = nextAS.GetUpper(NotifyTypes.Added)
						If checkTime > md.CardTime Then
							If nextAS IsNot Nothing Then
								Return nextAS.CheckUpdateMD(md)
							Else
								Return False
							End If
						Else
							Return False
						End If
					Else
						Return False
					End If
				End Function


			End Class
		End Class
	End Class

	''' <summary>
	''' Caches approval specs by Name; when names repeat, the first spec loaded is kept.
	''' </summary>
	Public Class ApprovalSpecHolder
		Private _parent As ServiceFuncs
		Private _dict As Dictionary(Of String, DAL.OBJ.ApprovalSpec) = New Dictionary(Of String, ApprovalSpec)
		Public Sub New(ByVal parent As ServiceFuncs)
			_parent = parent
		End Sub
		Public Sub Init()
			For Each spec In Serv.ApprovalSpecSv.Inst.Getall
				If Not _dict.ContainsKey(spec.Name) Then
					_dict.Add(spec.Name, spec)
				End If
			Next
		End Sub

		''' <summary>
		''' Returns True whenever the spec id is known, even if nothing changes. The EGM is moved to
		''' the site's default group for the spec's machine type only when the types differ and the
		''' machine is not NoApprovalID.
		''' </summary>
		Public Function UpdateEgm(ByVal pm As ServiceFuncs.PMSLogic) As Boolean
			Dim egm As EGM = pm.EGM_Parent
			If egm Is Nothing Then Return False
			If _dict.ContainsKey(pm.SpecificationId) Then
				Dim spec = _dict(pm.SpecificationId)

				If spec.MachineType <> egm.MachineGrouparentMachineType AndAlso egm.MachineType <> MachineTypes.NoApprovalID Then
					egm.MachineGroup_Parent = MachineGroupSv.Inst.MI_GetDefaultForSite(egm.Site_Parent, spec.MachineType)
					egm.MachineType = spec.MachineType
					Serv.EGMSv.Inst.SaveObjectTwoProperties(egm, OBJ.EGM.Prop.MachineGroup_Parent, OBJ.EGM.Prop.MachineType)
				End If
				Return True
			End If
			Return False
		End Function

	End Class

	''' <summary>
	''' Builds a worklist of candidate machines and then handles one entry at a time from the main
	''' thread, so deletes are spread out.
	''' </summary>
	Public Class RemoveUnused
		Private _parent As ServiceFuncs
		Private _lst As List(Of EGM)
		''' <summary>
		''' An old start value lets the first RunonMainThread call act at once.
		''' </summary>
		Private _lastremov As DateTime = New DateTime(1900, 1, 1)
		Private _lastindex As Integer
		Public Sub New(ByVal parent As ServiceFuncs)
			_parent = parent
		End Sub
		Public Sub Initold()

			_lst = Serv.EGMSv.Inst.ZImportFileEmptydateHasDataNotSet


		End Sub
		''' <summary>
		''' Machines with no update time, plus those last updated more than two years ago.
		''' </summary>
		Public Sub Init()
			_lst = Serv.EGMSv.Inst.ZGetnullupdatTime
			For Each egm As EGM In Serv.EGMSv.Inst.ZGetBefore(Now.AddYears(-2))
				_lst.Add(egm)
			Next
		End Sub
		''' <summary>
		''' Handles at most one machine per call and at most once every 5 seconds. The index only
		''' grows, so each entry is visited once.
		''' </summary>
		Public Sub RunonMainThread()
			If _lastremov.AddSeconds(5) < Now Then
				_lastremov = Now
				If _lastindex < _lst.Count Then
					RemoveUnused2(_lst(_lastindex))
					_lastindex += 1
				End If
			End If
		End Sub

		''' <summary>
		''' Acts only on NoApprovalID machines. With no watch data in the last three years, it
		''' deletes each dependent table's rows and then the EGM itself, and returns it. If watch
		''' data is found, it saves that data's time as the EGM's update time, marks the EGM as
		''' having data, and returns Nothing.
		''' </summary>
		Public Function RemoveUnused2(egm As EGM) As EGM

			If egm.MachineType = MachineTypes.NoApprovalID Then
				Dim wgd As WGD = LorbeZo.TempMainArchived.AllWatchGroupData.Inst.FindEGM(egm.PrimaryKey, Now.AddYears(-3))
				If wgd Is Nothing Then
					Try
						AlertDataSv.Inst.DeletFromEGM(egm)
						EGMJackpotLevelSv.Inst.DeletFromEGM(egm)
						EGMLinkSv.Inst.DeletFromEGM(egm)
						JCLinkMachineSv.Inst.DeletFromEGM(egm)
						LastMeterValSv.Inst.DeletFromEGM(egm)
						LinkSv.Inst.DeletFromEGM(egm)
						MemberDataSv.Inst.DeletFromEGM(egm)
						MemberSessionSv.Inst.DeletFromEGM(egm)
						PMMachineInfoSv.Inst.DeletFromEGM(egm)
						PMWatchDataSv.Inst.DeletFromEGM(egm)
						PSDAL.Serv.PSAlertDataSv.Inst.DeletFromEGM(egm)
						SessionSv.Inst.DeletFromEGM(egm)
						WGDSv.Inst.DeletFromEGM(egm)
						EGMSv.Inst.Delete(egm)
						SI.LogInDebug("deleting egm " & egm.ToString)
					Catch ex As System.Exception
						' Errors are logged against the machine and reported as Nothing, the same
						' as "not deleted".
						_parent.LogException(egm.ToString, ex)
						Return Nothing
					End Try
					Return egm
				Else
					egm.updatedTime = wgd.UpdateTime
					egm.SaveObjectOneprop(DAL.OBJ.EGM.Prop.updatedTime)
					SI.LogInDebug("try to delete but found wgdata for egm save update time " & egm.ToString)
					egm.SetHasDataSave()
				End If



			End If
			Return Nothing
		End Function

	End Class

	Private Class SCSett
		Inherits SiteConfigSetting
		Public Overrides Property SiteTimeForValueReset() As DateTime
			Get
				' The 1900-01-01 value counts as unset, so the reset time falls back to one hour
				' before site opening.
				If _SiteTimeForValueReset = New DateTime(1900, 1, 1) Then
					_SiteTimeForValueReset = SiteOpeningDT.AddHours(-1)
				End If
				Return _SiteTimeForValueReset
			End Get
			Set(ByVal value As DateTime)
				_SiteTimeForValueReset = value
			End Set
		End Property

		''' <summary>
		''' Gives the most recent reset at or before dtnow. With a 05:00 reset, 06:00 gives 05:00
		''' the same day, and 03:00 gives 05:00 the day before.
		''' </summary>
		Public Overrides Function LastTimeForValueReset(dtnow As DateTime) As DateTime

			If dtnow.TimeOfDay >= SiteTimeForValueReset.TimeOfDay Then
				Return dtnow.Date + SiteTimeForValueReset.TimeOfDay
			Else
				Return dtnow.Date.AddDays(-1) + SiteTimeForValueReset.TimeOfDay
			End If
		End Function
		''' <summary>
		''' Reports the base type, so type lookups treat this subclass as a plain SiteConfigSetting.
		''' </summary>
		Public Overrides ReadOnly Property GetTypeLookup As Type
			Get
				Return GetType(SiteConfigSetting)
			End Get
		End Property

	End Class

	''' <summary>
	''' Caches sites by VenueId; when ids repeat, the first site loaded is kept.
	''' </summary>
	Public Class SiteHolder
		Private _parent As ServiceFuncs
		Private _dict As Dictionary(Of String, DAL.OBJ.Site) = New Dictionary(Of String, Site)
		Public Sub New(ByVal parent As ServiceFuncs)
			_parent = parent
		End Sub
		Public ReadOnly Property SiteDict As Dictionary(Of String, OBJ.Site)
			Get
				Return _dict
			End Get
		End Property

		Public Sub Init()
			For Each venue In Serv.Sitesv.Inst.Getall
				If Not _dict.ContainsKey(venue.VenueId) Then
					_dict.Add(venue.VenueId, venue)
				End If
			Next
		End Sub
		Public Function GetSite(ByVal Venueid As String) As DAL.OBJ.Site
			If _dict.ContainsKey(Venueid) Then

				Return _dict(Venueid)
			End If
			Return Nothing
		End Function

		''' <summary>
		''' Unknown venues are ignored, and the site is saved only when its IP has actually changed.
		''' </summary>
		Public Sub SetVenueIp(venueid As String, remoteip As String)
			If _dict.ContainsKey(venueid) Then
				Dim s As OBJ.Site = _dict.Item(venueid)
				If s.IpAddress <> remoteip Then
					s.IpAddress = remoteip
					Serv.Sitesv.Inst.SaveObjectOneProperty(s, OBJ.Site.Prop.IpAddress)
				End If

			End If
		End Sub

		''' <summary>
		''' A linear scan over cached sites that returns the first match, or Nothing.
		''' </summary>
		Public Function GetSiteFromPk(ByVal pk As Integer) As DAL.OBJ.Site
			For Each s In _dict.Values
				If s.PrimaryKey = pk Then
					Return s
				End If
			Next

			Return Nothing
		End Function
		Public Function GetSiteFromIp(ByVal ipdaddress As String) As DAL.OBJ.Site
			For Each s In _dict.Values
				If s.IpAddress = ipdaddress Then
					Return s
				End If
			Next
			Return Nothing
		End Function
	End Class

	Partial Public Class fdata

		Public ReadOnly Property UnField As String
			Get
				' An empty UniquePath gives an empty key rather than the field name alone.
				If UniquePath = "" Then
					Return ""
				Else
					Return UniquePath & field
				End If
			End Get
		End Property
	End Class

	Partial Public Class TempDataUpdate
		Private _parent As ServiceFuncs
		Private _tt As TempTableData
		Public Sub New(parent As ServiceFuncs)
			_parent = parent
		End Sub

		Public Sub SetTimeLastDelete(dt As DateTime)
			_tt.TimeLastDelete = dt
		End Sub
		Public Sub Init()
			_tt = TempTableDataSv.Inst.GetTT
		End Sub
		''' <summary>
		''' Worked out from the current date and the configured reset time of day, not from the
		''' stored table value, using the same rule as LastTimeForValueReset.
		''' </summary>
		Friend ReadOnly Property TimeLastDelete As DateTime
			Get
				Dim RD As TimeSpan = _parent.SCF.SiteTimeForValueReset.TimeOfDay
				Dim DN As DateTime = SI.GetDate
				If DN.TimeOfDay >= RD Then Return DN.Date + RD Else Return DN.Date.AddDays(-1) + RD
			End Get
		End Property

		Friend Sub SavelastwgdCreation()
			_tt.SavelastwgdCreation()
		End Sub
		Friend ReadOnly Property TT As TempTableData
			Get
				' Loads on first use, so it works even if Init was not called.
				If _tt Is Nothing Then _tt = TempTableDataSv.Inst.GetTT
				Return _tt
			End Get
		End Property

		Default Public ReadOnly Property todaysResetTime(dtnow As DateTime) As DateTime
			Get
				' Calling TT first ensures _tt is loaded before the second branch reads it. If the
				' last delete happened on dtnow's date, the configured reset time for that day is
				' used; otherwise the stored time is returned.
				If TT.TimeLastDelete.Date = dtnow.Date Then Return _parent.SCF.TodaysTimeForValueReset(dtnow) Else Return _tt.TimeLastDelete
			End Get
		End Property
		Public ReadOnly Property YesterdaysResetTime(dtnow As DateTime) As DateTime
			Get
				' Reads _tt directly, so Init or TT must have run first.
				If _tt.TimeLastDelete.Date = dtnow.Date Then Return _parent.SCF.TodaysTimeForValueReset(dtnow).AddDays(-1) Else Return _tt.TimeLastDelete
			End Get
		End Property
		Private Sub RunSPUpdate(dtnow As DateTime, iparams As InputParams, timeout As Integer)

			Try
				Dim sp As SQLLib.Utilities.SpCreator = New SQLLib.Utilities.SpCreator(iparams, "sp_DeleteTempData", DAL.Serv.GeneralService.Inst)
				sp.BuildandExecute(iparams.bl, iparams.outParams, timeout)

			Catch ex As System.Exception
				' Failures are logged and not rethrown, so callers carry on after a failed stored
				' procedure.
				SI.LogException("sp_DeleteTempData", ex)
			End Try
		End Sub

		Public Sub ResetToToday(dtnow As DateTime)
			' Updates the in-memory value, passes it to the shared config, and then saves only
			' that column.
			_tt.TimeLastDelete = _parent.SCF.TodaysTimeForValueReset(dtnow)

			SI.SCF.SavelastTurnovertime(_tt.TimeLastDelete)
			_tt.SaveObjectOneprop("TimeLastDelete")
		End Sub

	End Class

End Class
