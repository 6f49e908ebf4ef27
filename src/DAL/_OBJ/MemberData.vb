' Holds one member card record at a machine as a row of MemberDatas, with its values in ordinary
' fields. It is exposed through IMemberData so callers can use it alongside MemberDataDirect. The
' card time is derived: TimeCreated when it has been set, otherwise ReadTime, and CardTimePlus
' adds three seconds to that. The machine is kept as an EGM object in EGM_Parent, and EGM_ID is
' read from it.
Imports NMPApp
Imports SQLLib
Imports SQLLib.ErrHandler
Imports SQLLib.GFSQL
Imports DAL.Serv

Namespace OBJ
Public Class MemberData
    Inherits SqlObject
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
    ''' Session_ID and MemberSession_ID are separate values, and only Session_ID belongs to
    ''' IMemberData.
    ''' </summary>
    Public Property MemberSession_ID As Long
    Public Overridable Property Session_ID() As Long Implements IMemberData.Session_ID
    Public Overridable Property TimeCreated() As DateTime = #1/1/1900# Implements IMemberData.TimeCreated
    Private _NotifyType As NotifyTypes = NotifyTypes.None
    Public Overridable Property NotifyType() As NotifyTypes Implements IMemberData.NotifyType
        Get
            Return _NotifyType
        End Get
        Set(Value As NotifyTypes)
            _NotifyType = Value
        End Set
    End Property
    ''' <summary>
    ''' Starts at CR.DateFMT.DATENOTSET rather than the 1/1/1900 literal used for TimeCreated, so
    ''' the two times mark "unset" differently.
    ''' </summary>
    Protected _ReadTime As DateTime = CR.DateFMT.DATENOTSET
    Public Overridable Property ReadTime As DateTime
        Get
            Return _ReadTime
        End Get
        Set(value As DateTime)
            _ReadTime = value
        End Set
    End Property
    Protected _EGM_Parent As EGM
    Public Overridable Property EGM_Parent As EGM
        Get
            Return _EGM_Parent
        End Get
        Set(value As EGM)
            _EGM_Parent = value
        End Set
    End Property
    Protected _MemberName As String
    Public Overridable Property MemberName() As String Implements IMemberData.MemberName
        Get
            Return _MemberName
        End Get
        Set(value As String)
            _MemberName = value
        End Set
    End Property
    Protected _CardString As String
    Public Overridable Property CardString As String
        Get
            Return _CardString
        End Get
        Set(value As String)
            _CardString = value
        End Set
    End Property
    Protected _MemberId As String
    Public Overridable Property MemberId() As String Implements IMemberData.MemberId
        Get
            Return _MemberId
        End Get
        Set(value As String)
            _MemberId = value
        End Set
    End Property
    Protected _ResetNo As Long
    Public Overridable Property ResetNo As Long
        Get
            Return _ResetNo
        End Get
        Set(value As Long)
            _ResetNo = value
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

    ''' <summary>
    ''' Example: if TimeCreated is left at 1/1/1900, this gives ReadTime; any other TimeCreated is
    ''' used even when ReadTime is later.
    ''' </summary>
    Public Overridable ReadOnly Property CardTime As DateTime Implements IMemberData.CardTime 'real time card
        Get
            Dim dt As DateTime = TimeCreated
            If dt = #1/1/1900# Then
                Return ReadTime
            End If
            Return dt
        End Get
    End Property
    ''' <summary>
    ''' The setter is empty, so assigning EGM_ID changes nothing; set EGM_Parent instead. Without a
    ''' parent the getter returns 0.
    ''' </summary>
    Public Overridable Property EGM_ID As Integer Implements IMemberData.EGM_ID
        Get
            If _EGM_Parent IsNot Nothing Then Return _EGM_Parent.PrimaryKey
            Return 0
        End Get
        Set(value As Integer)

        End Set
    End Property
    Public Overridable Property TimeCreatedString() As String = ""
    Public Overridable Property serr() As String = "" Implements IMemberData.serr
    ''' <summary>
    ''' Three seconds after CardTime, so a card time of 10:00:00 gives 10:00:03.
    ''' </summary>
    Public Overridable ReadOnly Property CardTimePlus As Date Implements IMemberData.CardTimePlus
        Get
            Return Me.CardTime.AddSeconds(3)
        End Get
    End Property

    ''' <summary>
    ''' Each value equals its property's name; TimeCreatedString and serr have no entry here.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase
        Public ReadTime As String = "ReadTime"
        Public EGM_Parent As String = "EGM_Parent"
        Public MemberName As String = "MemberName"
        Public CardString As String = "CardString"
        Public MemberId As String = "MemberId"
        Public ResetNo As String = "ResetNo"
        Public NotifyType As String = "NotifyType"
        Public TimeCreated As String = "TimeCreated"
        Public Session_ID As String = "Session_ID"
        Public MemberSession_ID As String = "MemberSession_ID"
    End Class
End Class


End Namespace
