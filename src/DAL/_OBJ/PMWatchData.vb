' Stores the latest reading of one watched counter for a machine in the PMWatchDatas table,
' holding the running value, its last increment and the increment since cash-in. Readings are
' grouped by WatchGroup and WatchType and linked to a machine, site, message and reset by ids. The
' static Prop list names the columns used for saving, Watchinfo carries a new set of counter
' values into SetWatchinfo, and the derived properties turn stored counts into display values.
' Instances sort by updatedTime.
Imports NMPApp
Imports SQLLib
Imports System.ComponentModel.DataAnnotations
Namespace OBJ
''' <summary>
''' watchdata holds latest value of series of watchdata events meesage and hisogry
''' </summary>
Public Class PMWatchData
    Inherits SqlObject
    Implements System.IComparable(Of PMWatchData)

#Region "Standard properties lists for this class. use these property names to control the db interfaces.   prop property"
    ''' <summary>
    ''' Created on first use and shared by all instances, since it only holds constant column names.
    ''' </summary>
    Private Shared _Prop As lProp

    Public Shared ReadOnly Property Prop() As lProp
        Get
            If _Prop Is Nothing Then _Prop = New lProp
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' Each string must match its property name, because these names are the column keys used when
    ''' saving.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase
        Public LongValue As String = "LongValue"
        Public Increment As String = "Increment"
        Public IncSinceCashIn As String = "IncSinceCashIn"
        Public WatchGroup As String = "WatchGroup"
        Public WatchType As String = "WatchType"
        Public updatedTime As String = "updatedTime"
        Public ReadTime As String = "ReadTime"
        Public Message_ID As String = "Message_ID"
        Public MessageGroup_ID As String = "MessageGroup_ID"
        Public EGM_ID As String = "EGM_ID"
        Public ResetNo As String = "ResetNo"
        Public ResetMsgID As String = "ResetMsgID"
        Public JackpotLevel As String = "JackpotLevel"
        Public Site_ID As String = "Site_ID"


    End Class
#End Region

    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "PMWatchDatas"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "PMWatchData_ID"
        End Get
    End Property

#Region "related functions for this class"
    ''' <summary>
    ''' Site_ID, EGM_ID and the message ids are stored as plain keys; only EGM_Parent links to a
    ''' loaded machine object.
    ''' </summary>
    Public Property Site_ID As Integer
    Public Property JackpotLevel As Int16
    Public Property ResetMsgID As Long
    Public Property ResetNo As Long
    'this will replace the egm number and egmgroup 
    Public Property EGM_ID As Integer

    ''' <summary>
    ''' Carries one set of counter values; SetWatchinfo takes the three counters from it, and
    ''' bWasTicketed has no matching property on this class.
    ''' </summary>
    Public Class Watchinfo
        Public LongValue As Long
        Public Increment As Long
        Public IncSinceCashIn As Long
        Public bWasTicketed As Boolean
        Public Sub New(longValue As Long, increment As Long, incSinceCashIn As Long, bwasticketed As Boolean)
            Me.LongValue = longValue
            Me.Increment = increment
            Me.IncSinceCashIn = incSinceCashIn
            Me.bWasTicketed = bwasticketed
        End Sub
    End Class
    ''' <summary>
    ''' Replaces all three counters together so the value, its increment and the cash-in total come
    ''' from the same reading.
    ''' </summary>
    Public Sub SetWatchinfo(wi As Watchinfo)
        LongValue = wi.LongValue
        Increment = wi.Increment
        IncSinceCashIn = wi.IncSinceCashIn

    End Sub

    Protected _LongValue As Long
    Public Overridable Property LongValue As Long
        Get
            Return _LongValue
        End Get
        Set(value As Long)
            _LongValue = value
        End Set
    End Property

    Protected _Increment As Long
    Public Overridable Property Increment As Long
        Get
            Return _Increment
        End Get
        Set(value As Long)
            _Increment = value
        End Set
    End Property

    Protected _IncSinceCashIn As Long
    Public Overridable Property IncSinceCashIn As Long
        Get
            Return _IncSinceCashIn
        End Get
        Set(value As Long)
            _IncSinceCashIn = value
        End Set
    End Property


    Protected _WatchGroup As WatchGoups
    Public Overridable Property WatchGroup As WatchGoups
        Get
            Return _WatchGroup
        End Get
        Set(value As WatchGoups)
            _WatchGroup = value
        End Set
    End Property

    Protected _WatchType As WatchTypes
    Public Overridable Property WatchType As WatchTypes
        Get
            Return _WatchType
        End Get
        Set(value As WatchTypes)
            _WatchType = value
        End Set
    End Property

    ''' <summary>
    ''' 1/1/1900 serves as the "not yet set" time, so an unset reading sorts before any real one in
    ''' CompareTo.
    ''' </summary>
    Protected _updatedTime As Date = #1/1/1900#
    Public Overridable Property updatedTime() As Date
        Get
            Return _updatedTime
        End Get
        Set(value As Date)
            _updatedTime = value
        End Set
    End Property

    Protected _ReadTime As Date = #1/1/1900#
    Public Overridable Property ReadTime() As Date
        Get
            Return _ReadTime
        End Get
        Set(value As Date)
            _ReadTime = value
        End Set
    End Property

    Protected _Message_ID As Long
    Public Overridable Property Message_ID As Long
        Get
            Return _Message_ID
        End Get
        Set(value As Long)
            _Message_ID = value
        End Set
    End Property

    Protected _MessageGroup_ID As Long
    Public Overridable Property MessageGroup_ID As Long
        Get
            Return _MessageGroup_ID
        End Get
        Set(value As Long)
            _MessageGroup_ID = value
        End Set
    End Property

    ''' <summary>
    ''' Orders by updatedTime ascending, so a sorted list ends with the newest reading.
    ''' </summary>
    Public Function CompareTo(other As PMWatchData) As Integer Implements IComparable(Of PMWatchData).CompareTo
        If updatedTime > other.updatedTime Then Return 1
        If updatedTime = other.updatedTime Then Return 0
        Return -1
    End Function


    ''' <summary>
    ''' The Display name gives this text property the same label as the enum it formats, with
    ''' underscores shown as spaces.
    ''' </summary>
    <Display(Name:="WatchType")>
    Public ReadOnly Property WatchTypeString() As String
        Get
            Return _WatchType.ToString.Replace("_", " ")
        End Get
    End Property

    <Display(Name:="WatchGroup")>
    Public ReadOnly Property WatchGroupString() As String
        Get
            Return _WatchGroup.ToString.Replace("_", " ")
        End Get
    End Property
#End Region

#Region "other properties"

    Public Property EGM_Parent As EGM
    ''' <summary>
    ''' Returns "" instead of failing when no parent machine is attached.
    ''' </summary>
    Public ReadOnly Property egmElectronicId As String
        Get
            If Not EGM_Parent Is Nothing Then
                Return EGM_Parent.egmElectronicId
            Else
                Return ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Meters readings are returned as stored, while every other group is divided by 100; VB's "/"
    ''' is floating division, so an Increment of 250 gives 2.5, not 2.
    ''' </summary>
    Public ReadOnly Property AbsoluteIncrement As Double
        Get
            If WatchGroup = WatchGoups.Meters Then Return Increment
            Return Increment / 100
        End Get

    End Property
    ''' <summary>
    ''' Uses the same rule as AbsoluteIncrement on the cash-in total, for example an IncSinceCashIn
    ''' of 1234 outside Meters gives 12.34.
    ''' </summary>
    Public ReadOnly Property AccumulatedIncrement As Double
        Get
            If WatchGroup = WatchGoups.Meters Then Return IncSinceCashIn
            Return IncSinceCashIn / 100
        End Get

    End Property
#End Region

End Class
End Namespace
