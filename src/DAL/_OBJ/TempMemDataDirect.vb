' Represents the same TempMemDatas rows as TempMemData, but each stored value is read and written
' through the base class's GetValue and SetValue under a name from Prop, not kept in a field. It
' refers to its parent by the TempMember_ID number instead of an object and adds a SyncComplete
' flag. Through IMemberData it offers the same CardTime, CardTimePlus and NotTypeString views.
' SaveoneProperty hands a single named value to the TempMemDataDirectSv instance. The members
' serr, TempMember_Parent and EGM_Parent are plain members and do not pass through GetValue or
' SetValue.
Imports NMPApp
Imports [Shared]
Imports SQLLib

Namespace OBJ
  Public Class TempMemDataDirect
    Inherits SqlDirectObject
    Implements IMemberData

    ''' <summary>
    ''' Names used as keys for GetValue and SetValue; each property below looks up its value under
    ''' the matching entry, so renaming an entry changes which stored value that property sees.
    ''' </summary>
    Public Class lProp
      Inherits PropListBase
      Public ReadTime As String = "ReadTime"
      Public EGM_ID As String = "EGM_ID"
      Public TempMember_ID As String = "TempMember_ID"
      Public NotifyType As String = "NotifyType"
      Public Session_ID As String = "Session_ID"
      Public TimeCreated As String = "TimeCreated"
      Public MemberData_ID As String = "MemberData_ID"
      Public SyncComplete As String = "SyncComplete"
      Public MemberSession_ID As String = "MemberSession_ID"
      Public MeterData_ID As String = "MeterData_ID"
      Public MemberId As String = "MemberId"
      Public MemberName As String = "MemberName"

    End Class

    ''' <summary>
    ''' Built on the first use of Prop and shared by all instances.
    ''' </summary>
    Shared _Prop As lProp
    Public Shared ReadOnly Property Prop() As lProp
      Get
        If _Prop Is Nothing Then _Prop = New lProp
        Return _Prop
      End Get
    End Property

    Public Overridable Property MemberId() As String Implements IMemberData.MemberId
      Get
        ' Each getter passes a typed first argument with its key: Nothing for strings, 0 for
        ' numbers, False for the flag and #1/1/1900# for dates, matching the starting values
        ' TempMemData's fields use.
        Return GetValue(CObj(Nothing), Prop.MemberId)
      End Get
      Set(ByVal value As String)
        SetValue(value, Prop.MemberId)
      End Set
    End Property
    Public Overridable Property MemberName() As String Implements IMemberData.MemberName
      Get
        Return GetValue(CObj(Nothing), Prop.MemberName)
      End Get
      Set(ByVal value As String)
        SetValue(value, Prop.MemberName)
      End Set
    End Property

    Public Property MeterData_ID() As Long
      Get
        Return GetValue(CObj(0), Prop.MeterData_ID)
      End Get
      Set(ByVal value As Long)
        SetValue(value, Prop.MeterData_ID)
      End Set
    End Property
    Public Property MemberSession_ID() As Long
      Get
        Return GetValue(CObj(0), Prop.MemberSession_ID)
      End Get
      Set(ByVal value As Long)
        SetValue(value, Prop.MemberSession_ID)
      End Set
    End Property
    ''' <summary>
    ''' Exists only in this class; TempMemData has no matching flag.
    ''' </summary>
    Public Property SyncComplete() As Boolean
      Get
        Return GetValue(CObj(False), Prop.SyncComplete)
      End Get
      Set(ByVal value As Boolean)
        SetValue(value, Prop.SyncComplete)
      End Set
    End Property
    Public Property MemberData_ID() As Long
      Get
        Return GetValue(CObj(0), Prop.MemberData_ID)
      End Get
      Set(ByVal value As Long)
        SetValue(value, Prop.MemberData_ID)
      End Set
    End Property
    Public Overridable Property TimeCreated() As Date Implements IMemberData.TimeCreated
      Get
        Return GetValue(CObj(#1/1/1900#), Prop.TimeCreated)
      End Get
      Set(ByVal value As Date)
        SetValue(value, Prop.TimeCreated)
      End Set
    End Property
    Public Overridable Property ReadTime() As Date
      Get
        Return GetValue(CObj(#1/1/1900#), Prop.ReadTime)
      End Get
      Set(ByVal value As Date)
        SetValue(value, Prop.ReadTime)
      End Set
    End Property
    Public Overridable Property EGM_ID() As Integer Implements IMemberData.EGM_ID
      Get
        Return GetValue(CObj(0), Prop.EGM_ID)
      End Get
      Set(ByVal value As Integer)
        SetValue(value, Prop.EGM_ID)
      End Set
    End Property

    Public Overridable Property TempMember_ID() As Long
      Get
        Return GetValue(CObj(0), Prop.TempMember_ID)
      End Get
      Set(ByVal value As Long)
        SetValue(value, Prop.TempMember_ID)
      End Set
    End Property
    Public Overridable Property NotifyType() As NotifyTypes Implements IMemberData.NotifyType
      Get
        ' Passes the enum's zero value here, while TempMemData's field starts at
        ' NotifyTypes.Unknown.
        Return GetValue(CObj(CType(0, NotifyTypes)), Prop.NotifyType)
      End Get
      Set(ByVal value As NotifyTypes)
        SetValue(value, Prop.NotifyType)
      End Set
    End Property
    Public Overridable Property Session_ID() As Long Implements IMemberData.Session_ID
      Get
        Return GetValue(CObj(0), Prop.Session_ID)
      End Get
      Set(ByVal value As Long)
        SetValue(value, Prop.Session_ID)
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
        Dim d1 As DateTime = Me.TimeCreated
        ' Uses a greater-than test, so any TimeCreated at or before 1/1/1900 falls back to
        ' ReadTime; TempMemData's version falls back only on an exact match.
        Return If(d1 > #1/1/1900#, d1, ReadTime)
      End Get
    End Property
    Public Property serr As String Implements IMemberData.serr
    ''' <summary>
    ''' Not stored through SetValue; only the TempMember_ID number is kept under a Prop key.
    ''' </summary>
    Public Property TempMember_Parent As TempMember

    Public ReadOnly Property NotTypeString() As String Implements IMemberData.NotTypeString
      Get
        ' Reads through the NotifyType property, so the name comes from the stored value, with
        ' underscores turned into spaces as in TempMemData.
        Return NotifyType.ToString.Replace("_", " ")
      End Get
    End Property

    Public Overridable ReadOnly Property CardTimePlus() As Date Implements IMemberData.CardTimePlus
      Get
        Return CardTime.AddSeconds(3)
      End Get
    End Property
    ''' <summary>
    ''' Passes this object and the given name to the TempMemDataDirectSv instance; the entries in
    ''' Prop are the same keys the setters above write under.
    ''' </summary>
    Public Sub SaveoneProperty(ByVal sprop As String)

      Serv.TempMemDataDirectSv.Inst.SaveObjectOneProperty(Me, sprop)
    End Sub
    Public EGM_Parent As EGM
    Public ReadOnly Property MachineId As String
      Get
        ' Returns an empty string while no EGM is attached.
        If EGM_Parent IsNot Nothing Then Return EGM_Parent.MachineId
        Return ""
      End Get
    End Property
  End Class

End Namespace
