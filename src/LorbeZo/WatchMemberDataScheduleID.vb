' The member-data subreport the watch, ILGA, cash-track and AML
' layouts place in XrSubreport1 (bound through the parameter SchIdParam to the row's Session_ID).
Imports DevExpress.XtraReports.UI

''' <summary>Member data of one session: the parent report binds SchIdParam to the row's Session_ID.</summary>
Public Class WatchMemberDataScheduleID
    Inherits XtraReport

    Friend Detail As New DetailBand
    Friend xrTableDetail As New XRTable

    Public Sub New()
        Parameters.Add(New DevExpress.XtraReports.Parameters.Parameter With {.Name = "SchIdParam", .Type = GetType(Long), .Visible = False})
        Detail.Controls.Add(xrTableDetail)
        Bands.Add(Detail)
        ' The parent report maker hands the member rows to this data source (SetSubRportDataSource).
        DataSource = New DevExpress.DataAccess.ObjectBinding.ObjectDataSource()
    End Sub
End Class
