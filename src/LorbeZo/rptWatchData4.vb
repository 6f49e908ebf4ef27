' Declares a class that nests a private subclass of XRChart with no added members.
Imports DevExpress.XtraCharts
Imports DevExpress.XtraReports.UI

Public Class rptWatchData4
    Private Class Mychart : Inherits XRChart
    End Class
End Class
