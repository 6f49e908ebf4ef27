' Reads and writes session rows through a single shared instance that is created lazily. Each
' method builds a fresh join and adds conditions by column descriptor. It then runs the join as a
' list, hashtable or single-row query, or executes it as a delete or update action. The updates
' that take a column name act on the one row chosen by primary key.
Imports NMPApp.PlaySafe


Namespace Serv
Public Class SessionSv
    Inherits BaseService(Of DAL.OBJ.itSession)
    Private Shared _inst As SessionSv
    Dim prop As OBJ.itSession.lProp = OBJ.itSession.Prop

    Public Shared ReadOnly Property Inst() As SessionSv
        Get
            If _inst Is Nothing Then
                _inst = New SessionSv()
            End If
            Return _inst
        End Get
    End Property
    Private Sub New()
        ' this class is a singleton class, 
        '  use classname.inst to access its properties and functions
    End Sub
    ''' <summary>
    ''' Removes every session row whose EGM_ID equals the given EGM's id, in a single delete
    ''' statement.
    ''' </summary>
    Public Sub DeletFromEGM(ByVal egm As IEGM)
        Dim j = Me.GetNewJoin
        j.Where(prop.EGM_ID, egm.EGM_ID)
        Me.PerformActionQuery(j.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.delete)
        j = Nothing
    End Sub
    ''' <summary>
    ''' Top(1) limits the check to one row, and any row for the EGM makes the result True.
    ''' </summary>
    Public Function ZHasOneFromegmpk(egmpk As Integer) As Boolean
        Dim j = Me.GetNewJoin
        j.Top(1)
        j.Where(prop.EGM_ID, egmpk)

        If Me.GetListFromQuery(j.GetMe).Count > 0 Then
            Return True
        Else
            j = Nothing
            Return False
        End If
    End Function
    ''' <summary>
    ''' Sets both columns, named by string, in one update statement on the single row whose primary
    ''' key is pk.
    ''' </summary>
    Public Sub UpdateTwoPropertyFromSession_ID(ByVal sprop1 As String, ByVal value1 As Object, ByVal sprop2 As String, ByVal value2 As Object, ByVal pk As Long)
        Dim j = Me.GetNewJoin
        j.AddUpdate(sprop1, value1)
        j.AddUpdate(sprop2, value2)
        j.Where(prop.PrimaryKey, pk)
        Me.PerformActionQuery(j.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.update)
        j = Nothing
    End Sub
    Public Sub UpdateOneProperty(ByVal sprop As String, ByVal value As Object, ByVal pk As Long)
        Dim j = Me.GetNewJoin
        j.AddUpdate(sprop, value)
        j.Where(prop.PrimaryKey, pk)
        Me.PerformActionQuery(j.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.update)
        j = Nothing
    End Sub

    Public Function SampleFunction() As List(Of DAL.OBJ.itSession)
        Dim j = Me.GetNewJoin
        'initialize a new join for the specific object use prop. to aceess its properties
        ' use Getnewjoin(of ) if you are also filling its children
        Return Me.GetListFromQuery(j.GetMe)
    End Function
    ''' <summary>
    ''' The null test is written as raw condition text because it compares against NULL rather than
    ''' a value. Results come back as a Hashtable built by the base service.
    ''' </summary>
    Public Function GetNoNextUpdate() As Hashtable
        Dim j = Me.GetNewJoin
        j.Where(prop.FirstNextUpdate & " is Null")
        Return Me.GetHashTableFromQuery(j.GetMe)
    End Function
    Public Function GetBetween(startpk As Integer, endpk As Integer) As List(Of DAL.OBJ.itSession)
        Dim j = Me.GetNewJoin
        j.WhereGreaterorEqual(prop.PrimaryKey, startpk)
        j.WhereLessorEqual(prop.PrimaryKey, endpk)
        Return Me.GetListFromQuery(j.GetMe)
    End Function
    ''' <summary>
    ''' The join is built for t, so rows come back typed as that subclass. Returns the first match,
    ''' or Nothing when no row has the key.
    ''' </summary>
    Public Function GetByPk(Of t As {New, OBJ.itSession})(pk As Long) As t
        Dim j = Me.GetNewJoin(Of t)()
        j.Where(prop.PrimaryKey, pk)

        Dim lst = Me.GetListFromQuery(j.GetMe)
        If lst.Count > 0 Then
            Return lst(0)
        Else
            j = Nothing
            Return Nothing
        End If
    End Function
    Public Overrides Function SaveObject(obj As OBJ.itSession) As Boolean
        Return MyBase.SaveObject(obj)
    End Function
End Class
End Namespace
