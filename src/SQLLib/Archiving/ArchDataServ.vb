Namespace Archiving
Public Enum ArchivTableType
    WGD = 0
    WatchGroupDataDirect = 1
End Enum

''' <summary>A row that is archived: its time and archive id properties, and its table's letters.</summary>
Public Interface IArchiveObject
    Property ArchiveID As Long
    Property ArchDateTime As Date
    ReadOnly Property GetStartLetters As String
    ReadOnly Property ArchDataTimeProperty As String
    ReadOnly Property ArchiveIDProperty As String
    Property ID As Long
End Interface

''' <summary>The service of a live table T whose rows are archived as c.</summary>
Public MustInherit Class ArchDataServ(Of T As {New, SqlObject}, c As {New, SqlObject, IArchiveObject})
    Inherits Serv.SQLService(Of T)
End Class
End Namespace
