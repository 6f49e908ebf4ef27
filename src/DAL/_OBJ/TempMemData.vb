' Holds a member card record for the TempMemDatas table, keyed by TempMemData_ID. Every value is
' kept in ordinary fields or auto-properties on the object itself. The IMemberData members let
' callers treat it like the other member-data classes, and CardTime, CardTimePlus and
' NotTypeString derive display values from the stored fields. Date fields start at #1/1/1900#,
' which CardTime treats as "not set" when choosing between TimeCreated and ReadTime. The parent
' TempMember and EGM are plain object links, and GMID and MachineId read through the EGM link.
Imports NMPApp

Imports [Shared]
Imports SQLLib

Namespace OBJ
  Public Class TempMemData
    Inherits SqlObject
    Implements IMemberData

    ''' <summary>
    ''' Each field holds a column or property name equal to its own field name, so callers can refer
    ''' to columns through Prop instead of literal strings.
    ''' </summary>
    Public Class lProp
      Inherits PropListBase
      Public EGM_ID As String = "EGM_ID"
      Public TempMember_Parent As String = "TempMember_Parent"
      Public NotifyType As String = "NotifyType"
      Public Session_ID As String = "Session_ID"
      Public TimeCreated As String = "TimeCreated"
      Public ReadTime As String = "ReadTime"
      Public MemberData_ID As String = "MemberData_ID"
      Public MemberSession_ID As String = "MemberSession_ID"
      Public MeterData_ID As String = "MeterData_ID"
      Public MemberId As String = "MemberId"
      Public MemberName As String = "MemberName"

    End Class

    ''' <summary>
    ''' Created on the first read of Prop and then shared by every instance of the class.
    ''' </summary>
    Shared _Prop As lProp
    Public Shared ReadOnly Property Prop() As lProp
      Get
        If _Prop Is Nothing Then _Prop = New lProp
        Return _Prop
      End Get
    End Property
    Public Overridable Property MemberId() As String Implements IMemberData.MemberId
    Public Overridable Property MemberName() As String Implements IMemberData.MemberName
    Private _MeterData_ID As Long
    Public Property MeterData_ID() As Long
      Get
        Return _MeterData_ID
      End Get
      Set(ByVal value As Long)
        _MeterData_ID = value
      End Set
    End Property
    Private _MemberSession_ID As Long
    Public Property MemberSession_ID() As Long
      Get
        Return _MemberSession_ID
      End Get
      Set(ByVal value As Long)
        _MemberSession_ID = value
      End Set
    End Property
    Private _MemberData_ID As Long
    Public Property MemberData_ID() As Long
      Get
        Return _MemberData_ID
      End Get
      Set(ByVal value As Long)
        _MemberData_ID = value
      End Set
    End Property
    Private _ReadTime As Date = #1/1/1900#
    Public Property ReadTime() As Date
      Get
        Return _ReadTime
      End Get
      Set(ByVal value As Date)
        _ReadTime = value
      End Set
    End Property
    ''' <summary>
    ''' Starts at the #1/1/1900# sentinel, so CardTime falls back to ReadTime until a real creation
    ''' time is set.
    ''' </summary>
    Public Property TimeCreated() As Date = #1/1/1900# Implements IMemberData.TimeCreated

    Protected _EGM_ID As Integer
    Public Overridable Property EGM_ID() As Integer Implements IMemberData.EGM_ID
      Get
        Return _EGM_ID
      End Get
      Set(ByVal value As Integer)
        _EGM_ID = value
      End Set
    End Property


    ''' <summary>
    ''' Holds the owning TempMember as an object link, whereas TempMemDataDirect keeps only a
    ''' TempMember_ID number.
    ''' </summary>
    Protected _TempMember_Parent As TempMember
    Public Overridable Property TempMember_Parent() As TempMember
      Get
        Return _TempMember_Parent
      End Get
      Set(ByVal value As TempMember)
        _TempMember_Parent = value
      End Set
    End Property

    ''' <summary>
    ''' Starts as NotifyTypes.Unknown until a type is assigned; NotTypeString reads this field
    ''' directly rather than the property.
    ''' </summary>
    Protected _NotifyType As NotifyTypes = NotifyTypes.Unknown
    Public Overridable Property NotifyType() As NotifyTypes Implements IMemberData.NotifyType
      Get
        Return _NotifyType
      End Get
      Set(ByVal value As NotifyTypes)
        _NotifyType = value
      End Set
    End Property

    Protected _Session_ID As Long
    Public Overridable Property Session_ID() As Long Implements IMemberData.Session_ID
      Get
        Return _Session_ID
      End Get
      Set(ByVal value As Long)
        _Session_ID = value
      End Set
    End Property


    Public Overrides ReadOnly Property GetTableName() As String
      Get
        Return "TempMemDatas"
      End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName() As String
      Get
        Return "TempMemData_ID"
      End Get
    End Property
    Public Overridable ReadOnly Property CardTime() As Date Implements IMemberData.CardTime
      Get
        Dim d1 As Date = Me.TimeCreated
        ' Only the exact sentinel triggers the fallback: a TimeCreated of 1/1/1900 returns
        ' ReadTime, while any other date, even an earlier one, is returned as is.
        Return If(d1 = #1/1/1900#, Me.ReadTime, d1)
      End Get
    End Property
    Public ReadOnly Property NotTypeString() As String Implements IMemberData.NotTypeString
      Get
        ' Uses the enum member's name with underscores turned into spaces, so a member named A_B
        ' displays as "A B"; a value with no named member shows as its number.
        Return _NotifyType.ToString.Replace("_", " ")
      End Get
    End Property
    Public Property serr As String Implements IMemberData.serr
    Public ReadOnly Property CardTimePlus() As Date Implements IMemberData.CardTimePlus
      Get
        ' Adds three seconds to whichever time CardTime picked, so 10:00:00 becomes 10:00:03.
        Return CardTime.AddSeconds(3)
      End Get
    End Property
    Public EGM_Parent As EGM
    Public ReadOnly Property GMID As String
      Get
        ' Both GMID and MachineId return an empty string rather than Nothing while no EGM is
        ' attached.
        If EGM_Parent IsNot Nothing Then Return EGM_Parent.egmElectronicId
        Return ""
      End Get
    End Property
    Public ReadOnly Property MachineId As String
      Get
        If EGM_Parent IsNot Nothing Then Return EGM_Parent.MachineId
        Return ""
      End Get
    End Property

  End Class

End Namespace
