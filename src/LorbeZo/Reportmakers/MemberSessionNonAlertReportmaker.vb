' Holds three report pieces built around member sessions. MemberTransReportMaker lists every
' watch-group transaction row of one member's sessions in the report period, and ties each row to
' its session object and its EGM. MemsessionBuilderBase gathers the sessions for IDs its subclass
' supplies and merges temporary and directory sessions into session objects with totals and the
' member; it then returns the watch-group rows linked to those objects.
' MemberSessionNonAlert_Reportmaker creates a MemSessNonAlertBuilder in its constructor from a
' session ID list, a date and an EGM dictionary, and returns that builder's Getdatasource result
' as its data.
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Linq
Imports System.Windows.Forms
Imports DevExpress.XtraReports.UI
Imports DevReports
Imports DevReports.CSVAttachments
Imports DevExpress.XtraReports.Parameters
Imports DevReportSettings
Imports PSDAL
Imports SQLLib
Imports NMPDAL
Imports NMPApp
Imports NMPApp.MemSess
Imports CR
Imports CR.Emails.EmailCreator

Namespace Reportmakers

Public Class MemberTransReportMaker
	Inherits ReportmakerGrid(Of rptMemAllTrans, ReportObjects.MemberSessions.WGDMS)
	Protected _dict As New Dictionary(Of Integer, DAL.OBJ.EGM)
	Private _MemsessionBuilder As MemSessNonAlertBuilder, _tmd As DAL.OBJ.TempMemberBP
	''' <summary>
	''' dict may be Nothing as long as Init runs before Getdatasource1, because Init loads the full
	''' EGM dictionary in that case.
	''' </summary>
	Public Sub New(tmd As DAL.OBJ.TempMemberBP, dict As Dictionary(Of Integer, DAL.OBJ.EGM))
		MyBase.New()
		_dict = dict
		_tmd = tmd
	End Sub

	Protected Overrides Function GetNewtablecolbuilder() As DevReports.Columns.TableColumnBuilder
		Return New DevReports.Columns.TableColumnBuilder(Me)
	End Function


	Public Overrides Function GetCSVAttachmentCreator() As IAttachmentCreator
		Return New TableColbuilderCSAtachCreator(Me, _tcb)
	End Function

	Public Overrides ReadOnly Property Getheader As String
		Get
			Return MyBase.Getheader

		End Get
	End Property


	''' <summary>
	''' When no EGM dictionary was supplied, this loads all EGMs keyed by primary key, passing the
	''' machine group and site parent properties to the service. It also sets WGDMS.DailyStartTimets
	''' from the site's opening time of day. That is a Shared value, so it applies to every WGDMS
	''' instance, not only this report's.
	''' </summary>
	Public Overrides Sub Init()
		If _dict Is Nothing Then
			_dict = DirectCast(DAL.Serv.EGMSv.Inst, SQLLib.Serv.SQLService(Of DAL.OBJ.EGM)).GetAllDictPK(DAL.OBJ.EGM.Prop.MachineGroup_Parent, DAL.OBJ.MachineGroup.Prop.Site_Parent)
		End If
		ReportObjects.MemberSessions.WGDMS.DailyStartTimets = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig.OpeningTimeofDay
	End Sub

	Public Overrides ReadOnly Property EmailSubject As String
		Get
			Return "PlayerTrax Report " & GetReportnameNoDates()
		End Get
	End Property

	''' <summary>
	''' Follows the same 1/1/1900 rule as the summary file name. "AllTransactions_" is followed by
	''' the last-and-initial name and the start date, or by the full name when there is no start
	''' date.
	''' </summary>
	Public Overrides Function getFileNameNoExtension() As String
		If ReportStartDate <> #1/1/1900# Then

			Return "AllTransactions_" & _tmd.Member_Name.GetLastandInitial.Replace(" ", "_") & "_" & DateFMT.GetFiledateTimeFull(ReportStartDate)

		Else
			Return "AllTransactions_" & _tmd.Member_Name.Replace(" ", "_")
		End If
	End Function

	Public Overrides Sub SetDateTimeandOtherDetails(ByVal rpt As rptMemAllTrans)
		rpt.XrlMemberName.Text = _tmd.Member_Name
		rpt.xrldatetime.Text = ReportPeriods.GetFullDatesToString()
	End Sub


	Protected Overrides Function GetNewRptInfo() As DevReports.IReportInfo(Of rptMemAllTrans)
		Return New rptMemAllTrans.ReportInfo

	End Function

	''' <summary>
	''' Works in three passes. First it loads the member's sessions in the period, collects their
	''' IDs, sets each session's EGM and wraps each one in an MSObject keyed by session ID;
	''' Dictionary.Add throws if the same session ID comes back twice. Next it fetches the
	''' watch-group rows for those IDs over the same dates, matching on the MemberSession_ID column.
	''' Finally it links each row to its session object and gives it an EGM.
	''' </summary>
	Public Overrides Function Getdatasource1() As Object
		Dim rd As MivaLio.DateTimes.ReportDates = ReportPeriods

		Dim dict As New Dictionary(Of Long, ReportObjects.MemberSessions.MSObject)
		Dim lst As List(Of DebugViews.PresMemberSession) = DAL.Serv.TempMemSessDirectSv.Inst.GetBetweenDates(Of DebugViews.PresMemberSession)(rd.ReportStartDate, rd.ReportEndDate, _tmd, -1)
		Dim msessionids As New List(Of Long)
		For Each ms As DebugViews.PresMemberSession In lst
			msessionids.Add(ms.MemberSession_ID)
			If _dict.ContainsKey(ms.EGM_ID) Then
				ms.EGM_Parent = _dict(ms.EGM_ID)
			End If
			dict.Add(ms.MemberSession_ID, New ReportObjects.MemberSessions.MSObject(ms))
		Next

		Dim lstret As List(Of ReportObjects.WGD) = LorbeZo.WgdAllGetter.Inst.GetAllfromSessions(Of ReportObjects.MemberSessions.WGDMS, ReportObjects.WGDAmdMS)(msessionids, rd.ReportStartDate, rd.ReportEndDate, "MemberSession_ID")
		' A row whose session ID is not in the local dictionary is left without an MSObject link.
		For Each wd As ReportObjects.MemberSessions.WGDMS In lstret
			If dict.ContainsKey(wd.MemberSession_ID) Then
				wd.MSObject = dict(wd.MemberSession_ID)
			End If
		Next

		' Each row's EGM is looked up from the row's own EGM_ID, separately from its session's
		' EGM.
		For Each wg As ReportObjects.WGD In lstret
			If _dict.ContainsKey(wg.EGM_ID) Then
				wg.EGM_Parent = _dict(wg.EGM_ID)
			End If
		Next

		Return lstret
	End Function

	Public Overrides Function Getdatasource2() As Object

	End Function

	Protected Overrides Function GetReportnameNoDates() As String
		Return "Member Sessions All Transactions"
	End Function


	''' <summary>
	''' Only AverageBet has a custom summary in this report; every other field gets Nothing.
	''' </summary>
	Public Overrides Function Getcustomsum(fieldname As String, sumruntype As DevExpress.XtraReports.UI.SummaryRunning, level As Integer) As DevReports.Columns.TableColumnBuilder.CustomsumMakerBase
		If fieldname = "AverageBet" Then
			Return New CustomSums.AverageBetCustom(RPT)
		Else
			Return Nothing
		End If
	End Function

End Class

''' <summary>
''' Subclasses supply the session IDs through GetSesssionPKs and the lookup date through getdate.
''' Getdatasource calls both overrides, so both must be ready before it runs.
''' </summary>
Public MustInherit Class MemsessionBuilderBase

	Private _dict As New Dictionary(Of Long, DAL.OBJ.MemberSessionsDir)
	Private _egmdict As NMPApp.PlaySafe.IEgmdict
	''' <summary>
	''' Holds the session objects keyed by session ID. Getdatasource clears and refills it on each
	''' call, so it holds only the sessions from the latest call.
	''' </summary>
	Private _dictmso As New Dictionary(Of Long, LorbeZo.ReportObjects.MemberSessions.MSObject)
	Protected MustOverride Function GetSesssionPKs() As List(Of Long)
	Protected MustOverride Function getdate() As Date
	Public Sub New(egmdict As NMPApp.PlaySafe.IEgmdict)
		_egmdict = egmdict
	End Sub
	''' <summary>
	''' Returns the temporary sessions for the subclass's IDs, followed by the directory sessions.
	''' The highest temporary session ID found is passed with the ID list to the directory query; it
	''' is 0 when there are no temporary sessions.
	''' </summary>
	Private Function Getmembersesssions() As List(Of NMPApp.MemSess.IMemberSessionEx)
		Dim msessionids As List(Of Long) = Me.GetSesssionPKs
		Dim retlst As New List(Of IMemberSessionEx)
		Dim lstsesuor As List(Of DAL.OBJ.TempMemberSession) = DAL.Serv.TempMemberSessionSv.Inst.ZGetfromPKs(msessionids)
		Dim maxmsessid As Long
		For Each uor As DAL.OBJ.TempMemberSession In lstsesuor
			maxmsessid = Math.Max(maxmsessid, uor.MemberSession_ID)
			retlst.Add(uor)
		Next

		Dim lstsesdir As List(Of DAL.OBJ.MemberSessionsDir) = DAL.Serv.MemberSessionsDirSv.Inst.ZGetFromSessionIdList(msessionids, maxmsessid)
		For Each MSD As DAL.OBJ.MemberSessionsDir In lstsesdir
			retlst.Add(MSD)
		Next
		Return retlst
	End Function

	''' <summary>
	''' Temporary sessions are added first. Directory sessions are added only for IDs not already
	''' present, so a session found in both sources is taken from the temporary one.
	''' </summary>
	Public Function Getdatasource() As List(Of ReportObjects.MemberSessions.WGDMS)
		_dictmso.Clear()
		Dim msessionids As List(Of Long) = Me.GetSesssionPKs
		Dim lstsesuor As List(Of DAL.OBJ.TempMemberSession) = DAL.Serv.TempMemberSessionSv.Inst.ZGetfromPKs(msessionids)
		Dim maxmsessid As Long
		For Each uor As DAL.OBJ.TempMemberSession In lstsesuor
			maxmsessid = Math.Max(maxmsessid, uor.MemberSession_ID)

		Next
		Dim lstsesdir As List(Of DAL.OBJ.MemberSessionsDir) = DAL.Serv.MemberSessionsDirSv.Inst.ZGetFromSessionIdList(msessionids, maxmsessid)
		For Each uor As DAL.OBJ.TempMemberSession In lstsesuor
			If _dictmso.ContainsKey(uor.MemberSession_ID) = False Then
				_dictmso.Add(uor.MemberSession_ID, New ReportObjects.MemberSessions.MSObject(uor))
			End If
		Next


		For Each uor As DAL.OBJ.MemberSessionsDir In DAL.Serv.MemberSessionsDirSv.Inst.ZGetfromPKs(msessionids)
			If _dictmso.ContainsKey(uor.MemberSession_ID) = False Then
				_dictmso.Add(uor.MemberSession_ID, New ReportObjects.MemberSessions.MSObject(uor))
			End If
		Next

		' Session totals are set across all the session objects before the member and the rows are
		' attached.
		ReportObjects.MemberSessions.MSObject.SetSessionTotals(_dictmso)


		' With no sessions, the method returns an empty list without querying any rows. With two
		' or more, the last object in the dictionary's enumeration order is flagged IsLastOfMulti;
		' a single session gets no flag.
		If _dictmso.Count > 0 Then
			If _dictmso.Count > 1 Then
				_dictmso.Values.Last.IsLastOfMulti = True
			End If

			' The member is looked up once, from the first session object's TempMember_ID, and
			' that same Member is assigned to every session object.
			Dim tmid As Long = _dictmso.Values(0).TempMember_ID
			Dim member As DAL.OBJ.Member = DAL.Serv.MemberSv.Inst.GetFromPk(tmid)
			For Each t_r As ReportObjects.MemberSessions.MSObject In _dictmso.Values
				t_r.Member = member
			Next
		Else
			Return New List(Of ReportObjects.MemberSessions.WGDMS)
		End If

		' Rows are fetched for all the requested IDs using the subclass's date. Only rows whose
		' session is in _dictmso are kept, linked to that session and given their EGM from
		' _egmdict. Net totals are then computed over the kept rows only.
		Dim lst As List(Of ReportObjects.MemberSessions.WGDMS) = LorbeZo.TempMainArchived.AllWatchGroupData.Inst.GetFromMembersesssionlist(Of ReportObjects.MemberSessions.WGDMS)(msessionids, getdate())
		Dim retlst As New List(Of ReportObjects.MemberSessions.WGDMS)


		For Each wgdms As ReportObjects.MemberSessions.WGDMS In lst
			If _dictmso.ContainsKey(wgdms.MemberSession_ID) Then
				wgdms.MSObject = _dictmso(wgdms.MemberSession_ID)
				wgdms.EGM_Parent = _egmdict.GetEgm(wgdms.EGM_ID)
				retlst.Add(wgdms)
			End If
		Next
		ReportObjects.WGD.SetNetTotals(retlst)
		Return retlst
	End Function

