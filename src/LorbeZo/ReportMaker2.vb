' Builds a DevExpress report from abstract data hooks and hands it out as an attachment or as CSV.
' BuildReport drives the sequence: it disposes any earlier report, asks the subclass for a fresh
' report-info holder and report, runs one-time initialisation, applies the filter, then binds the
' main, second and subreport data sources and fills the header labels. GetReportattachmentCreator
' builds lazily, so the report exists only after a build and is released again by ClearAttachments
' or Dispose. Subclasses supply the data, file name and report info, and the Overridable After...
' hooks let them react once data is bound.
Imports CR.Intls.InternationalSettings
Imports CR.Utils.IO.Files
Imports DevExpress.DataAccess.ObjectBinding
Imports DevExpress.XtraReports.UI
Imports NMP.Reports
Imports NMPApp
Imports PSApp
Imports NMPDAL
Imports CR.Emails.EmailCreator
Imports System.IO

Public MustInherit Class ReportMaker2 : Inherits ReportMakerBase : Implements IDisposable, IReportMakerBasewithInit
''' <summary>
''' Holds the current report and its header controls; it is Nothing until BuildReport runs and again
''' after ClearAttachments, and the members that read Rpt from it expect it to be set.
''' </summary>
Protected _rptInfo As IReportInfoData
''' <summary>
''' Set by Init or SetInitialised so BuildParentDictsandOtherInit runs once per instance rather than
''' on every build.
''' </summary>
Protected _wasIitialised As Boolean
Protected _Filter As String = ""

Protected MustOverride Function GetNewRptInfo() As IReportInfoData

Public Function BuildandGetMemoryStream() As System.IO.MemoryStream
    ' Goes through GetReportattachmentCreator, so the report is built first if needed; the creator
    ' must be a ReportAttachmentCreator or the TryCast yields Nothing.
    Return TryCast(Me.GetReportattachmentCreator(), ReportMakerBase.ReportAttachmentCreator).GetMemoryStream()
End Function

Public Overridable Function GetCSVdata() As CsvInfo
    ' Underscores are dropped from the report file name, so "Daily_Sales" becomes "DailySales";
    ' ReportPeriods is read here for the end date.
    Return New CsvInfo With {.Filedate = ReportPeriods.ReportEndDate, .Fileshortname = ReportFilename.Replace("_", "")}
End Function

Protected Overridable Function GetNewCSVAttachmentCreator(ByVal info As CsvInfo) As CSVAttachmentCreator
    Return New CSVAttachmentCreator(info)
End Function

Public MustOverride Function Getdatasource() As System.Collections.IList Implements IReportMakerBasewithInit.Getdatasource

Public Overrides Function GetCSVAttachmentCreator() As IAttachmentCreator
    Dim i = GetCSVdata()
    ' An override of GetCSVdata can return Nothing to mean the report has no CSV form, and callers
    ' then get Nothing instead of a creator.
    If i IsNot Nothing Then
        Return GetNewCSVAttachmentCreator(i)
    Else
        Return Nothing
    End If

End Function

Public ReadOnly Property GetReportasObject() As Object
    Get
        Return _rptInfo.Rpt
    End Get
End Property

Protected Function GetBounddata1fromReport() As Object
    Return _rptInfo.GetBounddata1fromReport
End Function

Public Overrides Sub ClearAttachments() Implements IReportMakerBasewithInit.ClearAttachments
    If _rptInfo IsNot Nothing Then
        ' The report is disposed and the holder dropped so the next GetReportattachmentCreator or
        ' BuildReport creates a fresh one.
        _rptInfo.Rpt.Dispose()
        _rptInfo = Nothing
    End If

End Sub

''' <summary>
''' Marks the instance as initialised without running BuildParentDictsandOtherInit, so later builds
''' skip Init.
''' </summary>
Public Sub SetInitialised()
    _wasIitialised = True
End Sub

Public Overridable Sub Init() Implements IReportMakerBasewithInit.Init
    BuildParentDictsandOtherInit()
    _wasIitialised = True
End Sub

Public MustOverride Sub BuildParentDictsandOtherInit()

Public MustOverride ReadOnly Property ReportFilename() As String

Public Overridable Function GetDatasource2() As Object
    Return Nothing
End Function

Public Overrides ReadOnly Property Rpt() As DevExpress.XtraReports.UI.XtraReport
    Get
        Return _rptInfo.Rpt
    End Get
End Property

Public Overridable Property Filter() As String
    Get
        Return _Filter
    End Get
    Set(ByVal value As String)
        _Filter = value
    End Set
End Property

