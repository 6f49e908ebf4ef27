''' <summary>
''' A report preview that can also e-mail the report to the users ticked in its list.
''' </summary>
Public Class frmPSAReportPreview
    Inherits frmReportPreview

    Private ReadOnly _ec As MivaLio.EmailsCreatorwitQueue
    ''' <summary>
    ''' The ticked objects themselves go to the report maker; the list only shows their UserID.
    ''' </summary>
    Private ReadOnly _users As New CheckedListBox With {.Dock = DockStyle.Right, .Width = 220, .CheckOnClick = True, .DisplayMember = "UserID"}

    Public Sub New(maker As DevReports.IReportmaker, users As IList, ec As MivaLio.EmailsCreatorwitQueue)
        MyBase.New(maker)
        _ec = ec
        For Each u In users
            _users.Items.Add(u)
        Next
        Controls.Add(_users)
        _users.BringToFront()
        ' The base form already holds Save as PDF, Save as CSV and Close at 0 to 2, so index 2
        ' puts this button just before Close.
        _tools.Items.Insert(2, New ToolStripButton("Email to ticked users", Nothing, Sub() EmailReport()))
    End Sub

    Private Sub EmailReport()
        If _users.CheckedItems.Count = 0 Then
            MsgBox("Tick the users to send the report to.")
            Return
        End If
        Dim serr As String = ""
        ' The message shown depends on serr after the call: empty gives Report sent, and any other
        ' text is shown as the reason.
        _maker.BuildEmailSend(_users.CheckedItems.Cast(Of Object).ToList, _ec, serr)
        MsgBox(If(serr = "", "Report sent", serr))
    End Sub
End Class
