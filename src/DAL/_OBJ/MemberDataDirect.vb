' Stores the same MemberDatas row and IMemberData contract as MemberData, but as a SqlDirectObject
' whose properties go through the base GetValue and SetValue calls, keyed by column name. Here the
' machine is stored as the EGM_ID integer column. EGM_Parent is a separate in-memory property that
' GMID, MachineId and ToString draw on. CardTime and CardTimePlus follow the same rule as in
' MemberData: TimeCreated unless it is 1/1/1900, then ReadTime, with three seconds added for
' CardTimePlus.
Imports NMPApp
Imports SQLLib
Imports SQLLib.ErrHandler
Imports SQLLib.GFSQL
Imports DAL.Serv

Namespace OBJ
Public Class MemberDataDirect
    Inherits SqlDirectObject
    Implements IMemberData

    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property
    ''' <summary>
    ''' Properties hand GetValue different first arguments: 0 here, 1/1/1900 for TimeCreated, None
    ''' for NotifyType, and Nothing for the rest. CLng, CInt and CDate turn a Nothing result into 0
    ''' or DateTime.MinValue.
    ''' </summary>
    Public Overridable Property Session_ID As Long Implements IMemberData.Session_ID
        Get
            Return CLng(GetValue(0, "Session_ID"))
        End Get
        Set(Value As Long)
            MyBase.SetValue(Value, "Session_ID")
        End Set
    End Property
    Public Property TimeCreated As DateTime Implements IMemberData.TimeCreated
        Get
            Return CDate(GetValue(#1/1/1900#, "TimeCreated"))
        End Get
        Set(Value As DateTime)
            MyBase.SetValue(Value, "TimeCreated")
        End Set
    End Property
    Public Property NotifyType As NotifyTypes Implements IMemberData.NotifyType
        Get
            Return CType(GetValue(NotifyTypes.None, "NotifyType"), NotifyTypes)
        End Get
        Set(Value As NotifyTypes)
            MyBase.SetValue(Value, "NotifyType")
        End Set
    End Property
    Public Overridable Property ReadTime() As DateTime
        Get
            Return CDate(GetValue(Nothing, "ReadTime"))
        End Get
        Set(value As DateTime)
            MyBase.SetValue(value, "ReadTime")
        End Set
    End Property
    ''' <summary>
    ''' A stored column: setting it writes through SetValue, but it neither loads nor changes
    ''' EGM_Parent.
    ''' </summary>
    Public Overridable Property EGM_ID() As Integer Implements IMemberData.EGM_ID
        Get
            Return CInt(GetValue(Nothing, "EGM_ID"))
        End Get
        Set(Value As Integer)
            MyBase.SetValue(Value, "EGM_ID")
        End Set
    End Property
    Public Overridable Property MemberName As String Implements IMemberData.MemberName
        Get
            Return CStr(GetValue(Nothing, "MemberName"))
        End Get
        Set(Value As String)
            MyBase.SetValue(Value, "MemberName")
        End Set
    End Property
    Public Overridable Property CardString() As String
        Get
            Return CStr(GetValue(Nothing, "CardString"))
        End Get
        Set(value As String)
            MyBase.SetValue(value, "CardString")
        End Set
    End Property
    Public Overridable Property MemberId As String Implements IMemberData.MemberId
        Get
            Return CStr(GetValue(Nothing, "MemberId"))
        End Get
        Set(Value As String)
            MyBase.SetValue(Value, "MemberId")
        End Set
    End Property
    Public Overridable Property ResetNo() As Long
        Get
            Return CLng(GetValue(Nothing, "ResetNo"))
        End Get
        Set(value As Long)
            MyBase.SetValue(value, "ResetNo")
        End Set
    End Property

    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "MemberDatas"
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "MemberData_ID"
        End Get
    End Property
    Public ReadOnly Property NotTypeString() As String Implements IMemberData.NotTypeString
        Get
            Return NotifyType.ToString.Replace("_", " ")
        End Get
    End Property

    Public ReadOnly Property CardTime As DateTime Implements IMemberData.CardTime 'real time card
        Get
            Dim dt As DateTime = TimeCreated
            If dt = #1/1/1900# Then
                Return ReadTime
            End If
            Return dt
        End Get
    End Property
    ''' <summary>
    ''' A plain auto-property with no column name and no lProp entry.
    ''' </summary>
    Public Property serr() As String Implements IMemberData.serr
    Public ReadOnly Property CardTimePlus As Date Implements IMemberData.CardTimePlus
        Get
            Return Me.CardTime.AddSeconds(3)
        End Get
    End Property
    ''' <summary>
    ''' Not tied to EGM_ID. It stays Nothing until a caller assigns it, and until then GMID and
    ''' MachineId return "".
    ''' </summary>
    Public Property EGM_Parent As EGM
    Public ReadOnly Property GMID As String
        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.egmElectronicId
            End If
            Return ""
        End Get
    End Property
    Public ReadOnly Property MachineId As String
        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.MachineId
            End If
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' Joins the short time of CardTime from AusShortTime, the member name, the member id,
    ''' MachineId ("" when there is no EGM_Parent) and the notify type with underscores as spaces.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return CardTime.AusShortTime & " " & MemberName & " Member id " & MemberId & " machinid " & MachineId & " type " & NotTypeString

    End Function

    ''' <summary>
    ''' Unlike MemberData.lProp, this list has EGM_ID in place of EGM_Parent and no
    ''' MemberSession_ID.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase
        Public ReadTime As String = "ReadTime"
        Public EGM_ID As String = "EGM_ID"
        Public MemberName As String = "MemberName"
        Public CardString As String = "CardString"
        Public MemberId As String = "MemberId"
        Public ResetNo As String = "ResetNo"
        Public NotifyType As String = "NotifyType"
        Public TimeCreated As String = "TimeCreated"
        Public Session_ID As String = "Session_ID"
    End Class
End Class


End Namespace
