' Plain data classes that carry health readings as JSON through DataContract serialization; they
' hold no logic and share no state. Each property is written under its DataMember Name, and the
' Order values fix the sequence of keys in the output. Renaming a property therefore leaves the
' wire format unchanged, while changing a Name or Order changes what readers receive. SqlState
' embeds a DiskFree object; the other classes stand alone.
Imports System.Runtime.Serialization

Namespace Health
''' <summary>
''' The DataContract contract for the health state.
''' Server fills these objects; the viewer reads them; serialised as JSON.
'''
''' JSON key names are given explicitly in camelCase so the wire
''' format is stable and does not follow the PascalCase property names.
''' </summary>
<DataContract>
Public Class WatchdogActionState
    ''' <summary>
    ''' Timestamps are held as strings, so the contract neither parses nor checks their format, and
    ''' whatever text the filler writes passes through unchanged.
    ''' </summary>
    <DataMember(Name:="atUtc", Order:=1)> Public Property AtUtc As String
    <DataMember(Name:="action", Order:=2)> Public Property Action As String
    <DataMember(Name:="result", Order:=3)> Public Property Result As String
End Class

<DataContract>
Public Class NmWorkerState
    <DataMember(Name:="alive", Order:=1)> Public Property Alive As Boolean
    <DataMember(Name:="lastCycleAgeSeconds", Order:=2)> Public Property LastCycleAgeSeconds As Double
    <DataMember(Name:="cyclesPerMinute", Order:=3)> Public Property CyclesPerMinute As Integer
    <DataMember(Name:="stage", Order:=4)> Public Property Stage As String
    <DataMember(Name:="hungRestartsToday", Order:=5)> Public Property HungRestartsToday As Integer
    <DataMember(Name:="lastHungRestartUtc", Order:=6)> Public Property LastHungRestartUtc As String
    <DataMember(Name:="consecutiveFailedCycles", Order:=7)> Public Property ConsecutiveFailedCycles As Integer
    ''' <summary>
    ''' As a Long, Cycles can pass Integer's 2,147,483,647 ceiling, which bounds CyclesPerMinute and
    ''' the other counters here.
    ''' </summary>
    <DataMember(Name:="cycles", Order:=8)> Public Property Cycles As Long
    <DataMember(Name:="failingSeconds", Order:=9)> Public Property FailingSeconds As Double
    <DataMember(Name:="lastFailure", Order:=10)> Public Property LastFailure As String
    <DataMember(Name:="blocked", Order:=11)> Public Property Blocked As String
End Class

<DataContract>
Public Class ServiceItemState
    <DataMember(Name:="name", Order:=1)> Public Property Name As String
    <DataMember(Name:="image", Order:=2)> Public Property Image As String
    <DataMember(Name:="windowsState", Order:=3)> Public Property WindowsState As String
    <DataMember(Name:="startType", Order:=4)> Public Property StartType As String
    ''' <summary>
    ''' RecoverySet and LastExitCode are nullable, so the JSON carries null when no value was set,
    ''' which a reader can tell apart from false or 0; the non-nullable RestartsToday and Expected
    ''' are always written as a number or a Boolean.
    ''' </summary>
    <DataMember(Name:="recoverySet", Order:=5)> Public Property RecoverySet As Boolean?
    <DataMember(Name:="restartsToday", Order:=6)> Public Property RestartsToday As Integer
    <DataMember(Name:="lastExitCode", Order:=7)> Public Property LastExitCode As Integer?
    <DataMember(Name:="expected", Order:=8)> Public Property Expected As Boolean
    <DataMember(Name:="lastUnexpectedStopUtc", Order:=9)> Public Property LastUnexpectedStopUtc As String
End Class

<DataContract>
Public Class DiskFree
    ''' <summary>
    ''' Every DiskFree member is nullable, so a figure that was never filled in is serialised as
    ''' null rather than 0.
    ''' </summary>
    <DataMember(Name:="data", Order:=1)> Public Property Data As Long?
    <DataMember(Name:="log", Order:=2)> Public Property Log As Long?
    <DataMember(Name:="dataPercent", Order:=3)> Public Property DataPercent As Integer?
    <DataMember(Name:="logPercent", Order:=4)> Public Property LogPercent As Integer?
End Class

