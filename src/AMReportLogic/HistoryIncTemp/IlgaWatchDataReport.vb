' Turns a WatchdataReport into an ILGA alert report. It passes the constructor arguments through,
' blanks the severity text and titles the report with the alert's site and description. It also
' puts the alert's ILGA CSV block ahead of the normal CSV rows through GetExtraCsvData.
Namespace HistoryIncTemp
Public Class IlgaWatchDataReport
    Inherits WatchdataReport

    Public Sub New(ad As DAL.OBJ.AlertData, reg As DAL.OBJ.SiteConfigSetting)
        MyBase.New(ad, reg)


    End Sub
    Protected Overrides Function GetEnd(seperator As String) As String
        ' An empty separator gives " Alert"; otherwise the separator is joined directly, for
        ' example "_" gives "_Alert".
        If seperator = "" Then
            Return " Alert"
        Else
            Return seperator & "Alert"
        End If


    End Function
    Default Public Overrides ReadOnly Property SeverityString(longname As Boolean) As String
        Get
            Return ""
        End Get
    End Property


    Public Overrides ReadOnly Property Header As String
        Get
            Return _ad.SiteName & " ILGA Alert for " & _ad.Description
        End Get
    End Property

    Protected Overrides ReadOnly Property IsIlga As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides Function GetExtraCsvData() As String
        ' Writes a header line, the alert's value line and then a blank line, which separates this
        ' block from the column header that GetCSVdata adds next.
        Return DAL.OBJ.AlertData.IlgaCSVColumns() & vbCrLf & _ad.GetCSVIlga(_reg) & vbCrLf & vbCrLf
    End Function

    Protected Overrides Function GetNewRptInfo() As LorbeZo.IReportInfoData
        Return New LorbeZo.rptILGA3.RptInfo()
    End Function
End Class
End Namespace
