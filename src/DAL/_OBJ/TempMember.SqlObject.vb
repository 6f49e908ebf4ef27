' Describes a temporary member row in the TempMembers table, keyed by TempMember_ID. It holds a
' member id, a name, the time added, a parent Site and a BCC number. CalculateBCC is a shared
' helper that derives a checksum from a name. It does not set the BCC property, so a caller must
' assign the result.
Imports System

Imports SQLLib
Imports [Shared]

Namespace OBJ
  Public Class TempMember
    Inherits SqlObject
    Public Class lProp
      Inherits PropListBase
      Public MemberId As String = "MemberId"
      Public Member_Name As String = "Member_Name"
      Public TimeAdded As String = "TimeAdded"
      Public Site_Parent As String = "Site_Parent"
      Public BCC As String = "BCC"
    End Class

    Shared _Prop As lProp
    Public Shared ReadOnly Property Prop() As lProp
      Get
        If _Prop Is Nothing Then _Prop = New lProp
        Return _Prop
      End Get
    End Property
    ''' <summary>
    ''' Plain stored number; nothing in this class keeps it in step with Member_Name.
    ''' </summary>
    Public Property BCC As Integer
    ''' <summary>
    ''' Adds up the character codes that Asc returns for each character, so "AB" gives 65 + 66 =
    ''' 131. An empty or Nothing name gives 0, because Len returns 0 and the loop never runs. With
    ''' no As clause, the result is returned typed as Object.
    ''' </summary>
    Public Shared Function CalculateBCC(ByVal Member_Name As String)
      Dim i As Integer
      Dim nret As Integer
      Dim slen As Integer = Len(Member_Name)
      For i = 1 To slen
        nret += Asc(Mid(Member_Name, i, 1))
      Next i
      Return nret
    End Function
    Public Property Site_Parent() As Site
    Protected _MemberId As String
    Public Overridable Property MemberId() As String
      Get
        Return _MemberId
      End Get
      Set(ByVal value As String)
        _MemberId = value
      End Set
    End Property
    Protected _Member_Name As String
    Public Overridable Property Member_Name() As String
      Get
        Return _Member_Name
      End Get
      Set(ByVal value As String)
        _Member_Name = value
      End Set
    End Property
    Protected _TimeAdded As Date
    Public Overridable Property TimeAdded() As Date
      Get
        Return _TimeAdded
      End Get
      Set(ByVal value As Date)
        _TimeAdded = value
      End Set
    End Property
    Public Overrides ReadOnly Property GetTableName() As String
      Get
        Return "TempMembers"
      End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName() As String
      Get
        Return "TempMember_ID"
      End Get
    End Property
  End Class

End Namespace
