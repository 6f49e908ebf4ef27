Namespace OBJ

''' <summary>
''' Record for the TempMembers table, keyed by TempMember_ID. CompareTo orders records by
''' Member_Name.
''' </summary>
Public Class TempMemberBP
    Inherits SQLLib.ObjectBased.BPDRObject
    Implements IComparable(Of TempMemberBP)
''' <summary>
''' Query helper for TempMemberBP records, reached through the shared DB property.
''' </summary>
Public Class DBF
    Inherits Serv.AMDBFGen(Of TempMemberBP)
#Region "Sample Database Functions"
    'this function will Select  a record form the table associated with this business Process
    Public Function GetoneofPK(Of t As {TempMemberBP, New})(ppk As Long) As t
        Dim sq = GetNewSelectquery()
        sq.Where(TempMemberBP.Prop.PrimaryKey, ppk, False)
        Dim dct = sq.GetDictFromQuery(Of t)(Me.srv, Nothing)

        ' The count check keeps Values(0) from running on an empty result.
        If (dct.Count > 0) Then
            Return dct.Values(0)
        Else
            Return Nothing
        End If

    End Function
    'Sample select function requesting a dictionary return the selected items must insert t statement 
    'to specify the type of items returned or override the query order by clause.
    Public Function getbyName(Of t As {TempMemberBP, New})(ByVal dt As DateTime) As Dictionary(Of Object, t)
        Dim sq = GetNewSelectquery()
        sq.OrderAscending(TempMemberBP.Prop.Member_Name, -1)
        sq.OrderDescending(TempMemberBP.Prop.TimeLastUpdate, -1)
        ' A dt of 1/1/1900 means no lower bound, so every row is returned.
        If dt <> #1/1/1900# Then

            sq.WhereGreaterOrEqual(TempMemberBP.Prop.TimeLastUpdate, dt, False)

        End If

        Return sq.GetDictFromQuery(Of t)(Me.srv, Nothing)
    End Function
    Public Function SampleSelecttDictionary(Of t As {TempMemberBP, New})() As Dictionary(Of Object, t)
        Dim sq = GetNewSelectquery()
        'use properties or Bpobject.builderPropss to choose fields in the where and Select statements sq.select() statement
        'if a select statement is used then a select list must be provided to insure
        'the select command builds correctly.
        Return sq.GetDictFromQuery(Of t)(Me.srv, Nothing)
    End Function
    Public Sub SampleDelete()
        Dim dquery = GetNewDeletequery()
        srv.ExecuteCommand(dquery.GetComand())
        dquery = Nothing
    End Sub
    Public Sub SampleUpdate()
        Dim uquery = GetNewUpdatequery()
        srv.ExecuteCommand(uquery.GetComand())
        uquery = Nothing
    End Sub
#End Region
End Class
#Region "Support functions and classes"

    ''' <summary>
    ''' Compares Member_Name only, so two records with the same name count as equal whatever their
    ''' other fields hold.
    ''' </summary>
    Public Function CompareTo(other As TempMemberBP) As Integer Implements IComparable(Of TempMemberBP).CompareTo
        If Me.Member_Name > other.Member_Name Then
            Return 1
        ElseIf Me.Member_Name = other.Member_Name Then
            Return 0
        Else
            Return -1
        End If
    End Function

    Public Class lProp
        Inherits SQLLib.ObjectBased.Bpobject.BPHolder

        Public Sub New()
            MyBase.New(GetType(TempMemberBP))

        End Sub
        Public MemberId As New SQLLib.ObjectBased.Bpobject.BuilderProp("MemberId")
        Public Member_Name As New SQLLib.ObjectBased.Bpobject.BuilderProp("Member_Name")
        Public TimeAdded As New SQLLib.ObjectBased.Bpobject.BuilderProp("TimeAdded")
        Public CardInOut As New SQLLib.ObjectBased.Bpobject.BuilderProp("CardInOut")
        Public TimeLastUpdate As New SQLLib.ObjectBased.Bpobject.BuilderProp("TimeLastUpdate")
        Public BCC As New SQLLib.ObjectBased.Bpobject.BuilderProp("BCC")
        Public Site_ID As New SQLLib.ObjectBased.Bpobject.BuilderProp("Site_ID")

    End Class
    ''' <summary>
    ''' Both shared objects are created on first use and then shared by every TempMemberBP.
    ''' </summary>
    Private Shared _dbf As DBF
    Private Shared _Prop As lProp


    Public Shared ReadOnly Property DB As DBF
        Get
            If _dbf Is Nothing Then
                _dbf = New DBF
            End If
            Return _dbf
        End Get
    End Property
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' Only the listed properties are written, e.g. SaveParamProps(Prop.Member_Name, Prop.BCC)
    ''' sends just those two columns.
    ''' </summary>
    Sub SaveParamProps(ParamArray sprops() As SQLLib.ObjectBased.Bpobject.BuilderProp)
        'this function takes a properties ans a parameter array and is passed to the database function.  the default
        'saves for this object by the property list only those properties listed in the parameter array and is executed immediately
        'note the BuilderProps must be declared in BPHolder
        'the Dbf save is located in DBFGen1
        DB.SaveObject(Me, sprops)
    End Sub
    Sub SaveProps(sprops As IEnumerable(Of SQLLib.ObjectBased.Bpobject.BuilderProp))
        'this function take a Builderproperty list and passes it to the database function.  the default is 
        'no saving by property list only those properties listed in the parameter array and is executed immediately
        'note the BuilderProps must be declared in BPHolder
        'the Dbf is located in DBFGen1
        DB.SaveObject(Me, sprops)
    End Sub

    Sub SaveoneProperty(sprop As SQLLib.ObjectBased.Bpobject.BuilderProp)
        'this function takes a Builderproperty list and passes it to the database functionsaving only the specified property
        'note the BuilderProps must be declared in BPHolder
        'the Dbf save is located in DBFGen1

        DB.SaveOneproperty(Me, sprop)
    End Sub
    Sub SaveMe()
        'this save save all the known properties set since the object was either read or defined
        'Dbf function located in DBFGen1
        DB.SaveObject(Me, Nothing)
    End Sub

    ''' <summary>
    ''' These names must match the database table and its key column.
    ''' </summary>
    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "TempMembers"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "TempMember_ID"
        End Get
    End Property

    Public Overrides Function GetNewBPholder() As SQLLib.ObjectBased.Bpobject.BPHolder
        Return New lProp
    End Function

#End Region
    ''' <summary>
    ''' The name strings passed to GetPropertyvalue and Setvalue must match the BuilderProp names
    ''' declared in lProp.
    ''' </summary>
    Public Overridable Property MemberId As [String]
        Get
            Return CStr(GetPropertyvalue(Nothing, "MemberId"))
        End Get
        Set
            Setvalue(value, "MemberId")

        End Set
    End Property
    Public Overridable Property Member_Name As [String]
        Get
            Return CStr(GetPropertyvalue(Nothing, "Member_Name"))
        End Get
        Set
            Setvalue(value, "Member_Name")

        End Set
    End Property
    Public Overridable Property TimeAdded As [DateTime]
        Get
            Return CDate(GetPropertyvalue(Nothing, "TimeAdded"))
        End Get
        Set
            Setvalue(value, "TimeAdded")

        End Set
    End Property
    Public Overridable Property CardInOut As Short
        Get
            Return CShort(GetPropertyvalue(Nothing, "CardInOut"))
        End Get
        Set
            Setvalue(value, "CardInOut")

        End Set
    End Property
    Public Overridable Property TimeLastUpdate As [DateTime]
        Get
            Return CDate(GetPropertyvalue(Nothing, "TimeLastUpdate"))
        End Get
        Set
            Setvalue(value, "TimeLastUpdate")

        End Set
    End Property
    Public Overridable Property BCC As Integer
        Get
            Return CInt(GetPropertyvalue(Nothing, "BCC"))
        End Get
        Set
            Setvalue(value, "BCC")

        End Set
    End Property
    Public Overridable Property Site_ID As Integer
        Get
            Return CInt(GetPropertyvalue(Nothing, "Site_ID"))
        End Get
        Set
            Setvalue(value, "Site_ID")

        End Set
    End Property
    ''' <summary>
    ''' Site_Parent is held only in this field and never passes through Setvalue, unlike the column
    ''' properties above.
    ''' </summary>
    Private _Site_Parent As Site
    Public Property Site_Parent As Site
        Get
            Return _Site_Parent
        End Get
        Set
            _Site_Parent = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns an empty string instead of failing when no parent site is attached.
    ''' </summary>
    Public ReadOnly Property SiteName As String
        Get
            If (Site_Parent Is Nothing) Then
                Return ""
            Else
                Return Site_Parent.SiteName
            End If
        End Get
    End Property


End Class
End Namespace