Public Overrides Sub BuildReport()
    ClearAttachments()
    ' Report info and report are created anew on each build, and Init runs after this so subclass
    ' initialisation can already see _rptInfo.
    _rptInfo = GetNewRptInfo()
    _rptInfo.Rpt = _rptInfo.GetNewRpt
    If Not _wasIitialised Then
        Init()
    End If
    ' An empty Filter leaves whatever FilterString the new report came with.
    If Not Filter = "" Then
        _rptInfo.Rpt.FilterString = Filter
    End If

    ' Data binding comes before the header steps, and subreports are bound last, after the main
    ' report has its data source.
    setdatasource()
    Setdatasource2()
    setDateTimeHeader()
    setHeader()
    SetSubRportDataSource()
End Sub

Public Function BuildReportGet() As XtraReport
    BuildReport()
    Return _rptInfo.Rpt
End Function

Protected Overridable Sub AfterFirstDatsourceCreated(ByVal lst As System.Collections.IList)

End Sub

Protected Overridable Sub AftersecondDatsourceCreated(ByVal ds2Object As Object)

End Sub

Protected Overridable Sub setdatasource()
    Dim olst = Getdatasource()
    If olst IsNot Nothing Then
        _rptInfo.SetDataSource(olst)
        ' This hook runs only when the main list is not Nothing.
        AfterFirstDatsourceCreated(olst)
    End If
End Sub

Protected Overridable Sub Setdatasource2()
    Dim ds2Object = GetDatasource2()
    If ds2Object IsNot Nothing Then
        _rptInfo.SetDataSource2(ds2Object)
    End If
    ' Unlike the first hook, this one is called even when GetDatasource2 returned Nothing, so
    ' overrides must accept a Nothing argument.
    AftersecondDatsourceCreated(ds2Object)
End Sub

Protected Overridable Sub setHeader()
    If _rptInfo.Header IsNot Nothing Then
        _rptInfo.Header.Text = Header
    End If
End Sub

Protected Overridable Sub setDateTimeHeader()
    If _rptInfo.DateTimeHeader IsNot Nothing Then
        ' Without report periods the date line is hidden rather than left with its existing text.
        If ReportPeriods IsNot Nothing Then
            _rptInfo.DateTimeHeader.Text = ReportPeriods.GetDateFromToString(False)
        Else
            _rptInfo.DateTimeHeader.Visible = False
        End If
    End If
End Sub
#Region "  IDisposable Support "
Private disposedValue As Boolean ' To detect redundant calls

' IDisposable
Protected Overridable Sub Dispose(ByVal disposing As Boolean)
    ' disposedValue makes repeat calls do nothing; only the report is released, and _rptInfo
    ' itself stays set.
    If Not Me.disposedValue Then
        If disposing Then
            If _rptInfo IsNot Nothing Then
                _rptInfo.Rpt.Dispose()
            End If

        End If

    End If
    Me.disposedValue = True
End Sub

Public Sub Dispose() Implements IDisposable.Dispose
    ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Dispose(True)

End Sub

#End Region

Public Overrides Function GetReportattachmentCreator() As IAttachmentCreator
    If Not _wasIitialised Then
        Init()
    End If
    ' The report is built only on first request, and later calls reuse it until ClearAttachments
    ' drops it.
    If _rptInfo Is Nothing Then
        BuildReport()
    End If

    Return New ReportAttachmentCreator(_rptInfo.Rpt, ReportFilename)
End Function

Public Overridable Sub SetSubRportDataSource()
    Dim lst = GetsubReportdata()
    If lst IsNot Nothing Then
        For Each srpt In lst
            ' Each entry names a subreport control, and names that are not found are skipped
            ' silently; a found control's report source must carry an ObjectDataSource, whose
            ' DataSource is then replaced.
            Dim sr As XRSubreport = _rptInfo.Rpt.FindControl(srpt.ControlName, True)
            If sr IsNot Nothing Then
                Dim ds As ObjectDataSource = sr.ReportSource.DataSource
                ds.DataSource = srpt.Datasource
            End If
        Next
    End If
End Sub
Public Class SubRptData
    ''' <summary>
    ''' Defaults to "xrSubreport1", so the one-argument constructor targets that control.
    ''' </summary>
    Public ControlName As String = "xrSubreport1"
    Public Datasource As Object
    Public Sub New()

    End Sub
    Public Sub New(ByVal datasource As Object)
        Me.Datasource = datasource
    End Sub
    Public Sub New(ByVal controlName As String, ByVal datasource As Object)
        Me.ControlName = controlName
        Me.Datasource = datasource
    End Sub
End Class

''' <summary>
''' Returning Nothing, as here, leaves every subreport with its own data.
''' </summary>
Public Overridable Function GetsubReportdata() As List(Of SubRptData)
    Return Nothing
End Function


End Class
