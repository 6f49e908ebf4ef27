' Defines the data contracts that make up one service health snapshot: NmServiceState is the root,
' and each of its members holds one section, such as mobile push, scheduled reports, archive,
' application log, licence or upgrade status. Several section types are declared elsewhere. Each
' DataMember attribute fixes the serialized key and its position, so the wire names stay camelCase
' whatever the property is called. Timestamps are carried as plain strings, so their format is set
' by whatever code fills them in.
Imports System.Runtime.Serialization

Namespace Health

    ''' <summary>
    ''' The counts are plain Integers that default to zero, while the heartbeat flag is nullable so
    ''' a missing result can be sent as null rather than False.
    ''' </summary>
    <DataContract()>
    Public Class MobileState
        <DataMember(Name:="appServerHeartbeatOk", Order:=1)> Public Property AppServerHeartbeatOk As Boolean?
        <DataMember(Name:="pushFailuresLastHour", Order:=2)> Public Property PushFailuresLastHour As Integer
        <DataMember(Name:="lastPushFailureUtc", Order:=3)> Public Property LastPushFailureUtc As String
        <DataMember(Name:="pushesLastHour", Order:=4)> Public Property PushesLastHour As Integer
        <DataMember(Name:="lastHeartbeatOkUtc", Order:=5)> Public Property LastHeartbeatOkUtc As String
    End Class

    <DataContract()>
    Public Class ReportItemState
        ''' <summary>
        ''' One entry per report in ReportsState.Items. Readers match on the Name strings, not on
        ''' the property names, so renaming a property is harmless but changing a Name breaks the
        ''' contract.
        ''' </summary>
        <DataMember(Name:="id", Order:=1)> Public Property Id As Integer
        <DataMember(Name:="name", Order:=2)> Public Property Name As String
        <DataMember(Name:="every", Order:=3)> Public Property [Every] As String
        <DataMember(Name:="lastDueUtc", Order:=4)> Public Property LastDueUtc As String
        <DataMember(Name:="lastReportedEndUtc", Order:=5)> Public Property LastReportedEndUtc As String
        <DataMember(Name:="state", Order:=6)> Public Property State As String
        <DataMember(Name:="overdueMinutes", Order:=7)> Public Property OverdueMinutes As Integer
        <DataMember(Name:="missedPeriods14d", Order:=8)> Public Property MissedPeriods14d As Integer
        <DataMember(Name:="type", Order:=9)> Public Property Type As String
        <DataMember(Name:="detail", Order:=10)> Public Property Detail As String
    End Class

    <DataContract()>
    Public Class ReportsState
        <DataMember(Name:="checkedUtc", Order:=1)> Public Property CheckedUtc As String
        <DataMember(Name:="active", Order:=2)> Public Property Active As Integer
        <DataMember(Name:="overdue", Order:=3)> Public Property Overdue As Integer
        <DataMember(Name:="failing", Order:=4)> Public Property Failing As Integer
        ''' <summary>
        ''' Both are nullable so an unknown queue size or age can be carried as null, kept apart
        ''' from a real zero.
        ''' </summary>
        <DataMember(Name:="complianceQueue", Order:=5)> Public Property ComplianceQueue As Integer?
        <DataMember(Name:="complianceOldestAgeSeconds", Order:=6)> Public Property ComplianceOldestAgeSeconds As Double?
        <DataMember(Name:="lastEmailOkUtc", Order:=7)> Public Property LastEmailOkUtc As String
        <DataMember(Name:="lastEmailErrorUtc", Order:=8)> Public Property LastEmailErrorUtc As String
        ''' <summary>
        ''' The initializer only runs when code constructs the object. DataContractSerializer
        ''' creates instances without running constructors or field initializers, so a deserialized
        ''' payload that lacks "items" leaves this list Nothing.
        ''' </summary>
        <DataMember(Name:="items", Order:=9)> Public Property Items As New List(Of ReportItemState)()
        <DataMember(Name:="checkOk", Order:=10)> Public Property CheckOk As Boolean
        <DataMember(Name:="checkError", Order:=11)> Public Property CheckError As String
        <DataMember(Name:="lastEmailError", Order:=12)> Public Property LastEmailError As String
    End Class

    ''' <summary>
    ''' The nullable members keep unknown values distinct from False or zero. Configured and
    ''' LastArchivedDateUnreadable are plain Booleans and read False when never set.
    ''' </summary>
    <DataContract()>
    Public Class ArchiveState
        <DataMember(Name:="lastArchivedDate", Order:=1)> Public Property LastArchivedDate As String
        <DataMember(Name:="behindDays", Order:=2)> Public Property BehindDays As Integer?
        <DataMember(Name:="archiverState", Order:=3)> Public Property ArchiverState As String
        <DataMember(Name:="repairNeeded", Order:=4)> Public Property RepairNeeded As Boolean?
        <DataMember(Name:="sensorArchiveBehindDays", Order:=5)> Public Property SensorArchiveBehindDays As Integer?
        <DataMember(Name:="configured", Order:=6)> Public Property Configured As Boolean
        <DataMember(Name:="keepDays", Order:=7)> Public Property KeepDays As Integer?
        <DataMember(Name:="checkedUtc", Order:=8)> Public Property CheckedUtc As String
        <DataMember(Name:="lastArchivedDateUnreadable", Order:=9)> Public Property LastArchivedDateUnreadable As Boolean
    End Class

    <DataContract()>
    Public Class AppLogState
        <DataMember(Name:="errorsLastHour", Order:=1)> Public Property ErrorsLastHour As Integer
        <DataMember(Name:="lastErrorUtc", Order:=2)> Public Property LastErrorUtc As String
        <DataMember(Name:="lastErrorText", Order:=3)> Public Property LastErrorText As String
    End Class

    <DataContract()>
    Public Class LicenceState
        <DataMember(Name:="registered", Order:=1)> Public Property Registered As Boolean?
        <DataMember(Name:="expiresUtc", Order:=2)> Public Property ExpiresUtc As String
        <DataMember(Name:="note", Order:=3)> Public Property Note As String
    End Class

    <DataContract()>
    Public Class UpgradeState
        <DataMember(Name:="installedVersion", Order:=1)> Public Property InstalledVersion As String
        <DataMember(Name:="lastUpgradeUtc", Order:=2)> Public Property LastUpgradeUtc As String
        ''' <summary>
        ''' Nullable so a run with no recorded exit code is not mistaken for one that exited with 0.
        ''' </summary>
        <DataMember(Name:="lastUpgradeExitCode", Order:=3)> Public Property LastUpgradeExitCode As Integer?
        <DataMember(Name:="lastRunMode", Order:=4)> Public Property LastRunMode As String
        <DataMember(Name:="lastRunMeaning", Order:=5)> Public Property LastRunMeaning As String
        <DataMember(Name:="lastRunVersion", Order:=6)> Public Property LastRunVersion As String
        <DataMember(Name:="lastRunEndedUtc", Order:=7)> Public Property LastRunEndedUtc As String
    End Class

    ''' <summary>
    ''' Order values start at 20, which leaves lower numbers unused in this type. Data contract
    ''' serialization writes the members of StateBase before these regardless of their Order values.
    ''' </summary>
    <DataContract()>
    Public Class NmServiceState
        Inherits StateBase
        ''' <summary>
        ''' Sections with a New initializer are non-null in freshly built instances. The same
        ''' deserialization rule as ReportsState.Items applies, though: a payload missing a section
        ''' leaves it Nothing, so readers cannot assume these are set.
        ''' </summary>
        <DataMember(Name:="worker", Order:=20)> Public Property Worker As New NmWorkerState()
        <DataMember(Name:="services", Order:=21)> Public Property Services As New List(Of ServiceItemState)()
        <DataMember(Name:="sql", Order:=22)> Public Property Sql As New SqlState()
        <DataMember(Name:="clock", Order:=23)> Public Property Clock As New ClockState()
        <DataMember(Name:="connections", Order:=24)> Public Property Connections As New List(Of ConnectionItemState)()
        ''' <summary>
        ''' Calls, Attendants and DbSize have no initializer, so they are Nothing until some code
        ''' assigns them, even on a newly constructed object.
        ''' </summary>
        <DataMember(Name:="calls", Order:=25)> Public Property Calls As CallsState
        <DataMember(Name:="attendants", Order:=26)> Public Property Attendants As AttendantsState
        <DataMember(Name:="mobile", Order:=27)> Public Property Mobile As New MobileState()
        <DataMember(Name:="reports", Order:=28)> Public Property Reports As New ReportsState()
        <DataMember(Name:="archive", Order:=29)> Public Property Archive As New ArchiveState()
        <DataMember(Name:="appLog", Order:=30)> Public Property AppLog As New AppLogState()
        <DataMember(Name:="licence", Order:=31)> Public Property Licence As New LicenceState()
        <DataMember(Name:="upgrade", Order:=32)> Public Property Upgrade As New UpgradeState()
        <DataMember(Name:="lastWatchdogAction", Order:=33)> Public Property LastWatchdogAction As New WatchdogActionState()
        <DataMember(Name:="reportServiceFile", Order:=34)> Public Property ReportServiceFile As String
        ''' <summary>
        ''' Declared as Long rather than Integer, which gives this 24-hour count a 64-bit range.
        ''' </summary>
        <DataMember(Name:="alertsDroppedLast24h", Order:=35)> Public Property AlertsDroppedLast24h As Long
        <DataMember(Name:="dbSize", Order:=36)> Public Property DbSize As DbSizeState
    End Class

End Namespace
