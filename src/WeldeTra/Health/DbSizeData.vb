' Holds a database size snapshot as data contracts: one DbSizeState carries the edition, the
' limit, warning and critical sizes in MB and a list with one DbSizeItemState per database. The
' types only carry values; nothing here measures sizes or compares them with the thresholds.
Imports System.Runtime.Serialization

Namespace Health

    <DataContract>
    Public Class DbSizeState
        <DataMember(Name:="checkedUtc", Order:=1)> Public Property CheckedUtc As String
        ''' <summary>
        ''' Nullable, so an unknown answer can be serialized as null instead of being reported as
        ''' False.
        ''' </summary>
        <DataMember(Name:="express", Order:=2)> Public Property Express As Boolean?
        <DataMember(Name:="edition", Order:=3)> Public Property Edition As String
        <DataMember(Name:="limitMB", Order:=4)> Public Property LimitMB As Integer
        <DataMember(Name:="warnMB", Order:=5)> Public Property WarnMB As Integer
        <DataMember(Name:="criticalMB", Order:=6)> Public Property CriticalMB As Integer
        ''' <summary>
        ''' Starts empty for new instances, but deserialization skips initializers, so a payload
        ''' without this member leaves it Nothing.
        ''' </summary>
        <DataMember(Name:="databases", Order:=7)> Public Property Databases As List(Of DbSizeItemState) = New List(Of DbSizeItemState)()
        <DataMember(Name:="error", Order:=8)> Public Property [Error] As String
    End Class

    <DataContract>
    Public Class DbSizeItemState
        <DataMember(Name:="name", Order:=1)> Public Property Name As String
        <DataMember(Name:="role", Order:=2)> Public Property Role As String
        ''' <summary>
        ''' Nullable, so an item can omit its sizes, for example alongside Error, without implying
        ''' zero MB.
        ''' </summary>
        <DataMember(Name:="allocatedMB", Order:=3)> Public Property AllocatedMB As Long?
        <DataMember(Name:="usedMB", Order:=4)> Public Property UsedMB As Long?
        <DataMember(Name:="state", Order:=5)> Public Property State As String
        <DataMember(Name:="biggestTables", Order:=6)> Public Property BiggestTables As String
        <DataMember(Name:="error", Order:=7)> Public Property [Error] As String
    End Class

End Namespace
