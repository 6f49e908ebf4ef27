' Defines the serialized report-service health snapshot, where ReportServiceState extends
' StateBase and groups the worker, schedules, sends, history, compliance, email and clock sections
' into one contract. Each section is a plain data holder. The Name attributes fix the member names
' on the wire, and the Order values fix the sequence they are written in. Nothing here computes or
' checks values; callers fill the objects before they are serialized.
Imports System.Runtime.Serialization

Namespace Health

    ''' <summary>
    ''' Orders start at 20. Base-class data members are always written before derived ones, so these
    ''' members follow StateBase's members whatever order values that class uses.
    ''' </summary>
    <DataContract> Public Class ReportServiceState
        Inherits StateBase

        ''' <summary>
        ''' Each section is created up front, so a freshly built instance never serializes a null
        ''' section. Deserialization does not run these initializers, so members missing from the
        ''' input stay Nothing.
        ''' </summary>
        <DataMember(Name:="worker", Order:=20)> Public Property Worker As RsWorkerState = New RsWorkerState()
        <DataMember(Name:="schedules", Order:=21)> Public Property Schedules As SchedulesState = New SchedulesState()
        <DataMember(Name:="sends", Order:=22)> Public Property Sends As List(Of SendState) = New List(Of SendState)()
        <DataMember(Name:="history14d", Order:=23)> Public Property History14d As List(Of HistoryEntry) = New List(Of HistoryEntry)()
        <DataMember(Name:="compliance", Order:=24)> Public Property Compliance As ComplianceState = New ComplianceState()
        <DataMember(Name:="email", Order:=25)> Public Property Email As EmailState = New EmailState()
        <DataMember(Name:="clock", Order:=26)> Public Property Clock As ClockState = New ClockState()

    End Class

    ''' <summary>
    ''' Reports the worker's status as received values. Alive and LastTickAgeSeconds are independent
    ''' fields, so nothing here derives one from the other.
    ''' </summary>
    <DataContract> Public Class RsWorkerState
        <DataMember(Name:="alive", Order:=1)> Public Property Alive As Boolean
        <DataMember(Name:="lastTickAgeSeconds", Order:=2)> Public Property LastTickAgeSeconds As Double
        <DataMember(Name:="stage", Order:=3)> Public Property Stage As String
        <DataMember(Name:="consecutiveFailedCycles", Order:=4)> Public Property ConsecutiveFailedCycles As Integer
        <DataMember(Name:="backoffSeconds", Order:=5)> Public Property BackoffSeconds As Integer
        <DataMember(Name:="ticks", Order:=6)> Public Property Ticks As Long
        <DataMember(Name:="sendsHeld", Order:=7)> Public Property SendsHeld As String
    End Class

    <DataContract> Public Class BadSchedule
        <DataMember(Name:="id", Order:=1)> Public Property Id As Integer
        <DataMember(Name:="name", Order:=2)> Public Property Name As String
        <DataMember(Name:="reason", Order:=3)> Public Property Reason As String
    End Class

    ''' <summary>
    ''' LastLoadOk and LastLoadError describe the latest load only. Loaded, LoadedIds, NotHandledIds
    ''' and BadSchedules are set separately, and nothing here keeps the lists disjoint or the count
    ''' in step with LoadedIds.
    ''' </summary>
    <DataContract> Public Class SchedulesState
        <DataMember(Name:="loaded", Order:=1)> Public Property Loaded As Integer
        <DataMember(Name:="lastLoadUtc", Order:=2)> Public Property LastLoadUtc As String
        <DataMember(Name:="lastLoadOk", Order:=3)> Public Property LastLoadOk As Boolean
        <DataMember(Name:="lastLoadError", Order:=4)> Public Property LastLoadError As String
        <DataMember(Name:="badSchedules", Order:=5)> Public Property BadSchedules As List(Of BadSchedule) = New List(Of BadSchedule)()
        <DataMember(Name:="notHandledIds", Order:=6)> Public Property NotHandledIds As List(Of Integer) = New List(Of Integer)()
        <DataMember(Name:="loadedIds", Order:=7)> Public Property LoadedIds As List(Of Integer) = New List(Of Integer)()
    End Class

    ''' <summary>
    ''' Timestamps are preformatted strings, so this type does no date parsing or validation.
    ''' FailCount and NextRetryUtc are stored as given by the caller.
    ''' </summary>
    <DataContract> Public Class SendState
        <DataMember(Name:="id", Order:=1)> Public Property Id As Integer
        <DataMember(Name:="name", Order:=2)> Public Property Name As String
        <DataMember(Name:="lastAttemptUtc", Order:=3)> Public Property LastAttemptUtc As String
        <DataMember(Name:="lastResult", Order:=4)> Public Property LastResult As String
        <DataMember(Name:="failCount", Order:=5)> Public Property FailCount As Integer
        <DataMember(Name:="nextRetryUtc", Order:=6)> Public Property NextRetryUtc As String
        <DataMember(Name:="sentLate", Order:=7)> Public Property SentLate As Boolean
        <DataMember(Name:="lastSentUtc", Order:=8)> Public Property LastSentUtc As String
        <DataMember(Name:="lastSentPeriodEndUtc", Order:=9)> Public Property LastSentPeriodEndUtc As String
        <DataMember(Name:="lastError", Order:=10)> Public Property LastError As String
    End Class

    ''' <summary>
    ''' Each entry carries its own Id and Name, so the history list can be read without matching it
    ''' against Sends.
    ''' </summary>
    <DataContract> Public Class HistoryEntry
        <DataMember(Name:="id", Order:=1)> Public Property Id As Integer
        <DataMember(Name:="name", Order:=2)> Public Property Name As String
        <DataMember(Name:="periodEndUtc", Order:=3)> Public Property PeriodEndUtc As String
        <DataMember(Name:="result", Order:=4)> Public Property Result As String
        <DataMember(Name:="atUtc", Order:=5)> Public Property AtUtc As String
    End Class

    <DataContract> Public Class ComplianceState
        <DataMember(Name:="queue", Order:=1)> Public Property Queue As Integer
        ''' <summary>
        ''' Nullable, so the age can be absent, which a serialized 0 could not express.
        ''' </summary>
        <DataMember(Name:="oldestAgeSeconds", Order:=2)> Public Property OldestAgeSeconds As Double?
        <DataMember(Name:="lastResult", Order:=3)> Public Property LastResult As String
        <DataMember(Name:="lastResultUtc", Order:=4)> Public Property LastResultUtc As String
        <DataMember(Name:="lastError", Order:=5)> Public Property LastError As String
    End Class

    <DataContract> Public Class EmailState
        <DataMember(Name:="lastOkUtc", Order:=1)> Public Property LastOkUtc As String
        <DataMember(Name:="lastErrorUtc", Order:=2)> Public Property LastErrorUtc As String
        <DataMember(Name:="lastError", Order:=3)> Public Property LastError As String
        ''' <summary>
        ''' A plain Boolean, so it always serializes as True or False and never as null.
        ''' </summary>
        <DataMember(Name:="testMode", Order:=4)> Public Property TestMode As Boolean
    End Class

End Namespace
