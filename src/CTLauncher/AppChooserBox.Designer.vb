Partial Class AppChooserBox
    Inherits Form

    Private ReadOnly _client As New Button()
    Private ReadOnly _backOffice As New Button()

End Class
