''' <summary>
''' This part declares no members.
''' </summary>
Partial Public Class ArchiveAMService
End Class
