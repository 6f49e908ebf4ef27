' Builds a member summary report over the sessions in the report period. It produces one row per
' member, or one row per member and machine type when the saved report definition (_ri) asks for a
' machine-type breakdown. The definition also supplies the column set, the report name and the
' file name; with no definition, defaults are used. A nested table column builder swaps in a
' column holder for the TimeatMachine field. That holder stores, shows and filters time at machine
' as milliseconds, and it converts a user's time filter value into milliseconds.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Windows.Forms
Imports DevExpress.XtraReports.UI
Imports DevReports
Imports DevReports.Columns
Imports DevReports.CSVAttachments
Imports DevExpress.XtraReports.Parameters
Imports DevReportSettings
Imports PSDAL
Imports SQLLib
Imports NMPDAL
Imports NMPApp
Imports CR
Imports DevReports.Columns.TableColumnBuilder

Namespace Reportmakers

Public Class MemberSummaryReportmaker
	Inherits LorbeZo.BaseReports.DevReportbaseGrid(Of rptMemberSummary, DebugViews.ReportMemSessSum)

	Private _MemsessionBuilder As MemSessNonAlertBuilder

	Protected Overrides Function GetNewtablecolbuilder() As DevReports.Columns.TableColumnBuilder
		Return New tcb(Me)
	End Function

	Public Sub New(ri As DAL.OBJ.EReport, dict As Egmdict)
		MyBase.New(ri, dict)
	End Sub

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' With no saved report definition, no columns are set here. Otherwise the definition's column
	''' rows are loaded and passed to the base.
	''' </summary>
	Public Overrides Sub BuidColsFromRi()
		If _ri Is Nothing Then
			Exit Sub
		End If

		Dim m_lstCols As List(Of DAL.OBJ.ERIColumn) = DAL.Serv.ERIColumnSv.Inst.GetFromRI(Of DAL.OBJ.ERIColumn)(_ri, False)
		MyBase.SetColumns(m_lstCols)
	End Sub

	Public Overrides Function GetCSVAttachmentCreator() As CR.Emails.EmailCreator.IAttachmentCreator
		Return New TableColbuilderCSAtachCreator(Me, _tcb)
	End Function

	Public Overrides ReadOnly Property Getheader As String
		Get
			Return MyBase.Getheader

		End Get
	End Property


	''' <summary>
	''' Getdatasource1 calls _egmdict.GetEgm for every session, so Init makes sure a dictionary
	''' exists. When none was given, the shared instance is initialized and used; a given one is
	''' initialized only if it needs it.
	''' </summary>
	Public Overrides Sub Init()
		If _egmdict Is Nothing Then
			Egmdict.Inst.Init()
			_egmdict = Egmdict.Inst
		Else
			_egmdict.InitifRequired()
		End If
	End Sub

	Public Overrides ReadOnly Property EmailSubject As String
		Get
			Return "PlayerTrax Report " & GetReportnameNoDates()
		End Get
	End Property


	Protected Overrides ReadOnly Property GetColumnsdataType As Type
		Get
			Return GetType(DebugViews.ReportMemSessSum)
		End Get
	End Property

	''' <summary>
	''' Example: a definition named "Weekly VIP" with a start date gives "Weekly_VIP_" followed by
	''' the formatted start date. With no definition or an empty name the base is "Member_Summary".
	''' A 1/1/1900 start date adds no date part.
	''' </summary>
	Public Overrides Function getFileNameNoExtension() As String
		Dim str As String = ""
		If _ri IsNot Nothing Then
			str = _ri.Name.Replace(" ", "_")
		End If
		If str = "" Then
			str = str & "Member_Summary"
		End If
		If ReportStartDate <> #1/1/1900# Then
			str = str & "_" & DateFMT.GetFiledateTimeFull(ReportStartDate)
		End If
		Return str
	End Function

	Public Overrides Sub SetDateTimeandOtherDetails(ByVal rpt As rptMemberSummary)
		rpt.xrlReportname.Text = GetReportnameNoDates()

		rpt.xrlfilter.Text = FilterDisplayForuser
		rpt.xrldatetime.Text = ReportPeriods.GetFullDatesToString
	End Sub


	Protected Overrides Function GetNewRptInfo() As DevReports.IReportInfo(Of rptMemberSummary)
		Return New rptMemberSummary.ReportInfo
	End Function

	''' <summary>
	''' Each session gets its EGM from _egmdict and is then folded into a ReportMemSessSum. The
	''' first session for a key creates the summary, and later sessions with that key are added
	''' through AddTms. The key is TempMember_ID, plus the session's MachineType when the
	''' definition's BreakDownByMachineType is set; with no definition there is no breakdown. Unlike
	''' the per-member makers, this passes Nothing as the member argument.
	''' </summary>
	Public Overrides Function Getdatasource1() As Object
		Dim bBreakByMachTypes As Boolean
		If _ri IsNot Nothing Then
			bBreakByMachTypes = _ri.BreakDownByMachineType
		End If

		Dim rd As MivaLio.DateTimes.ReportDates = ReportPeriods
		Dim lst As List(Of DebugViews.PresMemberSession) = DAL.Serv.TempMemSessDirectSv.Inst.GetBetweenDates(Of DebugViews.PresMemberSession)(rd.ReportStartDate, rd.ReportEndDate, Nothing, -1)
		If bBreakByMachTypes = True Then
			Dim dict As New CR.Dicts.TwokeyDictionary(Of Long, NMPApp.MachineTypes, DebugViews.ReportMemSessSum)
			Dim repsesssumm As DebugViews.ReportMemSessSum = Nothing
			For Each MS As DebugViews.PresMemberSession In lst
				MS.EGM_Parent = DirectCast(_egmdict.GetEgm(MS.EGM_ID), DAL.OBJ.EGM)
				Dim tmID As Long = MS.TempMember_ID

				If dict.TryGetValue(tmID, MS.MachineType, repsesssumm) = False Then
					dict.AddItem(tmID, MS.MachineType, New DebugViews.ReportMemSessSum(MS))
				Else
					repsesssumm.AddTms(MS)
				End If
			Next
			' The breakdown path returns the two-key dictionary's Values as they are, while the
			' other path returns a List.
			Return dict.Values
		End If

		Dim dict1 As New Dictionary(Of Long, DebugViews.ReportMemSessSum)
		Dim repsesssumm1 As DebugViews.ReportMemSessSum = Nothing
		For Each MS As DebugViews.PresMemberSession In lst
			MS.EGM_Parent = DirectCast(_egmdict.GetEgm(MS.EGM_ID), DAL.OBJ.EGM)
			Dim tmID As Long = MS.TempMember_ID

			If dict1.TryGetValue(tmID, repsesssumm1) = False Then
				dict1.Add(tmID, New DebugViews.ReportMemSessSum(MS))
			Else
				repsesssumm1.AddTms(MS)
			End If
		Next
		Return dict1.Values.ToList
	End Function

	Public Overrides Function Getdatasource2() As Object

	End Function

	''' <summary>
	''' Example: a definition named "Weekly VIP" gives "Member Summary-Weekly VIP", while no
	''' definition or an empty name gives "Member Summary".
	''' </summary>
	Protected Overrides Function GetReportnameNoDates() As String
		Dim str As String = "Member Summary"
		If _ri IsNot Nothing Then
			If _ri.Name <> "" Then
				str = str & "-" & _ri.Name
			End If
		End If
		Return str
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


	''' <summary>
	''' Only GetnewcolHolder changes behaviour here; the other overrides pass straight through to
	''' the base builder.
	''' </summary>
	Private Class tcb
		Inherits TableColumnBuilder
		Public Sub New(parent As DevReports.IReportmaker)
			MyBase.New(parent)
		End Sub

		Public Overrides Function GetfilterforDataView() As String
			Return MyBase.GetfilterforDataView()
		End Function

		Protected Overrides Function GetnewcolHolder(Of t As IColumn)(col As t) As TableColumnBuilder.ColHolder
			If col.FieldName = "TimeatMachine" Then
				Return New TAtMachineColholder(col, Me)
			End If

			Return MyBase.GetnewcolHolder(col)
		End Function

		Protected Overrides Function CreateNewFilter(stra As String) As TableColumnBuilder.sFilter
			Return MyBase.CreateNewFilter(stra)
		End Function

		Protected Overrides Function GetFilterableColumns() As List(Of TableColumnBuilder.ColHolder)
			Return MyBase.GetFilterableColumns()

		End Function
	End Class

	''' <summary>
	''' The column is typed as Double and bound to the TAMMillisecs property. Values are therefore
	''' read and written as milliseconds, and filters are redirected to that property.
	''' </summary>
	Private Class TAtMachineColholder
		Inherits ColHolder
		Public Sub New(col As IColumn, parent As TableColumnBuilder)
			MyBase.New(col, parent)
		End Sub
		Public Overrides ReadOnly Property PropertyType As Type
			Get
				Return GetType(Double)
			End Get
		End Property

		Public Overrides ReadOnly Property TablePropName As String
			Get
				Return "TAMMillisecs"
			End Get
		End Property

		''' <summary>
		''' Objects that are not ReportMemSessSum are ignored. CDbl throws if val cannot be
		''' converted to a number.
		''' </summary>
		Public Overrides Sub setvalue(obj As Object, val As Object)
			Dim rep As DebugViews.ReportMemSessSum = TryCast(obj, DebugViews.ReportMemSessSum)
			If rep IsNot Nothing Then
				rep.TAMMillisecs = CDbl(val)
			End If
		End Sub

		''' <summary>
		''' Each filter set on this column is wrapped in tmfilter, so its column name and value are
		''' translated into milliseconds.
		''' </summary>
		Public Overrides Sub SetNewFilter(sf As TableColumnBuilder.sFilter)
			Dim tmf As New tmfilter(sf)
			MyBase.SetNewFilter(tmf)
		End Sub
		Public Overrides Function GetTableValue(obj As Object) As Object
			Dim rep As DebugViews.ReportMemSessSum = TryCast(obj, DebugViews.ReportMemSessSum)
			If rep IsNot Nothing Then
				Return rep.TAMMillisecs
			End If
			Return Nothing
		End Function
		Public Class tmfilter
			Inherits TableColumnBuilder.sFilter
			Public Sub New(sf As TableColumnBuilder.sFilter)
				MyBase.New(sf.Filterstr)
			End Sub

			''' <summary>
			''' For user display the normal column name is kept, while the data view filter runs
			''' against TAMMillisecs.
			''' </summary>
			Public Overrides Function FilColname(Optional bforuserdisplay As Boolean = False) As String
				If bforuserdisplay Then
					Return MyBase.FilColname(bforuserdisplay)
				End If
				Return "TAMMillisecs"
			End Function

			''' <summary>
			''' The text that FindBetween takes between '#' characters is split on colons. In the
			''' first part, the whole number is days and the decimals times 100 are hours, so "1.5"
			''' means 1 day and 50 hours. The later parts are minutes, seconds and milliseconds, and
			''' non-numeric parts are skipped. Example: "#0.05:15:20#" gives 5 hours, 15 minutes and
			''' 20 seconds, which returns "18920000". For display, the original text is returned
			''' unchanged.
			''' </summary>
			Public Overrides Function FilValue(Optional bforuserdisplay As Boolean = False) As String
				If bforuserdisplay Then
					Return _sValue
				End If
				Dim lst As String() = _sValue.FindBetween("#"c, "#"c, False).Split(":"c)
				Dim ts As TimeSpan = New TimeSpan
				' CInt rounds the scaled fraction, which absorbs floating error such as 0.05 × 100
				' not coming out as exactly 5.
				If lst.Count > 0 AndAlso IsNumeric(lst(0)) Then
					Dim d As Double = CDbl(lst(0))
					Dim h As Integer = CInt(Math.Floor(d))
					d = (d - h) * 100
					ts = New TimeSpan(h, CInt(d), 0, 0)
				End If
				If lst.Count > 1 AndAlso IsNumeric(lst(1)) Then
					Dim m As Integer = CInt(lst(1))
					' Each later part rebuilds the TimeSpan from the earlier parts' normalized
					' fields, so hours above 23 from the first part have already rolled over into
					' Days.
					ts = New TimeSpan(ts.Days, ts.Hours, m, 0)
				End If
				If lst.Count > 2 AndAlso IsNumeric(lst(2)) Then
					Dim m As Integer = CInt(lst(2))
					ts = New TimeSpan(ts.Days, ts.Hours, ts.Minutes, m)
				End If
				If lst.Count > 3 AndAlso IsNumeric(lst(3)) Then
					Dim m As Integer = CInt(lst(3))
					ts = New TimeSpan(ts.Days, ts.Hours, ts.Minutes, ts.Seconds, m)
				End If
				Return CStr(ts.TotalMilliseconds)
			End Function
		End Class
	End Class

End Class
End Namespace
