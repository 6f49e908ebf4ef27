' Builds temporary member sessions (TMSCompare) out of per-machine meter records (AMC) and fills
' in the totals each session holds. UpdateFromAMC is the single entry point: it adds an AMC's
' counters into the session, then saves the session, links the AMC to it and stamps the member
' data records with the AMC's Session_ID. BeforeStartFinder pulls unallocated meter records from
' before a card start into the session. AMCList queues the AMCs of one EGM and hands them to a
' tmslistHolder. Its failure counters switch it into retry mode. Dates of 1900-01-01 throughout
' mean "not set yet".
Imports System.Threading
Imports System.Collections.Concurrent
Imports MMSF3Service
Imports NMP.MMSF3com
Imports SQLLib.Serv
Imports NMP
Imports NMP.EFT
Imports System.Net.Mail
Imports System.Text.RegularExpressions
Imports NMP.DAL
Imports SQLLib
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Net.Http
Imports SQLLib.SQLServ
Imports SQLLib.ObjectBased
Imports newtypeserv
Imports CR
Imports NMP.DAL.Serv
Imports System.Data.SqlClient
Imports System.ServiceProcess
Imports System.Web
Imports System.Xml.Serialization
Imports DAL
Imports DAL.OBJ
Imports DAL.Serv
Imports NMP.DAL.accounting
Imports NMP.DAL.OBJ
Imports MSI.Runtime.ApplicationServices
Imports NMP.DAL.Serv.usagehistorySv
Imports System.Web.Management
Imports ArchiveLogic
Imports Newtonsoft.Json
Imports SQLLib.Serv.Init
Imports UpgraderApp.Registration
Imports NMP.NMPCom
Imports DevExpress.Pdf.Native
Imports NMP.TMSABase
Imports YeaStarConnection
Imports System.Media
Imports NMPApp.PrintAndComparee
Imports UpgraderApp.License
Imports NMPApp.PrintAndCompare1

Imports SULogic.FileClient
Imports DAL.Serv.MembSessionDirectSv
Imports NMP.DAL.Direct
Imports NMP.DAL.Serv.TempMemberSessionSv
Imports NMP.TempMemberSession
Imports MemberSession = DAL.OBJ.MemberSession
Imports Bpm = SQLLib.ObjectBased.Bpobject.BuilderProp
Imports System.ComponentModel

