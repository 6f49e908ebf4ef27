' Produces CSV text from a table column builder, reusing the base creator but always including
' hidden values, drawn from the report maker's first data source and filter.
Namespace CSVAttachments
Public Class TableColbuilderCSAtachCreatorWithHiddenvalues
    Inherits TableColbuilderCSAtachCreator
    Protected Overrides ReadOnly Property IncludeHiddenvalues As Boolean
        Get
            Return True
        End Get
    End Property
    Public Sub New(ByVal rmaker As IReportmaker, ByVal tb As DevReports.Columns.TableColumnBuilder)
        MyBase.New(rmaker, tb)
    End Sub


    Public Overrides Function GetCSVString() As String
        If _tb IsNot Nothing Then
            Return _tb.GetCsvHeaderandValues(_rptmaker.ReportInfo.Datasource1, _rptmaker.Filter, IncludeHiddenvalues)
        End If

        ' Without a column builder, an empty string is returned instead of failing.
        Return ""
    End Function
End Class
End Namespace
