' Report-maker base that lays out table reports through a column builder typed by the row class
' `c`, and exports the same layout as CSV. `BuildReport` makes new report info and a new report,
' runs `Init` once, and applies the filter. On the first build it creates the column builder from
' the stored report definition. It then fills the header, detail, sorting and sum tables before
' setting data sources and headers. `CSVCreatorUsingCellbinding` picks its columns from the
' visible, bound cells of the same header and detail tables, so the CSV follows the report layout.
Imports DevReportSettings
Imports DAL.Serv
Imports DevReports.Columns

Public MustInherit Class ReportmakerWithcolumns(Of c As Class)
    Inherits ReportMaker2
    Protected _tcb As TableColumnBuilder
    Protected _er As DAL.OBJ.EReport

    Public Overrides Sub BuildReport()
        ' Every build starts from a new report object, while `_tcb` persists, so columns come from
        ' the definition only once and are reused.
        ClearAttachments()
        _rptInfo = getNewRptInfo()
        _rptInfo.Rpt = _rptInfo.GetNewRpt()
        If Not _wasIitialised Then
            Init()
            _wasIitialised = True
        End If
        ' An empty filter leaves the report's own `FilterString` unchanged.
        If Filter <> "" Then
            _rptInfo.Rpt.FilterString = Filter
        End If

        If _tcb Is Nothing Then
            _tcb = getNewtablecolbuilder()
            ' When the definition has columns, `SetColumns` replaces the builder just created;
            ' otherwise this empty builder stays.
            SetColsFromRi()
        End If

        BuildColumns(_tcb, _rptInfo.Rpt)
        setdatasource()

        Setdatasource2()

        setDateTimeHeader()
        setHeader()

        SetSubRportDataSource()

    End Sub
    ''' <summary>
    ''' Only a zero left padding is changed to 2; the right, top and bottom values are kept.
    ''' </summary>
    Private Sub checkPadding(tbl As DevExpress.XtraReports.UI.XRTable)
        Dim pi As DevExpress.XtraPrinting.PaddingInfo = tbl.Padding
        If pi.Left = 0 Then
            tbl.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, pi.Right, pi.Top, pi.Bottom)
        End If
    End Sub

    ''' <summary>
    ''' This border is used on both group-footer sum tables; the report summary uses no border.
    ''' </summary>
    Protected Overridable ReadOnly Property GroupHeaderborder As DevExpress.XtraPrinting.BorderSide
        Get
            Return DevExpress.XtraPrinting.BorderSide.Top
        End Get
    End Property

    Protected Overridable Sub BuildColumns(tcb As TableColumnBuilder, rpt As DevExpress.XtraReports.UI.XtraReport)

        ' If the report info does not implement `IReportInfoWithColumns`, no table is built.
        Dim rptc As IReportInfoWithColumns = TryCast(_rptInfo, IReportInfoWithColumns)

        Dim tcbb As DevReports.Columns.TableColumnBuilder = _tcb
        If tcbb IsNot Nothing AndAlso rptc IsNot Nothing Then
            Dim xrt As DevExpress.XtraReports.UI.XRTable
            xrt = rptc.PageHeaderTable
            If xrt IsNot Nothing Then
                checkPadding(xrt)
                tcb.BuildPageHeader(xrt)
            End If
            xrt = rptc.DetailsTable
            If xrt IsNot Nothing Then
                checkPadding(xrt)
                tcb.BuildDetailFields(xrt)
            End If
            Dim db As DevExpress.XtraReports.UI.DetailBand = rptc.Detail
            If db IsNot Nothing Then
                tcb.BuildDetailSorting(db)
            End If

            xrt = rptc.GroupFooterTable1
            If xrt IsNot Nothing Then
                checkPadding(xrt)
                ' The cast needs the derived class to implement `ICustomSumGetter`. Otherwise it
                ' throws whenever this table exists.
                tcbb.Groupsum1builder.BuildSumTable(xrt, DirectCast(Me, DevReports.Columns.TableColumnBuilder.ICustomSumGetter), GroupHeaderborder)
            End If
            xrt = rptc.GroupFooterTable2
            If xrt IsNot Nothing Then
                checkPadding(xrt)
                tcbb.Groupsum2builder.BuildSumTable(xrt, DirectCast(Me, DevReports.Columns.TableColumnBuilder.ICustomSumGetter), GroupHeaderborder)
            End If

            xrt = rptc.ReportSummaryTable
            If xrt IsNot Nothing Then
                checkPadding(xrt)
                tcbb.Reportsumbuilder.BuildSumTable(xrt, DirectCast(Me, DevReports.Columns.TableColumnBuilder.ICustomSumGetter), DevExpress.XtraPrinting.BorderSide.None)
            End If
        End If

    End Sub

    Public Overridable Sub SetColsFromRi()
        If _er IsNot Nothing Then
            Dim ris As List(Of DAL.OBJ.ERIColumn) = ERIColumnSv.Inst.GetFromRI(Of DAL.OBJ.ERIColumn)(_er, False)
            ' An empty column list keeps the current builder, but the filter is still applied.
            If ris.Count > 0 Then
                SetColumns(Of DAL.OBJ.ERIColumn)(ris)
            End If
            Dim tcbb As TableColumnBuilder = _tcb
            If tcbb IsNot Nothing Then
                tcbb.SetFilter(_er.ActiveFilter)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Each call discards the previous builder and its columns, then binds the new builder to the
    ''' row type `c`.
    ''' </summary>
    Public Sub SetColumns(Of a As IColumn)(ByVal cols As List(Of a))
        _tcb = getNewtablecolbuilder()

        _tcb.SetColumns(Of a)(cols)
        _tcb.SetdsType(Of c)()
    End Sub
    Protected Overridable Function getNewtablecolbuilder() As TableColumnBuilder
        Return New TableColumnBuilder(GetType(c))
    End Function
    ''' <summary>
    ''' Builds CSV text from a list of `c` rows, using the report info's table cells to choose and
    ''' format the columns.
    ''' </summary>
    Public Class CSVCreatorUsingCellbinding
        Private _parent As ReportmakerWithcolumns(Of c)
        Private _lst As IList
        Sub New(parent As ReportmakerWithcolumns(Of c), lst As IList)
            _parent = parent
            _lst = lst
        End Sub
        Public Function GetCSVcolumns(lst As IList, irwithcols As IReportInfoWithColumns) As String
            If irwithcols IsNot Nothing Then
                ' Only the first row of the header and detail tables is used. Once a header table
                ' exists, a detail table with at least one row is required.
                Dim hdr As DevExpress.XtraReports.UI.XRTable = irwithcols.PageHeaderTable
                If hdr IsNot Nothing Then
                    Dim xrr As DevExpress.XtraReports.UI.XRTableRow = hdr.Rows(0)
                    Dim drow As DevExpress.XtraReports.UI.XRTableRow = irwithcols.DetailsTable.Rows(0)
                    Dim pds As System.ComponentModel.PropertyDescriptorCollection = System.ComponentModel.TypeDescriptor.GetProperties(GetType(c))
                    Dim s = ""
                    ' A header cell whose detail cell is hidden or unbound is left out, as in the
                    ' data rows. Text is joined with commas and not quoted.
                    For i = 0 To xrr.Cells.Count - 1
                        If i >= drow.Cells.Count OrElse Not drow.Cells(i).Visible OrElse drow.Cells(i).GetPD(pds) Is Nothing Then Continue For
                        If s <> "" Then s &= ","
                        s &= xrr.Cells(i).Text
                    Next
                    Return s & vbCrLf
                End If

            End If
            Return ""
        End Function
        Protected Function GetCSVDatastring(lst As IList, irwithcols As IReportInfoWithColumns) As String
            If irwithcols IsNot Nothing Then
                Dim pds As System.ComponentModel.PropertyDescriptorCollection = System.ComponentModel.TypeDescriptor.GetProperties(GetType(c))
                Dim xrr As DevExpress.XtraReports.UI.XRTableRow = irwithcols.DetailsTable.Rows(0)
                Dim s = ""
                ' Writes one line per item. A value is written only for a cell that is visible and
                ' bound to a property of `c`, formatted with that cell's `TextFormatString`.
                ' Columns line up with the header only when header and detail cells match index
                ' for index.
                For Each o As Object In lst
                    Dim fldcount As Integer = 0
                    For Each xtc As DevExpress.XtraReports.UI.XRTableCell In xrr.Cells
                        If xtc.Visible Then
                            Dim pd As System.ComponentModel.PropertyDescriptor = xtc.GetPD(pds)
                            If pd IsNot Nothing Then
                                If fldcount > 0 Then s &= ","
                                s &= DevReports.CSObject.GetValueCsv(pd, o, xtc.TextFormatString)
                                fldcount += 1
                            End If
                        End If
                    Next
                    s &= vbCrLf
                Next
                Return s
            Else
                Return ""
            End If
        End Function

        Public Function GetCSVString() As String

            Dim s As String = ""
            Dim rpti As IReportInfoData = _parent._rptInfo
            ' Before any build, a new report info supplies the tables.
            If rpti Is Nothing Then
                rpti = _parent.getNewRptInfo()
            End If
            ' When no list was given, the parent's data source is fetched once and kept for later
            ' calls.
            If _lst Is Nothing Then _lst = _parent.Getdatasource

            Dim irwithcols As IReportInfoWithColumns = TryCast(rpti, IReportInfoWithColumns)

            ' Report info without column tables gives an empty string.
            If irwithcols IsNot Nothing Then
                s = GetCSVcolumns(_lst, irwithcols)
                s &= GetCSVDatastring(_lst, irwithcols)
            End If
            Return s

        End Function


    End Class
End Class