End Class

Public Class MemberSessionNonAlert_Reportmaker
	Inherits DevReports.ReportMaker(Of rptMemberSessions)
	Protected _egmdict As NMPApp.PlaySafe.IEgmdict

	Private _MemsessionBuilder As MemSessNonAlertBuilder
	''' <summary>
	''' The builder receives egmdict here. Init later sets only this class's own _egmdict field, not
	''' the builder's.
	''' </summary>
	Public Sub New(lst As List(Of Long), dt As DateTime, egmdict As NMPApp.PlaySafe.IEgmdict)
		MyBase.New()
		_egmdict = egmdict
		_MemsessionBuilder = New MemSessNonAlertBuilder(lst, dt, egmdict)
	End Sub

	Public Overrides ReadOnly Property Getheader As String
		Get
			Return MyBase.Getheader

		End Get
	End Property

	Public Overrides Sub Init()
		If _egmdict Is Nothing Then
			Egmdict.Inst.Init()
			_egmdict = Egmdict.Inst
		End If
	End Sub

	Public Overrides ReadOnly Property EmailSubject As String
		Get
			Return "PlayTrax Report " & GetReportnameNoDates()
		End Get
	End Property

	Protected Overrides ReadOnly Property GetColumnsdataType As Type
		Get
			Return GetType(ReportObjects.MemberSessions.WGDMS)
		End Get
	End Property


	Public Overrides Function getFileNameNoExtension() As String
		If ReportStartDate <> #1/1/1900# Then
			Return "Member Sessions_" & CR.DateFMT.GetFiledateTimeFull(ReportStartDate)
		Else

			Return "Member Sessions"
		End If
	End Function

	Public Overrides Sub SetDateTimeandOtherDetails(rpt As rptMemberSessions)

	End Sub

	Public Overrides Function GetCSVAttachmentCreator() As CR.Emails.EmailCreator.IAttachmentCreator
		Dim obj = _rptInfo.Datasource1
		Dim attch As CR.Emails.EmailCreator.IAttachmentCreator
		Return attch
	End Function

	Protected Overrides Function GetNewRptInfo() As DevReports.IReportInfo(Of rptMemberSessions)
		Return New rptMemberSessions.ReportInfo
	End Function

	''' <summary>
	''' The rows come straight from the builder, which clears and rebuilds its session objects on
	''' each call.
	''' </summary>
	Public Overrides Function Getdatasource1() As Object

		Return _MemsessionBuilder.Getdatasource
	End Function

	Public Overrides Function Getdatasource2() As Object

	End Function

	Protected Overrides Function GetReportnameNoDates() As String

	End Function

End Class

End Namespace
