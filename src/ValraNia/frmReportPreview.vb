''' <summary>
''' Shows a built report: its rows as text, with Save as PDF and Save as CSV.
''' </summary>
Public Class frmReportPreview
    Inherits Form

    Protected ReadOnly _maker As DevReports.IReportmaker
    ''' <summary>
    ''' Protected so a derived preview can insert its own buttons among these.
    ''' </summary>
    Protected ReadOnly _tools As New ToolStrip With {.GripStyle = ToolStripGripStyle.Hidden}
    Private ReadOnly _text As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both,
        .WordWrap = False, .Dock = DockStyle.Fill, .Font = New Font(FontFamily.GenericMonospace, 9)}

    Public Sub New(maker As DevReports.IReportmaker)
        _maker = maker
        Text = "Report Preview"
        Size = New Size(900, 600)
        ' The export reads _maker.RPT at click time, after Load has built the report.
        _tools.Items.Add("Save as PDF", Nothing, Sub() SaveAs("PDF files|*.pdf", Sub(p) _maker.RPT.ExportToPdf(p)))
        _tools.Items.Add("Save as CSV", Nothing, Sub() SaveAs("CSV files|*.csv", Sub(p) _maker.RPT.ExportToCsv(p)))
        _tools.Items.Add("Close", Nothing, Sub() Close())
        Controls.Add(_text)
        Controls.Add(_tools)
    End Sub

    Private Sub frmReportPreview_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' A maker that is already built is shown as it stands rather than rebuilt.
        If Not _maker.WasBuilt Then _maker.BuildReport()
        Using ms As New IO.MemoryStream
            _maker.RPT.ExportToCsv(ms)
            ' The text box breaks lines only on CRLF. The first Replace turns each LF into CRLF,
            ' which makes an existing CRLF into CR CR LF, and the second folds that back, so
            ' "a\r\nb\nc" ends as "a\r\nb\r\nc".
            _text.Text = System.Text.Encoding.UTF8.GetString(ms.ToArray).Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf)
        End Using
    End Sub

    Private Sub SaveAs(filter As String, save As Action(Of String))
        ' Nothing is saved when the dialog is cancelled.
        Using dlg As New SaveFileDialog With {.Filter = filter, .FileName = _maker.GetReportname}
            If dlg.ShowDialog(Me) = DialogResult.OK Then save(dlg.FileName)
        End Using
    End Sub
End Class
