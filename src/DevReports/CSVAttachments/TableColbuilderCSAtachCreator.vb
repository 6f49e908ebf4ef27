' Takes the CSV header and values from a TableColumnBuilder over the report's data source, with
' the report maker's filter applied, instead of from the plain list.
Imports DevReports.Columns
Imports DevReports.CSVAttachments

Namespace CSVAttachments
Public Class TableColbuilderCSAtachCreator
    Inherits CSVAttachCreator

    Protected _tb As TableColumnBuilder
    ''' <summary>
    ''' Hidden values stay out unless a subclass returns True.
    ''' </summary>
    Protected Overridable ReadOnly Property IncludeHiddenvalues As Boolean
        Get
            Return False
        End Get
    End Property

    Public Sub New(rmaker As IReportmaker, tb As TableColumnBuilder)
        MyBase.New(rmaker)
        _tb = tb
    End Sub


    ''https://sendgrid.com/en-us/blog/adding-attachments-to-emails-using-csharp
    Public Overrides Function GetCSVString() As String
        Return _tb.GetCsvHeaderandValues(_rptmaker.ReportInfo.Datasource1, _rptmaker.Filter, IncludeHiddenvalues)
    End Function


End Class
End Namespace
