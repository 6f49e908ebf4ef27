' Declares a switch that allows archiving and a lookup of the maximum record count by name.
Namespace Archiving
    Public Interface IArchiveSettingsHolder
        Property AllowArchiving As Boolean
        Function GetMaxRecords(ByVal ArchStartName As String) As Object

    End Interface
End Namespace
