' Maps rows of the TempMembers table to TempMemberBP objects holding MemberId, Member_Name, two
' timestamps, CardInOut, BCC and Site_ID. Values pass through the base class using string keys
' that match the lProp entries, and the shared DB object builds the queries that load one row by
' primary key or an ordered, optionally date-filtered set. Instances sort by Member_Name through
' CompareTo, while SiteName reads from a Site object attached through Site_Parent rather than from
' a stored column.
Imports CR.Tools

Namespace OBJ
    Public Class TempMemberBP
        Inherits SQLLib.ObjectBased.BPDRObject
        Implements IComparable(Of TempMemberBP)

        Private Shared _dbf As DBF
        ''' <summary>
        ''' Created on first access and shared by every TempMemberBP, so all save and query calls
        ''' use one DBF instance.
        ''' </summary>
        Public Shared ReadOnly Property DB() As DBF
            Get
                If _dbf Is Nothing Then
                    _dbf = New DBF
                End If
                Return _dbf
            End Get
        End Property

        ''' <summary>
        ''' These save methods hand this object to the shared DB, passing a parameter list of
        ''' properties, an enumerable of them, a single property, or none.
        ''' </summary>
        Public Sub SaveParamProps(ByVal ParamArray sprops() As SQLLib.ObjectBased.Bpobject.BuilderProp)
            DB.SaveObject(Me, sprops)
        End Sub

        Public Sub SaveProps(ByVal sprops As IEnumerable(Of SQLLib.ObjectBased.Bpobject.BuilderProp))
            DB.SaveObject(Me, sprops)
        End Sub

        Public Sub SaveoneProperty(ByVal sprop As SQLLib.ObjectBased.Bpobject.BuilderProp)
            DB.SaveOneproperty(Me, sprop)
        End Sub
        Public Sub SaveMe()
            DB.SaveObject(Me)
        End Sub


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
        ''' <summary>
        ''' Returns a fresh lProp on each call, while Prop below is created once and shared.
        ''' </summary>
        Public Overrides Function GetNewBPholder() As SQLLib.ObjectBased.Bpobject.BPHolder
            Return New lProp
        End Function

        ''' <summary>
        ''' Orders by Member_Name using VB string operators, where Nothing compares equal to an
        ''' empty string. other is dereferenced, so it must not be Nothing.
        ''' </summary>
        Public Function CompareTo(other As TempMemberBP) As Integer Implements IComparable(Of TempMemberBP).CompareTo
            If Member_Name > other.Member_Name Then Return 1
            If Member_Name = other.Member_Name Then Return 0
            Return -1
        End Function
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
        ''' Each BuilderProp name must match the key that the corresponding property below passes to
        ''' GetPropertyvalue and Setvalue.
        ''' </summary>
        Public Class lProp
            Inherits SQLLib.ObjectBased.Bpobject.BPHolder
            Public MemberId As New SQLLib.ObjectBased.Bpobject.BuilderProp("MemberId")
            Public Member_Name As New SQLLib.ObjectBased.Bpobject.BuilderProp("Member_Name")
            Public TimeAdded As New SQLLib.ObjectBased.Bpobject.BuilderProp("TimeAdded")
            Public CardInOut As New SQLLib.ObjectBased.Bpobject.BuilderProp("CardInOut")
            Public TimeLastUpdate As New SQLLib.ObjectBased.Bpobject.BuilderProp("TimeLastUpdate")
            Public BCC As New SQLLib.ObjectBased.Bpobject.BuilderProp("BCC")
            Public Site_ID As New SQLLib.ObjectBased.Bpobject.BuilderProp("Site_ID")


            Public Sub New()
                MyBase.New(GetType(TempMemberBP))
            End Sub
        End Class
        Public Overridable Property MemberId As String
            Get
                Return MyBase.GetPropertyvalue(Nothing, "MemberId")
            End Get
            Set(value As String)
                Setvalue(value, "MemberId")
            End Set
        End Property
        Public Overridable Property Member_Name As String
            Get
                Return MyBase.GetPropertyvalue(Nothing, "Member_Name")
            End Get
            Set(value As String)
                Setvalue(value, "Member_Name")
            End Set
        End Property
        Public Overridable Property TimeAdded As DateTime
            Get
                Return MyBase.GetPropertyvalue(Nothing, "TimeAdded")
            End Get
            Set(value As DateTime)
                Setvalue(value, "TimeAdded")
            End Set
        End Property
        Public Overridable Property CardInOut As Short
            Get
                Return MyBase.GetPropertyvalue(Nothing, "CardInOut")
            End Get
            Set(value As Short)
                Setvalue(value, "CardInOut")
            End Set
        End Property
        Public Overridable Property TimeLastUpdate As Date
            Get
                Return MyBase.GetPropertyvalue(Nothing, "TimeLastUpdate")
            End Get
            Set(value As Date)
                Setvalue(value, "TimeLastUpdate")
            End Set
        End Property
        Public Overridable Property BCC As Integer
            Get
                Return MyBase.GetPropertyvalue(Nothing, "BCC")
            End Get
            Set(value As Integer)
                Setvalue(value, "BCC")
            End Set
        End Property
        Public Overridable Property Site_ID As Integer
            Get
                Return MyBase.GetPropertyvalue(Nothing, "Site_ID")
            End Get
            Set(value As Integer)
                Setvalue(value, "Site_ID")
            End Set
        End Property

        ''' <summary>
        ''' Held as an ordinary property, not through Setvalue, and it has no lProp entry.
        ''' </summary>
        Public Property Site_Parent As Site
        Public ReadOnly Property SiteName As String
            Get
                ' Returns an empty string until a Site is attached.
                If Site_Parent IsNot Nothing Then Return Site_Parent.SiteName
                Return ""
            End Get
        End Property
        Public Class DBF
            Inherits DAL.Serv.AMDBFGen(Of TempMemberBP)
            ''' <summary>
            ''' Filters on the primary key and returns the first match, or Nothing when no row has
            ''' that key.
            ''' </summary>
            Public Function GetoneofPK(Of t As {TempMemberBP, New})(ByVal ppk As Long) As t
                Dim q = GetNewSelectquery()
                q.Where(Prop.PrimaryKey, ppk)
                Dim d = q.GetDictFromQuery(Of t)(Me.srv)
                If d.Count > 0 Then
                    Return d.Values(0)
                Else
                    Return Nothing
                End If
            End Function


            ''' <summary>
            ''' Orders by Member_Name ascending, then by most recent TimeLastUpdate first. The date
            ''' 1/1/1900 means no filter; any other date keeps only rows updated on or after it.
            ''' </summary>
            Public Function getbyName(Of t As {TempMemberBP, New})(ByVal dt As Date) As Dictionary(Of Object, t)
                Dim q = GetNewSelectquery()

                q.OrderAscending(Prop.Member_Name)
                q.OrderDescending(Prop.TimeLastUpdate)

                If dt <> #1/1/1900# Then
                    q.WhereGreaterOrEqual(Prop.TimeLastUpdate, dt)
                End If
                Return q.GetDictFromQuery(Of t)(Me.srv)
            End Function


            ''' <summary>
            ''' Selects every row with no filter or ordering.
            ''' </summary>
            Public Function SampleSelecttDictionary(Of t As {TempMemberBP, New})() As Dictionary(Of Object, t)
                Dim q = GetNewSelectquery()
                Dim res = q.GetDictFromQuery(Of t)(Me.srv)
                Return res
            End Function

            ''' <summary>
            ''' Builds a delete query with no conditions added here and runs it through srv.
            ''' </summary>
            Public Sub SampleDelete()
                Dim q = GetNewDeletequery()
                Me.srv.ExecuteCommand(q.GetComand)
                q = Nothing
            End Sub
            ''' <summary>
            ''' Runs an update query built with no values or conditions added here.
            ''' </summary>
            Public Sub SampleUpdate()
                Dim q = GetNewUpdatequery()
                Me.srv.ExecuteCommand(q.GetComand)
                q = Nothing
            End Sub
        End Class
    End Class
End Namespace
