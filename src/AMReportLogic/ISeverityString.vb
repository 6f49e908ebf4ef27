''' <summary>
''' Lets name builders ask a report for short or long severity text.
''' </summary>
Public Interface ISeverityString
    Default ReadOnly Property SeverityString(blongName As Boolean) As String
End Interface
