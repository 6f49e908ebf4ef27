' The window that asks which program to start, when both are on: SelteTo
' Client, or SelteTo back office (SelteTo)
Public Class AppChooserBox

    ' The chosen program, "client" (SelteTo Client) or "backoffice" (back office).
    Public Property Choice As String

    ''' <summary>
    ''' Closing without a pick leaves Choice as Nothing, which matches neither key.
    ''' </summary>
    Public Sub New(windowIcon As Icon)
        Text = "SelteTo"
        If windowIcon IsNot Nothing Then Icon = windowIcon
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterScreen
        Font = New Font("Segoe UI", 9.0F)
        BackColor = Color.White
        ClientSize = New Size(400, 150)

        Dim intro As New Label() With {
            .AutoSize = True,
            .Location = New Point(20, 18),
            .Text = "Which SelteTo program do you want to start?",
            .ForeColor = ColorTranslator.FromHtml("#333333")}

        ' Larger text for the two large buttons.
        Dim bigFont As New Font("Segoe UI", 11.0F)

        _client.Text = "SelteTo Client"
        _client.Font = bigFont
        _client.SetBounds(20, 52, 172, 72)

        _backOffice.Text = "SelteTo (back office)"
        _backOffice.Font = bigFont
        _backOffice.SetBounds(208, 52, 172, 72)

        AddHandler _client.Click, Sub() Pick("client")
        AddHandler _backOffice.Click, Sub() Pick("backoffice")
        Controls.AddRange({intro, _client, _backOffice})

        ' Enter picks the client program.
        AcceptButton = _client
        ActiveControl = _client
    End Sub

    ''' <summary>
    ''' The keys are "client" and "backoffice". Callers compare Choice against these exact strings.
    ''' </summary>
    Private Sub Pick(key As String)
        Choice = key
        Close()
    End Sub

End Class
