''' <summary>
''' Database connection of the player alert tables (PSDAL). They live in the main database, so
''' this reads the same registry settings as NMPApp.AmRegistry.DataBaseSettings.
''' </summary>
Public Class PsSettings
    Inherits NMPApp.AmRegistry.DataBaseSettings

    Public Shared Shadows ReadOnly Property Inst As New PsSettings
End Class
