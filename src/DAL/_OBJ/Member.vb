' Maps one row of the Members table to an object holding a member id, name, time added and site
' id, built on the SqlObject base class. Column names are available as strings through a shared
' lProp that is created lazily. Saving goes through the shared MemberSv instance.
Imports SQLLib

Namespace OBJ
Public Class Member
    Inherits SqlObject
    Private Shared _Prop As lProp
    ''' <summary>
    ''' Built on the first access and then reused for every later call, so all Member code sees the
    ''' same lProp.
    ''' </summary>
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then _Prop = New lProp
            Return _Prop
        End Get
    End Property
    ''' <summary>
    ''' Each string holds exactly its own field name, so column names can be passed around without
    ''' literal text.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase
        Public MemberId As String = "MemberId"
        Public Member_Name As String = "Member_Name"
        Public TimeAdded As String = "TimeAdded"
        Public Site_ID As String = "Site_ID"
    End Class

    Protected _MemberId As String
    Protected _Member_Name As String
    Protected _TimeAdded As Date
    Protected _Site_ID As Integer

    Public Overridable Property MemberId As String
        Get
            Return _MemberId
        End Get
        Set(value As String)
            _MemberId = value
        End Set
    End Property
    Public Overridable Property Member_Name As String
        Get
            Return _Member_Name
        End Get
        Set(value As String)
            _Member_Name = value
        End Set
    End Property
    Public Overridable Property TimeAdded As Date
        Get
            Return _TimeAdded
        End Get
        Set(value As Date)
            _TimeAdded = value
        End Set
    End Property
    Public Overridable Property Site_ID As Integer
        Get
            Return _Site_ID
        End Get
        Set(value As Integer)
            _Site_ID = value
        End Set
    End Property

    Overrides ReadOnly Property GetTableName As String
        Get
            Return "Members"
        End Get
    End Property
    ''' <summary>
    ''' The key column reported to the base class is TempMember_ID, which is none of the four mapped
    ''' properties above.
    ''' </summary>
    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "TempMember_ID"
        End Get
    End Property

    Shared ReadOnly Property Serv As DAL.Serv.MemberSv
        Get
            Return DAL.Serv.MemberSv.Inst
        End Get
    End Property

    ''' <summary>
    ''' Hands this object to the shared MemberSv instance; the write itself happens there.
    ''' </summary>
    Sub SaveMe()
        Serv.SaveObject(Me)
    End Sub
End Class
End Namespace
