' Builds a per-member session summary report for the report period. Getdatasource1 reads the
' member's sessions between the period's start and end dates, attaches each session's EGM from a
' dictionary the caller supplies, and hands the list to the grid base as its rows. The column
' builder and the CSV attachment creator both work from the base's table column builder (_tcb).
' Custom summaries are supplied for the time-at-machine and average-bet columns.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports DevExpress.XtraReports.UI
Imports DevReports
Imports DevReports.CSVAttachments
Imports DevExpress.XtraReports.Parameters
Imports DevReportSettings
Imports PSDAL
Imports SQLLib
Imports DevReports.Columns
Imports CR

Namespace Reportmakers

Public Class MemberSesionsPeriodRMaker
	Inherits ReportmakerGrid(Of rptMemberSessionSummary, DebugViews.PresMemberSession)
	Protected _dict As New Dictionary(Of Integer, DAL.OBJ.EGM)
	Private _MemsessionBuilder As MemSessNonAlertBuilder
	Private _tmd As DAL.OBJ.TempMemberBP
	''' <summary>
	''' Both arguments are stored as given. dict replaces the empty dictionary from the field
	''' initializer. tmd is the member whose sessions Getdatasource1 loads and whose name titles the
	''' report and the file.
	''' </summary>
	Public Sub New(tmd As DAL.OBJ.TempMemberBP, dict As Dictionary(Of Integer, DAL.OBJ.EGM))
		MyBase.New()
		_dict = dict
		_tmd = tmd
	End Sub


	Protected Overrides Function GetNewtablecolbuilder() As DevReports.Columns.TableColumnBuilder
		Return New DevReports.Columns.TableColumnBuilder(Me)
	End Function


	Public Overrides Function GetCSVAttachmentCreator() As CR.Emails.EmailCreator.IAttachmentCreator
		Return New TableColbuilderCSAtachCreator(Me, _tcb)
	End Function

	Public Overrides ReadOnly Property Getheader As String
		Get
			Return MyBase.Getheader

		End Get
	End Property


	Public Overrides Sub Init()
	End Sub

	Public Overrides ReadOnly Property EmailSubject As String
		Get
			Return "PlayerTrax Report " & GetReportnameNoDates()
		End Get
	End Property


	Protected Overrides ReadOnly Property GetColumnsdataType As Type
		Get
			Return GetType(DebugViews.PresMemberSession)
		End Get
	End Property


	''' <summary>
	''' A ReportStartDate of 1/1/1900 is handled as having no start date, so the name is only the
	''' prefix and the full member name. Otherwise the last-and-initial form of the name is used,
	''' followed by the formatted start date. Spaces in the name part become underscores.
	''' </summary>
	Public Overrides Function getFileNameNoExtension() As String
		If ReportStartDate <> #1/1/1900# Then
			Return "Summary_" & _tmd.Member_Name.GetLastandInitial.Replace(" ", "_") & "_" & DateFMT.GetFiledateTimeFull(ReportStartDate)
		Else

			Return "Summary_" & _tmd.Member_Name.Replace(" ", "_")
		End If
	End Function
	Public Overrides Sub SetDateTimeandOtherDetails(ByVal rpt As rptMemberSessionSummary)
		rpt.XrlMemberName.Text = _tmd.Member_Name
		rpt.xrldatetime.Text = ReportPeriods.GetFullDatesToString()
	End Sub


	Protected Overrides Function GetNewRptInfo() As DevReports.IReportInfo(Of rptMemberSessionSummary)
		Return New rptMemberSessionSummary.ReportInfo
	End Function

	''' <summary>
	''' A session whose EGM_ID has no entry in _dict keeps the EGM_Parent it was loaded with. Any
	''' other session's EGM_Parent is replaced from the dictionary.
	''' </summary>
	Public Overrides Function Getdatasource1() As Object
		Dim rd As MivaLio.DateTimes.ReportDates = ReportPeriods
		Dim lst As List(Of DebugViews.PresMemberSession) = DAL.Serv.TempMemSessDirectSv.Inst.GetBetweenDates(Of DebugViews.PresMemberSession)(rd.ReportStartDate, rd.ReportEndDate, _tmd, -1)
		For Each MS As DebugViews.PresMemberSession In lst
			If _dict.ContainsKey(MS.EGM_ID) Then
				MS.EGM_Parent = _dict(MS.EGM_ID)
			End If
		Next

		Return lst
	End Function

	Public Overrides Function Getdatasource2() As Object

	End Function

	Protected Overrides Function GetReportnameNoDates() As String
		Return "Member Session Sumary"
	End Function

	''' <summary>
	''' Only TimeAtMachineString and AverageBet get custom summary makers. For any other field name
	''' the function ends without a Return, so it gives Nothing.
	''' </summary>
	Public Overrides Function Getcustomsum(fieldname As String, sumruntype As DevExpress.XtraReports.UI.SummaryRunning, level As Integer) As DevReports.Columns.TableColumnBuilder.CustomsumMakerBase
		If fieldname = "TimeAtMachineString" Then
			Return New CustomSums.TstimatmachineCustom(RPT)
		ElseIf fieldname = "AverageBet" Then
			Return New CustomSums.AverageBetCustom(RPT)
		End If
	End Function

End Class
End Namespace
