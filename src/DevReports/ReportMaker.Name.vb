Imports DevExpress

''' <summary>
''' The report's name and the type of its rows.
''' </summary>
Partial Public MustInherit Class ReportMaker(Of t As XtraReports.UI.XtraReport)

    ''' <summary>
    ''' The name of the report without its period; the file name and the e-mail footer add the
    ''' period themselves.
    ''' </summary>
    Protected MustOverride Function GetReportnameNoDates() As String

    Public Overridable Function GetReportname() As String Implements IReportmaker.GetReportname
        Return GetReportnameNoDates()
    End Function

    ''' <summary>
    ''' The type of the rows the columns bind to; Nothing when the maker has no column builder.
    ''' </summary>
    Protected Overridable ReadOnly Property GetColumnsdataType As System.Type Implements IReportmaker.GetColumnsdataType
        Get
            Return Nothing
        End Get
    End Property

End Class
