' Describes one restart record as a data contract: when it happened, the stage involved, the stuck
' time in whole seconds, the route taken and the acknowledgement time, all kept as plain values.
Namespace Health

    <Runtime.Serialization.DataContract> Public Class HungRestartEntry
        <Runtime.Serialization.DataMember(Name:="atUtc", Order:=1)> Public Property AtUtc As String
        <Runtime.Serialization.DataMember(Name:="stage", Order:=2)> Public Property Stage As String
        <Runtime.Serialization.DataMember(Name:="stuckSeconds", Order:=3)> Public Property StuckSeconds As Integer
        <Runtime.Serialization.DataMember(Name:="route", Order:=4)> Public Property Route As String
        <Runtime.Serialization.DataMember(Name:="acknowledgedUtc", Order:=5)> Public Property AcknowledgedUtc As String
    End Class

End Namespace
