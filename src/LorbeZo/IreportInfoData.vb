' Describes a DevExpress report wrapper: the report, its header and date-time labels, two
' data-source setters, bound-data access and a new report instance.
Imports DevExpress.XtraReports.UI
Public Interface IReportInfoData
    Property Rpt() As DevExpress.XtraReports.UI.XtraReport
    ReadOnly Property Header() As XRLabel
    ReadOnly Property DateTimeHeader() As XRLabel
    Sub SetDataSource(ByVal obj As Object)
    Sub SetDataSource2(ByVal obj As Object)
    Function GetBounddata1fromReport() As Object
    Function GetNewRpt() As DevExpress.XtraReports.UI.XtraReport
End Interface
