''' <summary>
''' Edits a scheduled AML alert report: the same schedule, recipients and sites as the other
''' scheduled reports.
''' </summary>
Public Class frmAmlReportEdit
    Inherits frmGridReportAddEdit

    Public Sub New(er As ReportPresLogic.EReportPres)
        MyBase.New(er, False)
        Text = "Edit AML Report"
    End Sub
End Class
