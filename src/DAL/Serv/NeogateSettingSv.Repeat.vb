Namespace Serv
Public Class NeogateSettingSv
    Inherits BaseService(Of DAL.OBJ.NeogateSetting)
    Private Shared _inst As NeogateSettingSv
    Dim prop As OBJ.NeogateSetting.lProp = OBJ.NeogateSetting.Prop

    ''' <summary>
    ''' Created on first use, then the same instance is returned to every caller.
    ''' </summary>
    Public Shared ReadOnly Property Inst() As NeogateSettingSv
        Get
            If _inst Is Nothing Then
                _inst = New NeogateSettingSv()
            End If
            Return _inst
        End Get
    End Property
    Private Sub New()
        ' this class is a singleton class, 
        '  use classname.inst to access its properties and functions
    End Sub

    Public Function SampleFunction() As List(Of DAL.OBJ.NeogateSetting)
        Dim j = Me.GetNewJoin
        'initialize a new join for the specific object use prop. to aceess its properties
        ' use Getnewjoin(of ) if you are also filling its children
        Return Me.GetListFromQuery(j.GetMe)
    End Function


    ''' <summary>
    ''' The parent connection is saved before the setting itself. Only the setting's save result is
    ''' returned; the parent's result is not checked.
    ''' </summary>
    Public Overrides Function SaveObject(obj As OBJ.NeogateSetting) As Boolean
        Dim par = obj.AMConnection_Parent
        AMConnectionSv.Inst.SaveObject(par)
        Return MyBase.SaveObject(obj)
    End Function
    Public Function ZGetSetting(ByVal amcon As DAL.OBJ.AMConnection) As OBJ.NeogateSetting
        Dim j = Me.GetNewJoin()
        ' The inner join means a setting with no parent connection is never returned.
        j.InnerJoin(prop.AMConnection_Parent).Where(prop.PrimaryKey, amcon.PrimaryKey)
        Return Me.GetOne(j.GetMe)
    End Function
    Public Function GetUnmatched() As List(Of OBJ.NeogateSetting)
        Dim j = Me.GetNewJoin()
        ' The outer join keeps settings that have no parent connection. All rows are loaded, and
        ' the orphans are picked out in memory.
        j.OuterJoin(prop.AMConnection_Parent)
        Dim lst As List(Of OBJ.NeogateSetting) = Me.GetListFromQuery(j.GetMe)
        Dim unmatched As New List(Of OBJ.NeogateSetting)
        For Each b As OBJ.NeogateSetting In lst
            If b.AMConnection_Parent Is Nothing Then
                unmatched.Add(b)
            End If
        Next
        Return unmatched
    End Function
End Class
End Namespace
