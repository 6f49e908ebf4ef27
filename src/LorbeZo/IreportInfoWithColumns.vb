' Extends the report-info contract with the tables and detail band for column headers, detail
' rows, two group footers and the report summary.
Imports DevExpress.XtraReports.UI
Public Interface IReportInfoWithColumns
    Inherits IReportInfoData
    ReadOnly Property PageHeaderTable() As XRTable
    ReadOnly Property DetailsTable() As XRTable
    ReadOnly Property Detail() As DetailBand
    ReadOnly Property GroupFooterTable1() As XRTable
    ReadOnly Property GroupFooterTable2() As XRTable
    ReadOnly Property ReportSummaryTable() As XRTable
End Interface