<DataContract>
Public Class SqlState
    <DataMember(Name:="reachable", Order:=1)> Public Property Reachable As Boolean?
    <DataMember(Name:="lastOkUtc", Order:=2)> Public Property LastOkUtc As String
    <DataMember(Name:="lastErrorUtc", Order:=3)> Public Property LastErrorUtc As String
    <DataMember(Name:="lastErrorNumber", Order:=4)> Public Property LastErrorNumber As Integer?
    <DataMember(Name:="lastError", Order:=5)> Public Property LastError As String
    <DataMember(Name:="waitingForSqlSinceUtc", Order:=6)> Public Property WaitingForSqlSinceUtc As String
    <DataMember(Name:="liveDbSizeMB", Order:=7)> Public Property LiveDbSizeMB As Long?
    <DataMember(Name:="liveLogSizeMB", Order:=8)> Public Property LiveLogSizeMB As Long?
    <DataMember(Name:="archiveDbSizeMB", Order:=9)> Public Property ArchiveDbSizeMB As Long?
    ''' <summary>
    ''' Written as a nested JSON object under this key; if left as Nothing it is emitted as null
    ''' rather than omitted, because DataMember emits default values unless told otherwise.
    ''' </summary>
    <DataMember(Name:="diskFreeMB", Order:=10)> Public Property DiskFreeMB As DiskFree
    <DataMember(Name:="local", Order:=11)> Public Property Local As Boolean?
End Class

<DataContract>
Public Class ConnectionItemState
    ''' <summary>
    ''' Id is a plain Integer, so a connection whose Id was never set is written as 0, not null.
    ''' </summary>
    <DataMember(Name:="id", Order:=1)> Public Property Id As Integer
    <DataMember(Name:="name", Order:=2)> Public Property Name As String
    <DataMember(Name:="type", Order:=3)> Public Property Type As String
    <DataMember(Name:="target", Order:=4)> Public Property Target As String
    <DataMember(Name:="enabled", Order:=5)> Public Property Enabled As Boolean
    <DataMember(Name:="state", Order:=6)> Public Property State As String
    <DataMember(Name:="port", Order:=7)> Public Property Port As Integer?
    <DataMember(Name:="lastDataUtc", Order:=8)> Public Property LastDataUtc As String
    ''' <summary>
    ''' SilentSeconds and DownSeconds are Double?, giving null when no figure exists and fractional
    ''' seconds otherwise, whereas DroppedSinceStart is always a whole number.
    ''' </summary>
    <DataMember(Name:="silentSeconds", Order:=9)> Public Property SilentSeconds As Double?
    <DataMember(Name:="expectedQuietSeconds", Order:=10)> Public Property ExpectedQuietSeconds As Integer?
    <DataMember(Name:="droppedSinceStart", Order:=11)> Public Property DroppedSinceStart As Long
    <DataMember(Name:="lastErrorUtc", Order:=12)> Public Property LastErrorUtc As String
    <DataMember(Name:="lastError", Order:=13)> Public Property LastError As String
    <DataMember(Name:="downSeconds", Order:=14)> Public Property DownSeconds As Double?
    <DataMember(Name:="direction", Order:=15)> Public Property Direction As String
    <DataMember(Name:="connectEachTime", Order:=16)> Public Property ConnectEachTime As Boolean
End Class

<DataContract>
Public Class CallsState
    ''' <summary>
    ''' Open is always written as a number, 0 when unset, while OldestOpenAgeSeconds beside it is
    ''' nullable and can come through as null.
    ''' </summary>
    <DataMember(Name:="open", Order:=1)> Public Property Open As Integer
    <DataMember(Name:="oldestOpenAgeSeconds", Order:=2)> Public Property OldestOpenAgeSeconds As Double?
    <DataMember(Name:="openWithNoAttendant", Order:=3)> Public Property OpenWithNoAttendant As Integer
    <DataMember(Name:="lastReceivedUtc", Order:=4)> Public Property LastReceivedUtc As String
    <DataMember(Name:="receivedLastHour", Order:=5)> Public Property ReceivedLastHour As Integer
    <DataMember(Name:="stuck", Order:=6)> Public Property Stuck As Integer
End Class

<DataContract>
Public Class AttendantsState
    <DataMember(Name:="signedIn", Order:=1)> Public Property SignedIn As Integer
    ''' <summary>
    ''' Serialising emits null for Nothing and [] for an empty list; when read back, the
    ''' DataContract serializer does not run the class constructor, so a missing "zonesWithNobody"
    ''' key leaves this property Nothing rather than an empty list.
    ''' </summary>
    <DataMember(Name:="zonesWithNobody", Order:=2)> Public Property ZonesWithNobody As List(Of String)
    <DataMember(Name:="signInsPendingOver5Min", Order:=3)> Public Property SignInsPendingOver5Min As Integer
End Class
End Namespace
