''' <summary>
''' Contracts for report makers that build a DevExpress XtraReport and expose it with header text.
''' </summary>
Public Interface IReportMakerBase
    Sub BuildReport()
    ReadOnly Property Rpt As DevExpress.XtraReports.UI.XtraReport
    ReadOnly Property Header As String
End Interface
''' <summary>
''' Adds initialization, a data source list and attachment clearing to the base contract.
''' </summary>
Public Interface IReportMakerBasewithInit
    Inherits IReportMakerBase
    Sub Init()
    Function Getdatasource() As IList
    Sub ClearAttachments()
End Interface
