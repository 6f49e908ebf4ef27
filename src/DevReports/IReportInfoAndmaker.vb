' Declares the contracts that tie a DevExpress report to the code that builds and delivers it.
' IReportInfoBase and its generic subtypes expose the report object, its header and date labels,
' and two data source slots. For column-based reports they also expose the layout tables and the
' detail band. IReportmaker is the builder side: it supplies data, builds the report, tracks
' WasBuilt, and turns the result into a PDF stream, HTTP content or email messages.
Imports CR.Emails
Imports DevExpress

''' <summary>
''' Lets one object act both as an email attachment creator and as a source of HTTP content.
''' </summary>
Public Interface IHTTPContentandEmailAtachementCreator
    Inherits CR.Emails.EmailCreator.IAttachmentCreator
    Function BuildHttpContent() As Net.Http.HttpContent
End Interface
Public Interface IReportInfoBase
    ReadOnly Property Header As DevExpress.XtraReports.UI.XRLabel
    ReadOnly Property DateTimeHeader As DevExpress.XtraReports.UI.XRLabel
    Property Datasource1 As Object
    Property Datasource2 As Object
End Interface
Public Interface IReportInfo(Of t As XtraReports.UI.XtraReport)
    Inherits IReportInfoBase


    ReadOnly Property Rpt As t
    Function InitRpt() As t


End Interface
Public Interface IReportInfoWithColumns(Of t As XtraReports.UI.XtraReport)
    Inherits IReportInfo(Of t)
    ReadOnly Property PageHeaderTable As DevExpress.XtraReports.UI.XRTable
    ReadOnly Property DetailsTable As DevExpress.XtraReports.UI.XRTable
    ReadOnly Property GroupFooterTable1 As DevExpress.XtraReports.UI.XRTable
    ReadOnly Property GroupFooterTable2 As DevExpress.XtraReports.UI.XRTable
    ReadOnly Property ReportSummaryTable As DevExpress.XtraReports.UI.XRTable
    ReadOnly Property Detail As DevExpress.XtraReports.UI.DetailBand

End Interface
Public Interface IReportmaker
    Inherits MivaLio.Emails.IReportEmailMaker

    Function GetDatasource1() As Object
    Sub BuildReport()
    Sub Init()
    Sub BuildEmailSend(user As EmailCreator.IEmailUser, ec As EmailCreator, ByRef serr As String)
    Function BuildGetReportMessage(Of t As CR.Emails.EmailCreator.IEmailUser)(userlist As IList(Of t)) As CR.Emails.EmailCreator.Message
    Function BuildandGetMemoryStream() As System.IO.MemoryStream
    Function BuildHttpContent() As Net.Http.HttpContent

    Property Filter As String

    Sub BuildEmailSendAsync(userlist As IList, ec As MivaLio.EmailsCreatorwitQueue, ByRef serr As String)
    Function CloneMe() As IReportmaker
    Function getFileNameNoExtension() As String
    ReadOnly Property RPT As XtraReports.UI.XtraReport
    ReadOnly Property ReportInfo As IReportInfoBase
    Function Getdatasource2() As Object
    ''' <summary>
    ''' Set by BuildReport; the export and send paths build the report first whenever this is false.
    ''' </summary>
    Property WasBuilt As Boolean
    Sub BuildEmailSend(userlist As IList, ec As MivaLio.EmailsCreatorwitQueue, ByRef serr As String)
    Function GetReportname() As String
    ReadOnly Property GetColumnsdataType As System.Type
End Interface