Partial Public Class ServiceFuncs
	Inherits CR.ThreadClasses.SafeThread
	Implements IWinServFunctions, IGrandParent, IRegGrandparent

	Partial Public Class PMMachineInfoHandler
		Inherits CR.Logging.LoggingClass
		Partial Public Class EGMHolder


			Partial Public Class ADLHolder

				Partial Public Class TMSCompare
					Inherits DAL.OBJ.TempMemSessDirect
					Implements IComparable(Of TMSCompare)


					''' <summary>
					''' Returns true at once if the last AMC had member funds out. Otherwise it
					''' returns true once the timeout for the last cashable amount has passed since
					''' the last update. For example, a 120 second timeout with the last update at
					''' 10:00:00 gives true for updatetime 10:02:00. A session never updated (1900
					''' date) never times out here.
					''' </summary>
					Private Function HasLowCashableOrfundsoutTimeout(updatetime As DateTime) As Boolean
						With SI.SCF

							If LastMemberFundsOut > 0 Then Return True

							Dim t As Integer = SI.SCF.Gettimeoutseconds(LastCashable)

							If LastWGDUpdateTime <> #1/1/1900# Then
								If LastWGDUpdateTime.AddSeconds(t) <= updatetime Then
									Return True
								End If
							End If

						End With

						Return False

					End Function

					''' <summary>
					''' Lets a session take one more AMC after its end only while the next session
					''' has not started, cashable is still nonzero, no member funds out was seen,
					''' and the AMC lies within the cashable timeout of the last update.
					''' </summary>
					Private Function ContinuesessionAfterclose(amc As AMC, site As Site) As Boolean
						'only go past end time for one more amc   So this will be large amount of lowcashable for less than a timeout if nextTMS is filled in
						If NextTMS IsNot Nothing Then
							' An AMC at or after the next session's card start belongs to that
							' session. With the next card in at 10:05, an AMC at 10:05 is refused.
							If amc.UpdateTime >= NextTMS.CardTimeStart Then
								Return False
							End If
						End If

						If LastCashable = 0 Then Return False
						If LastMemberFundsOut > 0 Then Return False

						Dim t As Integer = SI.SCF.Gettimeoutseconds(LastCashable)

						' The comparison is strict. With a 60 second timeout and the last update
						' at 10:00:00, an AMC at 10:01:00 passes and one at 10:01:01 is refused.
						If LastWGDUpdateTime.AddSeconds(t) < amc.UpdateTime Then Return False

						If NextTMS IsNot Nothing Then
							If amc.UpdateTime > NextTMS.CardTimeStart Then Return False
						End If

						amc.GetmemberFundsOut(site)

						Return True

					End Function

					''' <summary>
					''' True when cashable dropped below the last known value, or when more than 100
					''' seconds separate the last update from cdfinishtime. For example, 10:00:00 to
					''' 10:01:41 is 101 seconds, which gives true.
					''' </summary>
					Private Function ContinueSessionAfterCashableTimeout(amc As AMC, cdfinishtime As DateTime, site As Site) As Boolean
						If amc.Cashable < LastCashable Then
							Return True
						End If

						If (cdfinishtime - LastWGDUpdateTime).TotalSeconds > 100 Then Return True

						Return False

					End Function

					Public Sub UpdateFromAMC(amc As AMC, site As Site)
						' An AMC already carrying a session id is logged and left alone. The
						' database check below also catches rows allocated by another path.
						If amc.MemberSession_ID <> 0 Then
							SI.LogAlways("amc already allocated wtf " & ToString() & " amc " & amc.ToString)
							Return
						End If
						If Amcalreadydone(amc) Then Return

						' Set in memory first. The persisted link is written only later by
						' SetAmcSave.
						amc.MemberSession_ID = MemberSession_ID

						Cash_In += amc.Cash_In

						' Keeps the smallest key seen, with 0 meaning none yet. Keys 50 then 40
						' leave 40.
						If FirstMeterData_ID = 0 Then
							FirstMeterData_ID = amc.PrimaryKey
						Else
							FirstMeterData_ID = Math.Min(amc.PrimaryKey, FirstMeterData_ID)
						End If

						' Only moves forward, so an AMC arriving out of time order cannot rewind
						' the session's last update.
						If LastWGDUpdateTime <= amc.UpdateTime Then LastWGDUpdateTime = amc.UpdateTime

						' Point-in-time values come only from the highest key seen, while the sums
						' below add every AMC whatever its order. LastCashOut is total funds out
						' less tickets out, for example 500 - 200 = 300.
						If amc.PrimaryKey > LastMeterData_ID Then
							LastCashable = amc.Cashable
							If amc.WatchGroupData_ID <> 0 Then LastWatchGroupData_ID = amc.WatchGroupData_ID
							LastMeterData_ID = amc.PrimaryKey
							LastCashOut = amc.TotalFundsOut - amc.TicketsOut
						End If

						Funds_Out += amc.TotalFundsOut
						GamesPlayed += amc.GamesPlayed
						GameAndSAPWon += amc.GameAndSAPWon
						ElectronicFundsIn += amc.ElectronicFundsIn
						TicketedFundsIn += amc.GetticketedFundsIn
						Turnover += amc.Turnover


						TicketsOut += amc.TicketsOut
						' Overwritten by each call, so it and LastMemberFundsOut reflect the last
						' AMC processed, not the highest key.
						Session_ID = amc.Session_ID
						Dim m = amc.GetmemberFundsOut(site)
						LastMemberFundsOut = m


						' The earliest update time wins. The 1900 value marks it unset, so the
						' first AMC always fills it.
						If FirstUpdateTime = #1/1/1900# Then
							FirstUpdateTime = amc.UpdateTime
						ElseIf amc.UpdateTime < FirstUpdateTime Then
							FirstUpdateTime = amc.UpdateTime
						End If

						' The database is checked again just before saving. The session is saved
						' first, then the AMC link, then the member data session ids.
						If Not Amcalreadydone(amc) Then
							Srv.SaveObject(Me)
							SetAmcSave(amc, m)
							SaveMdSessionid(amc)
						End If


					End Sub

					''' <summary>
					''' Asks whether this AMC's row already has a positive MemberSession_ID. TOP(1)
					''' is used because only existence matters. The key is converted with CLng
					''' before it goes into the query text.
					''' </summary>
					Private Function Amcalreadydone(amc As AMC)
						Dim sql As String = "     Select TOP(1) MeterData_ID"
						sql &= " From AACurrentMeterData"
						sql &= " Where (MeterData_ID = " & CLng(amc.PrimaryKey) & ") And (MemberSession_ID > 0)"

						Dim dt = Srv.GetDataTableFromsql(sql, 30)

						If dt.Rows.Count > 0 Then
							SI.LogAlways("found amc aready " & amc.ToString & " tsm " & ToString())
							Return True
						End If

						Return False

					End Function

					''' <summary>
					''' Compares funds in, summed over the temp sessions, with debits summed over
					''' the allocated meter data, and logs when they differ. Both queries group by
					''' day of month, and only the first returned group of each is compared.
					''' </summary>
					Private Sub CheckTotals()
						Dim sql As String

						sql = " Select SUM(ElectronicFundsIn) As Expr1, SUM(TicketedFundsIn) +  SUM(Cash_In) As Expr2"
						sql &= " From TempMemberSessions"
						' Sessions still holding the 1900 marker have no meter data yet and are
						' left out.
						sql &= " Where DatePart(Year, LastWGDUpdateTime) <> 1900"
						sql &= " Group By DatePart(Day, LastWGDUpdateTime)"

						Dim val1 As Long
						Dim dt = Srv.GetDataTableFromsql(sql, 30)
						If dt.Rows.Count > 0 Then
							Dim r = dt.Rows(0)
							val1 = r(0) + r(1)
						End If

						sql = " Select SUM(Debit_Non_Electronic) As Expr2, SUM(Debit_Electronic) As Expr3"
						sql &= " From AACurrentMeterData "
						sql &= " Where (MemberSession_ID <> 0)"
						sql &= " Group By DatePart(Day, UpdateTime)"

						Dim dt2 = Srv.GetDataTableFromsql(sql, 30)
						Dim val2 As Long
						If dt2.Rows.Count > 0 Then
							Dim r = dt2.Rows(0)
							val2 = r(0) + r(1)
						End If

						If val2 <> val1 Then
							SI.LogAlways("what the f### is going on")
						End If

					End Sub

					''' <summary>
					''' Writes the AMC's Session_ID onto both the out and in member data records, in
					''' both the MemberData and TempMemDatas stores. An id of 0 is skipped.
					''' </summary>
					Private Sub SaveMdSessionid(amc As AMC)
						If MemberData_ID_Out > 0 Then
							MemberDataSv.Inst.UpdateSessionId(MemberData_ID_Out, amc.Session_ID)
							TempMemDatasSv.Inst.UpdateSessionId(MemberData_ID_Out, amc.Session_ID)
						End If
						If MemberData_ID_In > 0 Then
							MemberDataSv.Inst.UpdateSessionId(MemberData_ID_In, amc.Session_ID)
							TempMemDatasSv.Inst.UpdateSessionId(MemberData_ID_In, amc.Session_ID)
						End If
					End Sub

					''' <summary>
					''' Links the AMC to the out record only when one exists and this AMC had member
					''' funds out. Otherwise it links to the in record. For example, Out=12, In=7
					''' and memberFundsOut=0 gives 7.
					''' </summary>
					Private Sub SetAmcSave(amc As AMC, memberFundsOut As Long)
						If MemberData_ID_Out = 0 Then
							amc.MemberData_Id = MemberData_ID_In
						Else
							If memberFundsOut > 0 Then
								amc.MemberData_Id = MemberData_ID_Out
							Else
								amc.MemberData_Id = MemberData_ID_In
							End If
						End If

						amc.MemberSession_ID = MemberSession_ID
						' Only these two columns are written back for the AMC.
						amc.SaveParamProps(AACurrentMeterData.Prop.MemberData_Id, AACurrentMeterData.Prop.MemberSession_ID)

						WatchGroupDataSv.Inst.UpdateMemberSessionIDandMemdataId(amc.WatchGroupData_ID, amc.MemberSession_ID, amc.MemberData_Id) 'do it last	because easier to find if loss in saving

					End Sub

					''' <summary>
					''' Sorts sessions by CardTimeStart ascending. Equal starts compare as 0, so
					''' their relative order after an unstable List.Sort is not fixed.
					''' </summary>
					Public Function CompareTo(other As TMSCompare) As Integer Implements IComparable(Of TMSCompare).CompareTo
						If CardTimeStart > other.CardTimeStart Then Return 1
						If CardTimeStart = other.CardTimeStart Then Return 0
						Return -1
					End Function

					''' <summary>
					''' Any funds in or a single game played counts. Funds out alone does not.
					''' </summary>
					Public ReadOnly Property HasFundsInOrGamesPlayed As Boolean
						Get
							If Cash_In + ElectronicFundsIn + TicketedFundsIn > 0 Then Return True
							If GamesPlayed > 0 Then Return True

							Return False
						End Get
					End Property

					Public Class BeforeStartFinder


						Private tms As TMSCompare
						Public Sub New(tms As TMSCompare)
							Me.tms = tms
						End Sub

						''' <summary>
						''' Runs only when PreviouscashableCalc exceeds 1000. The lower bound is the
						''' later of the previous session on the machine (cached or loaded) and the
						''' member's last session. For example, 09:00 and 09:45 give 09:45. It loads
						''' AMCs on the same EGM and Session_ID between that time and the current
						''' key.
						''' </summary>
						Public Sub FindandUpdatebeforeCardStart(amccurrent As AMC, site As Site, ByRef bshouldreload As Boolean)
							Dim prevcashcalc As Long = amccurrent.PreviouscashableCalc
							If prevcashcalc <= 1000 Then Exit Sub

							Dim oldtos As TMSCompare = tms._previousTMs
							If oldtos Is Nothing Then
								oldtos = TempMemSessDirectSv.Inst.GetLastTMSOnMachine(Of TMSCompare)(tms.EGM_ID, tms.PrimaryKey)
							End If

							Dim last As Date = #1/1/1900#
							If oldtos IsNot Nothing Then last = oldtos.LastdateifUpdated

							Dim othertms = TempMemSessDirectSv.Inst.GetLastTMSforMember(Of TMSCompare)(tms.MemberId, tms.PrimaryKey)
							If othertms IsNot Nothing Then
								Dim tm = othertms.LastdateifUpdated
								If tm > last Then last = tm
							End If



							Dim amcswtihdates = AACurrentMeterData.DB.GetBetweenatEgmWhereSessionid(Of AMCWith)(amccurrent.EGM_ID, amccurrent.Session_ID, last, amccurrent.PrimaryKey)

							Dim amcs As New List(Of AMC)
							If amcswtihdates.Count > 0 Then   'make sure amc is not before card start too far   We dont want to count this amc

								' If the earliest found AMC is more than 20 minutes before card
								' start, nothing is applied. With card in at 10:30, an AMC at
								' 10:09 aborts the run.
								If amcswtihdates.Values(0).UpdateTime < tms.CardTimeStart.AddMinutes(-20) Then
									SI.LogAlways("Found session starting 20 minutes before card in so we give up " & tms.ToString)
									Return
								End If

								For Each amc In amcswtihdates.Values
									tms.UpdateFromAMC(amc, site)
								Next
								' Tells the caller that meter data changed under it, so its lists
								' must be reloaded.
								bshouldreload = True


								SI.LogAlways("prevcashcalc " & prevcashcalc & " updated amc values before card start count " & amcswtihdates.Count & " on " & tms.ToString)
							End If


						End Sub
						''' <summary>
						''' Variant that bounds by the previous machine session's LastWGDUpdateTime
						''' only and takes every AMC on the EGM with no session, whatever its
						''' Session_ID. It folds in from the last AMC showing funds in after low
						''' cashable through to the end, and it never sets a reload flag.
						''' </summary>
						Public Sub FindandUpdatebeforeCardStart2(amccurrent As AMC, site As Site)


							Dim prevcashcalc As Long = amccurrent.PreviouscashableCalc
							If prevcashcalc <= 1000 Then Exit Sub

							Dim oldtos As TMSCompare = tms._previousTMs
							If oldtos Is Nothing Then
								oldtos = TempMemSessDirectSv.Inst.GetLastTMSOnMachine(Of TMSCompare)(tms.EGM_ID, tms.PrimaryKey)
							End If

							Dim last As Date = #1/1/1900#
							If oldtos IsNot Nothing Then last = oldtos.LastWGDUpdateTime

							Dim amcswtihdates = AACurrentMeterData.DB.GetBetweenatEgmWhereMsIdisZero(Of AMCWith)(amccurrent.EGM_ID, last, amccurrent.PrimaryKey)

							Dim amcs As New List(Of AMC)
							If amcswtihdates.Count > 0 Then   'make sure amc is not before card start too far   We dont want to count this amc

								Dim startpoint As Integer = -1
								For ii = 0 To amcswtihdates.Values.Count - 1
									Dim amc = amcswtihdates.Values(ii)

									' Neighbour links must exist before HasFundsinAfterLowcashable
									' reads prevamc.
									If ii > 0 Then amc.prevamc = amcswtihdates.Values(ii - 1)
									If ii < amcswtihdates.Values.Count - 1 Then amc.nextamc = amcswtihdates.Values(ii + 1)

									' Later matches overwrite earlier ones. If indexes 1 and 3 of
									' 5 qualify, folding starts at 3 and covers 3 and 4 (cc = 2).
									If amc.HasFundsinAfterLowcashable(site) Then startpoint = ii
								Next


								If startpoint > -1 Then
									Dim cc As Integer = 0
									For ii = startpoint To amcswtihdates.Values.Count - 1
										Dim amc = amcswtihdates.Values(ii)
										tms.UpdateFromAMC(amc, site)
										cc += 1
									Next

									SI.LogAlways("prevcashcalc " & prevcashcalc & " updated amc values before card start count " & cc & " on " & tms.ToString)
								End If

							End If


						End Sub
						Private Class AMCWith
							Inherits AMC
							Friend prevamc As AMC
							Friend nextamc As AMC
							Public Sub New()

							End Sub
							''' <summary>
							''' True when the previous AMC's cashable is 50 or less and this AMC
							''' could hold member-related funds in. The first AMC has no previous
							''' one, so it is false.
							''' </summary>
							Friend Function HasFundsinAfterLowcashable(site As Site) As Boolean
								If prevamc IsNot Nothing AndAlso prevamc.Cashable <= 50 Then
									If CouldhavefundsinMemberRelated(site) Then Return True
								End If

								Return False
							End Function
						End Class

					End Class

					Public Class TMSList
						''' <summary>
						''' Holds the AMCs of one EGM. The constructor adds one AMC, and EGM_ID
						''' reads the first entry.
						''' </summary>
						Public Class AMCList

							Private _lst As List(Of AMC)
							Public FailFirstFundInCount As Integer
							Public OverrideFundsInCheck As Boolean
							Public LowcashableOverride As Boolean

							Private _lholder As tmslistHolder
							Public ReadOnly Property EGM_ID As Integer
								Get
									Return _lst(0).EGM_ID
								End Get
							End Property
							Private site As Site
							Public Sub New(amc As AMC, eh As EGMHolder, lholder As tmslistHolder)
								_lst = New List(Of AMC)
								_lst.Add(amc)
								_lholder = lholder
								site = eh.Site_parent

							End Sub
							Public Overrides Function ToString() As String
								Return EGM_ID & " " & _lholder.ToString()
							End Function
							Public Sub AddAmc(amc As AMC)
								' Duplicates, as judged by AMC equality, are ignored.
								If Not _lst.Contains(amc) Then _lst.Add(amc)
							End Sub

							''' <summary>
							''' Scans only entries before amc in the list, so list order matters; an
							''' amc not in the list gives an empty result. It keeps unallocated AMCs
							''' with a lower key and time later than three minutes before card
							''' start. Collecting starts at the first one that could have
							''' member-related funds in and then takes every later qualifying entry.
							''' </summary>
							Public Function FindFirstFundsin(amc As AMC, site As Site, cardstart As Date) As List(Of AMC)
								Dim ii As Integer
								ii = _lst.IndexOf(amc)
								Dim amcc As AMC
								Dim amcbef As New List(Of AMC)
								For jj = 0 To ii - 1
									amcc = _lst(jj)
									If amcc.UpdateTime > cardstart.AddMinutes(-3) AndAlso amcc.MemberSession_ID = 0 AndAlso amcc.PrimaryKey < amc.PrimaryKey Then
										If amcc.CouldhavefundsinMemberRelated(site) Then
											amcbef.Add(amcc)
										Else
											If amcbef.Count > 0 Then amcbef.Add(amcc)
										End If
									End If 'amcs before is lower in list
								Next

								Return amcbef
							End Function

							''' <summary>
							''' The first two failures leave the override off. The third and every
							''' later failure turn it on.
							''' </summary>
							Public Sub IncFirstfundsinCheck(amc As AMC, tms As TMSCompare)
								FailFirstFundInCount += 1
								If FailFirstFundInCount > 2 Then
									OverrideFundsInCheck = True
									SI.LogInDebug("OverrideFundsInCheck " & tms.ToString() & " " & amc.ToString)

								Else
									OverrideFundsInCheck = False
								End If
							End Sub

							Public ReadOnly Property lst As List(Of AMC)
								Get
									Return _lst
								End Get
							End Property


							''' <summary>
							''' When either override is set, UpdateTMsFromList2 ends its pass at the
							''' first AMC that finds no session.
							''' </summary>
							Public ReadOnly Property RetryAll As Boolean
								Get
									If OverrideFundsInCheck Then Return True
									If LowcashableOverride Then Return True

									Return False

								End Get
							End Property
							''' <summary>
							''' The list is replaced only when the database returned rows. Otherwise
							''' the current entries stay.
							''' </summary>
							Private Sub Reload()
								Dim ids As New List(Of Long)
								For Each amc In _lst
									ids.Add(amc.PrimaryKey)
								Next
								If _lst.Count > 0 Then
									Dim dic = AACurrentMeterData.DB.GetReloadFromList(Of AMC)(ids)
									If dic.Count > 0 Then
										_lst.Clear()
										For Each amc In dic.Values
											_lst.Add(amc)
										Next

									End If
								End If
							End Sub
							''' <summary>
							''' Passes unallocated AMCs to the holder in list order and stops as
							''' soon as bshouldreload is set, leaving the rest for a later pass.
							''' </summary>
							Public Sub UpdateTMsFromList3(ByRef bshouldreload As Boolean)

								For Each amc In _lst
									If amc.MemberSession_ID = 0 Then
										_lholder.UpdateFromAMC(amc, site, bshouldreload)
										If bshouldreload Then Return
									End If
								Next
							End Sub

							''' <summary>
							''' Sorts both lists, then ends after the first unallocated AMC that
							''' Choosebest maps to a session, whether AddOneAMC2 returns true or
							''' false. Unmatched AMCs are skipped unless RetryAll is set.
							''' </summary>
							Public Sub UpdateTMsFromList2()
								_lst.Sort()
								_lholder.Sort()

								Dim lasttms As TMSCompare = Nothing
								For Each amc In _lst
									If amc.MemberSession_ID = 0 Then
										lasttms = _lholder.Choosebest(amc, site)
										If lasttms IsNot Nothing Then
											If lasttms.AddOneAMC2(amc, site, Me) Then Exit For
											Return

										End If
										If RetryAll Then Return
									End If
								Next

							End Sub
							''' <summary>
							''' Resets all three retry controls together so the next pass starts
							''' with no override.
							''' </summary>
							Public Sub ClearOverrides()
								FailFirstFundInCount = 0
								OverrideFundsInCheck = False
								LowcashableOverride = False

							End Sub

						End Class
					End Class

					''' <summary>
					''' The first member is 1, so 0 is not a defined stage.
					''' </summary>
					Friend Enum TimeStage
						MoreThanNinetySecsBefore = 1
						NinetySecsBefore
						AterStartOtherUnknown
						AterStartBeforeEndTime
						AfterCardOut
						AfterNextCardIn
					End Enum

				End Class

				Partial Public Class EbetCardCreator
					Public Sub New()


					End Sub

				End Class
			End Class
		End Class
	End Class

End Class
