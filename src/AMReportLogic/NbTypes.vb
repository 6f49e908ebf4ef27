''' <summary>
''' Kinds of generated names, each with its own builder and format.
''' </summary>
Public Enum NbTypes
    PDF = 1
    CSV = 2
    EmailSubject = 3
    EMailFooter = 4
End Enum
