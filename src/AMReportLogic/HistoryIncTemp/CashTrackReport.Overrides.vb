' Builds a cash-tracking report from a list of WGD records given to the constructor, which sorts
' them, rebuilds their cumulative values and wraps them in the FirstLastWgd that GetWatchData
' returns. The first record's Site supplies the name and venue id that getNBdict passes to the
' four name builders.
Namespace HistoryIncTemp
Partial Public Class CashTrackReport

    Private _Site As DAL.OBJ.Site

    Public Sub New(lst As List(Of LorbeZo.ReportObjects.WGD))
        ' With an empty list _Site stays Nothing, so getNBdict falls back to empty strings for
        ' both name parts.
        If lst.Count > 0 Then
            _Site = lst(0).Site
        End If
        ' Sorting comes before the cumulative rebuild and the wrap, so both work on the records in
        ' sorted order.
        lst.Sort()
        LorbeZo.ReportObjects.WGD.RebuildCumulative(lst)
        _FirstLastWgd = New LorbeZo.TempMainArchived.AllWatchGroupData.FirstLastWgd(Of LorbeZo.ReportObjects.WGD)(lst)
    End Sub

    Public Overrides ReadOnly Property Header As String
        Get
            Dim first As LorbeZo.ReportObjects.WGD = _FirstLastWgd.First
            ' First is Nothing when no records were given, giving the plain "Cash Tracking "
            ' title.
            If first IsNot Nothing Then
                Return first.SiteName & " Cash Tracking Report"
            Else
                Return "Cash Tracking "
            End If
        End Get
    End Property

    Protected Overrides ReadOnly Property getFileTime As DateTime
        Get
            Return Now
        End Get
    End Property

    Public Overrides Function GetMemberdata() As IList
        Return MyBase.GetMemberdata()
    End Function

    Public Overrides Function GetWatchData() As LorbeZo.TempMainArchived.AllWatchGroupData.IFirstLastWgd
        ' Returns the object built in the constructor, so the base GetDatasource reassigns
        ' _FirstLastWgd to that same object.
        Return _FirstLastWgd
    End Function

    Protected Overrides Function getNBdict() As Dictionary(Of NbTypes, NameBuilderBaseBase)
        Dim sitename As String = ""
        Dim venueid As String = ""
        If _Site IsNot Nothing Then
            sitename = _Site.SiteName
            venueid = _Site.VenueId
        End If
        Return New Dictionary(Of NbTypes, NameBuilderBaseBase) From {
            {NbTypes.CSV, New CSVFileNameBuilder(sitename, venueid)},
            {NbTypes.PDF, New PDFFileNameBuilder(sitename, venueid)},
            {NbTypes.EmailSubject, New EmailSubjectBuilder(sitename, venueid)},
            {NbTypes.EMailFooter, New EmailFooterBuilder(sitename, venueid)}}
    End Function

    Protected Overrides Function GetNewRptInfo() As LorbeZo.IReportInfoData
        Return New LorbeZo.rptCashTrack.RptInfo()
    End Function

End Class
End Namespace
