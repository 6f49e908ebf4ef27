' Builds the AML alert report: a grid of WGD session rows with a linked member subreport, and
' header labels showing the alert's totals, plus its email subject and CSV attachment. The
' constructors resolve the alert with its parents and set default grid columns. BuildReport then
' disposes any earlier report and creates a fresh one. On the first build it runs Init, which
' takes columns from the first AML EReport record when that record has any, and it then binds rows
' and fills the labels. Rows come from the session holder, Egmdict fills their parents before
' binding, and the same list feeds the member subreport.
Imports LorbeZo.ReportObjects.MemberSessions
Imports NMPDAL
Imports DAL.OBJ
Imports DAL.Serv
Imports CR.DateFMT
Imports DevReports
Imports DevReports.CSVAttachments
Imports CR.Emails.EmailCreator
Imports CR
Imports DevExpress.XtraReports.UI
Imports DevReports.Columns

Namespace Reportmakers
Public Class AMLReportMaker
    Inherits DevReports.ReportmakerGrid(Of RptAMLAlert, LorbeZo.ReportObjects.WGD)
    Implements IHistoryDataReport

    ''' <summary>
    ''' Alert loaded with its parent records, so EGM_Parent.Site_Parent is reachable; it is also the
    ''' second data source and the source of every header label.
    ''' </summary>
    Private _ad As LorbeZo.ReportObjects.ADLogic
    ''' <summary>
    ''' Supplies the WGD rows through its Lst property.
    ''' </summary>
    Private _fosh As ALMReportMakerBase.SessionHolderbase
    Dim _site As Site

    Sub New(ad As AlertData)
        _ad = AlertDataSv.Inst.GetParents(Of LorbeZo.ReportObjects.ADLogic)(ad)
        _site = _ad.EGM_Parent.Site_Parent
        ' With only an alert, a new session holder is built from it; the two-argument constructor
        ' takes an existing holder instead.
        _fosh = New ALMReportMakerBase.SessionHolderbase(ad, Nothing)
        Dim wid As Double
        ' Default WG columns are set here so _tcb is usable even before Init replaces it on the
        ' first build.
        Dim lstcl As List(Of LorbeZo.Columm.ColInfo) = LorbeZo.Columm.DefaultWGColumnBuilder.GetColinfos(Of LorbeZo.Columm.ColInfo)(GetType(LorbeZo.ReportObjects.WGD), wid)
        _tcb = New TableColumnBuilder(GetType(LorbeZo.ReportObjects.WGD))
        _tcb.SetColumns(Of LorbeZo.Columm.ColInfo)(lstcl)
    End Sub

    Sub New(ad As AlertData, fosh As IFundsoutdata)
        _ad = AlertDataSv.Inst.GetParents(Of LorbeZo.ReportObjects.ADLogic)(ad)
        _site = _ad.EGM_Parent.Site_Parent
        _fosh = fosh
        Dim wid As Double
        Dim lstcl As List(Of LorbeZo.Columm.ColInfo) = LorbeZo.Columm.DefaultWGColumnBuilder.GetColinfos(Of LorbeZo.Columm.ColInfo)(GetType(LorbeZo.ReportObjects.WGD), wid)
        _tcb = New TableColumnBuilder(GetType(LorbeZo.ReportObjects.WGD))
        _tcb.SetColumns(Of LorbeZo.Columm.ColInfo)(lstcl)
    End Sub

    Private ReadOnly Property LstDatasource As IList
        Get
            ' Caches the rows in the current report info so repeated reads do not fetch again;
            ' BuildReport stores the rows first, so during a build this returns that same list.
            If _rptInfo.Datasource1 Is Nothing Then
                _rptInfo.Datasource1 = Getdatasource1()
            End If
            Return _rptInfo.Datasource1
        End Get
    End Property

    Function GetsubReportdata() As List(Of ReportMaker2.SubRptData)
        Dim lst As New List(Of ReportMaker2.SubRptData)
        ' Member rows are derived from the cached main list, so the subreport matches the grid
        ' rows.
        Dim mlst As IList = GetMemberdata(-1, LstDatasource)
        Dim sub1 As New ReportMaker2.SubRptData(mlst)
        lst.Add(sub1)
        Return lst
    End Function

    Public Overrides Function CloneMe() As IReportmaker
        ' The clone reuses the resolved alert and the same session holder, so it shows the same
        ' rows without rebuilding them.
        Return New AMLReportMaker(_ad, _fosh)
    End Function

    Public Overrides Sub SetDateTimeandOtherDetails(ByVal rpt As RptAMLAlert)
        ' N02 gives two decimals with group separators, for example 1234.5 becomes 1,234.50 where
        ' comma grouping is used; games played uses N00, so it shows no decimals.
        rpt.XrLUpdateTime.Text = _ad.updatedTime.AusLongDate
        rpt.XrLCashinatalert.Text = Format(_ad.FundsInAtAlert, "N02")
        rpt.xrlTickets.Text = Format(_ad.TicketedFundsInAtAlert, "N02")
        rpt.xrlFundsout.Text = Format(_ad.FundsOutAtAlert, "N02")
        rpt.xrlTicketsout.Text = Format(_ad.TicketFundsOutDec, "N02")

        rpt.xrlgamesplayed.Text = Format(_ad.GamesPlayed, "N00")
        rpt.xrlturnover.Text = Format(_ad.TurnoverAtAlert, "N02")
        rpt.xrlgsapwon.Text = Format(_ad.GamesandSAPWonAtAlert, "N02")
        rpt.xrlaveragebet.Text = Format(_ad.AveragBetAtAlert, "N02")
        rpt.xrlCashable.Text = Format(_ad.CashableDec, "N02")
    End Sub

    Public Overrides ReadOnly Property EmailSubject As String
        Get
            ' Example: site Main and alert name Cash In give Main Cash In Alert, then two spaces
            ' and the full date; a name that already contains alert, in any case, is left as it
            ' is.
            Dim ststart As String = ""
            If _site IsNot Nothing Then
                ststart &= _site.SiteName & " "
            End If
            If _ad IsNot Nothing Then
                Dim alertname = _ad.AlertName
                If Not alertname.ToLower.Contains("alert") Then
                    alertname &= " Alert "
                End If

                ststart &= alertname & " "
            Else
                ststart += "AML Report "
            End If
            ststart += Fulldate(_ad.updatedTime)
            Return ststart
        End Get
    End Property

    Protected Overrides ReadOnly Property GetColumnsdataType As Type
        Get
            Return GetType(LorbeZo.ReportObjects.WGD)
        End Get
    End Property

    Public ReadOnly Property Header As String Implements IReportMakerBase.Header
        Get
            Return EmailSubject
        End Get
    End Property

    Public Overrides ReadOnly Property RPT As DevExpress.XtraReports.UI.XtraReport Implements IReportMakerBase.Rpt
        Get
            Return MyBase.RPT
        End Get
    End Property

    Public Overrides Sub Init() Implements IReportMakerBasewithInit.Init
        Egmdict.Inst.Init()

        ' Columns come from the first AML EReport returned and its ERIColumn records; if there is
        ' no such report, or it has no columns, the default WG columns are used instead.
        Dim AMLreport As EReport = Nothing
        Dim ERcolldict As List(Of ERIColumn) = New List(Of ERIColumn)
        Dim Ers As List(Of EReport) = EReportSv.Inst.getamlreports
        If Ers.Count > 0 Then
            AMLreport = Ers(0)
            ERcolldict = ERIColumnSv.Inst.GetFromRI(Of ERIColumn)(AMLreport, False)
        End If
        If ERcolldict.Count > 0 Then
            _tcb = New TableColumnBuilder(GetType(LorbeZo.ReportObjects.WGD))
            _tcb.SetColumns(Of ERIColumn)(ERcolldict)
        Else
            Dim wid As Integer = 0
            Dim lstcl As List(Of LorbeZo.Columm.ColInfo) = LorbeZo.Columm.DefaultWGColumnBuilder.GetColinfos(Of LorbeZo.Columm.ColInfo)(GetType(LorbeZo.ReportObjects.WGD), wid)

            _tcb = New TableColumnBuilder(GetType(LorbeZo.ReportObjects.WGD))
            _tcb.SetColumns(Of LorbeZo.Columm.ColInfo)(lstcl)
        End If
    End Sub

    Public Overrides Function Getdatasource1() As Object
        Dim ls As List(Of LorbeZo.ReportObjects.WGD) = _fosh.Lst
        ' Fills parent references on each row so that bound columns can read them; BuildReport
        ' runs Init, which initialises Egmdict, before it reaches this.
        Egmdict.Inst.UpdateAllParents(ls, Nothing)
        Return ls
    End Function

    Protected Overrides Function GetReportnameNoDates() As String
        Return EmailSubject
    End Function

    Protected Overrides Function GetNewRptInfo() As IReportInfo(Of RptAMLAlert)
        Dim rpt As New RptAMLAlert.ReportInfo
        rpt.Ad = _ad
        Return rpt
    End Function
    Public Function Getdatasource() As IList Implements IReportMakerBasewithInit.Getdatasource
        Return Getdatasource1()
    End Function

    Public Overrides Sub ClearAttachments() Implements IReportMakerBasewithInit.ClearAttachments
        If _rptInfo IsNot Nothing Then
            _rptInfo.Rpt.Dispose()
            _rptInfo = Nothing
        End If
        WasBuilt = False
    End Sub

    Public Overrides Sub BuildReport() Implements IReportMakerBase.BuildReport
        ' Disposes any previous report first so each build starts from a new report instance.
        ClearAttachments()
        _rptInfo = GetNewRptInfo()
        _rptInfo.InitRpt()

        ' Init runs only on the first build of this instance, so the column choice stays fixed
        ' afterwards.
        If Not _wasIitialised Then
            Init()
            _wasIitialised = True
        End If
        If _tcb IsNot Nothing Then
            ' Columns are built before the data is bound; with no builder the report keeps its
            ' designed layout.
            BuildColumns(_tcb, _rptInfo.Rpt)
        End If
        _rptInfo.Rpt.Initcolours(_ad)
        If Filter <> "" Then
            _rptInfo.Rpt.FilterString = Filter
        End If

        ' The rows are fetched again on every build and stored before the subreport step, which
        ' reads them through LstDatasource.
        _rptInfo.Datasource1 = Getdatasource1()
        If _tcb IsNot Nothing Then
            _tcb.setDS(_rptInfo.Datasource1)
        End If
        SetSubRportDataSource()
        _rptInfo.Datasource2 = Getdatasource2()
        SetDateTimeandOtherDetails(_rptInfo.Rpt)
        If _rptInfo.Header IsNot Nothing Then
            _rptInfo.Header.Text = Getheader
        End If
        WasBuilt = True
    End Sub


    ''' <summary>
    ''' looks for subrptr sets datasources for them
    ''' </summary>
    ''' <remarks></remarks>
    Overridable Sub SetSubRportDataSource()
        Dim lstsub As List(Of ReportMaker2.SubRptData) = GetsubReportdata()
        If lstsub IsNot Nothing Then
            For Each srd As ReportMaker2.SubRptData In lstsub
                ' Searches the report's nested controls for the subreport by name and skips a
                ' control it cannot find; the control's report source must hold an
                ' ObjectDataSource for the cast to succeed.
                Dim xrs As XRSubreport = CType(_rptInfo.Rpt.FindControl(srd.ControlName, True), XRSubreport)
                If xrs IsNot Nothing Then
                    Dim mds As DevExpress.DataAccess.ObjectBinding.ObjectDataSource = CType(xrs.ReportSource.DataSource, DevExpress.DataAccess.ObjectBinding.ObjectDataSource)
                    mds.DataSource = srd.Datasource
                End If
            Next
        End If
    End Sub

    Public Function GetMemberdata(sessionid As Long, lst As System.Collections.IList) As System.Collections.IList Implements IHistoryDataReport.GetMemberdata
        Return ALMReportMakerBase.GetMemberdata(sessionid, lst)
    End Function

    Public Overrides Function GetCSVAttachmentCreator() As IAttachmentCreator
        ' The CSV uses the same column builder as the grid, so the exported columns match the
        ' chosen ones.
        Return New TableColbuilderCSAtachCreatorWithHiddenvalues(Me, _tcb)
    End Function

    Public Overrides Function Getdatasource2() As Object
        Return _ad
    End Function

    Public Overrides Function Getcustomsum(fieldname As String, sumruntype As DevExpress.XtraReports.UI.SummaryRunning, level As Integer) As TableColumnBuilder.CustomsumMakerBase
        ' Only the average bet column gets a custom summary; for any other field the function
        ' reaches End Function and returns Nothing.
        If fieldname = LorbeZo.ReportObjects.WGD.EProp.AverageBet Then
            Return New CustomSums.AverageBetCustom(MyBase.RPT)
        End If
    End Function
End Class
End Namespace
