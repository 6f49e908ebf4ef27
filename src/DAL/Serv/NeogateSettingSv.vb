' A lazily created single instance serves NeogateSetting rows. Its constructor caches
' NeogateSetting.Prop in prop, and each query names its columns from prop while building on a
' JoinInfo from GetNewJoin. Saving writes the linked AMConnection parent through AMConnectionSv
' before the setting itself. Lookups either join to that parent or pick out settings that have
' none.
Imports DAL.OBJ
Namespace Serv
Public Class NeogateSettingSv
    Inherits BaseService(Of NeogateSetting)
#Region "SINGLETONE CODE"
    Private Shared _inst As NeogateSettingSv
    Public Shared ReadOnly Property Inst() As NeogateSettingSv
        Get
            If _inst Is Nothing Then
                _inst = New NeogateSettingSv
            End If
            Return _inst
        End Get
    End Property
    Private prop As NeogateSetting.lProp
    ''' <summary>
    ''' Private, so Inst is the only way to obtain an instance.
    ''' </summary>
    Private Sub New()
        prop = NeogateSetting.Prop
    End Sub
#End Region
    Public Function SampleFunction() As List(Of DAL.OBJ.NeogateSetting)
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Return Me.GetListFromQuery(jn.GetMe)
    End Function
    Public Overrides Function SaveObject(obj As OBJ.NeogateSetting) As Boolean

        ' The parent is saved first and its result is ignored, so the return value reflects only
        ' the base save of the setting.
        Dim amcon = obj.AMConnection_Parent
        AMConnectionSv.Inst.SaveObject(amcon)

        Return MyBase.SaveObject(obj)
    End Function
    Public Function ZGetSetting(amcon As AMConnection) As OBJ.NeogateSetting
        Dim jn As SQLLib.SqlObject.JoinInfo = GetNewJoin()
        jn.InnerJoin(prop.AMConnection_Parent).Where(prop.PrimaryKey, amcon.PrimaryKey)

        Return GetOne(jn.GetMe)
    End Function
    ''' <summary>
    ''' Filtering happens in memory: an outer join loads every setting, then only those whose
    ''' AMConnection_Parent came back Nothing are kept.
    ''' </summary>
    Public Function GetUnmatched() As List(Of NeogateSetting)
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        jn.OuterJoin(prop.AMConnection_Parent)
        Dim l As List(Of NeogateSetting) = Me.GetListFromQuery(jn.GetMe)
        Dim lr As New List(Of NeogateSetting)
        For Each obj As NeogateSetting In l
            If obj.AMConnection_Parent Is Nothing Then
                lr.Add(obj)
            End If
        Next
        Return lr
    End Function
End Class
End Namespace
