''' <summary>
''' A message's subject and body, held as two text properties.
''' </summary>
Public Interface IHeaderFooter
    Property [Subject] As String
    Property Body As String
End Interface
