Imports DAL.OBJ
Imports SQLLib
Imports SQLLib.SqlObject

Namespace Serv
''' <summary>
''' Data access for EGMLink rows. The single instance is created on first use of Inst.
''' </summary>
Public Class EGMLinkSv
    Inherits BaseService(Of EGMLink)

#Region "SINGLETON CODE"

    ''' <summary>
    ''' Only Inst calls this constructor. It fills prop, so every query method below can rely on the
    ''' column descriptors being set.
    ''' </summary>
    Private Sub New()
        prop = EGMLink.Prop
    End Sub

    Private Shared _inst As EGMLinkSv
    Public Shared ReadOnly Property Inst() As EGMLinkSv
        Get
            If _inst Is Nothing Then _inst = New EGMLinkSv
            Return _inst
        End Get
    End Property
#End Region

    ''' <summary>
    ''' EGMLink column descriptors set by the constructor. Each query passes these to the join
    ''' builder.
    ''' </summary>
    Private prop As EGMLink.lProp


#Region "DELETING"

    Public Sub DeletFromEGM(egm As EGM)
        Dim jn As JoinInfo = Me.GetNewJoin
        ' One delete statement removes this machine's links at every level and for every link
        ' parent.
        jn.Where(prop.EGM_Parent, egm)
        Me.PerformActionQuery(jn.GetMe, JoinInfo.queryTypes.Delete)
    End Sub

    ''' <summary>
    ''' Removes every machine link row that points to this link.
    ''' </summary>
    Public Function DeleteFromLink(lnk As Link)
        Dim jn As JoinInfo = Me.GetNewJoin
        jn.Where(prop.Link_Parent, lnk)
        Me.PerformActionQuery(jn.GetMe, JoinInfo.queryTypes.Delete)

    End Function
#End Region

    Public Function SampleFunction() As List(Of EGMLink)
        Dim jn As JoinInfo = Me.GetNewJoin
        ' A new join with no filter or join returns every EGMLink row.
        Return Me.GetListFromQuery(jn.GetMe)
    End Function


    Public Function ZGetParents() As List(Of EGMLink)
        Dim jn As JoinInfo = Me.GetNewJoin
        ' Each chained OuterJoin hangs off the table joined just before it: first the EGM and then
        ' its site, then the link and then the link's EGM. Outer joins keep rows whose parents are
        ' missing.
        jn.OuterJoin(prop.EGM_Parent).OuterJoin(EGM.Prop.Site_Parent)
        jn.OuterJoin(prop.Link_Parent).OuterJoin(Link.Prop.EGM_Parent)
        Return Me.GetListFromQuery(jn.GetMe)
    End Function
    Public Function ZGetOuterParents() As List(Of EGMLink)
        Dim jn As JoinInfo = Me.GetNewJoin
        ' Builds the same four outer joins as ZGetParents.
        jn.OuterJoin(prop.EGM_Parent).OuterJoin(EGM.Prop.Site_Parent)
        jn.OuterJoin(prop.Link_Parent).OuterJoin(Link.Prop.EGM_Parent)
        Return Me.GetListFromQuery(jn.GetMe)
    End Function

    Public Function ZGetFromEGM(egm As EGM) As List(Of EGMLink)
        Dim jn As JoinInfo = Me.GetNewJoin
        jn.OuterJoin(prop.EGM_Parent).OuterJoin(EGM.Prop.Site_Parent)
        ' Uses the same outer joins as ZGetParents, with a primary key condition added to the last
        ' join.
        jn.OuterJoin(prop.Link_Parent).OuterJoin(Link.Prop.EGM_Parent).Where(prop.PrimaryKey, egm.PrimaryKey)
        Return Me.GetListFromQuery(jn.GetMe)
    End Function

    Public Function ZGetFromEGMLevel(egm As EGM, level As Integer) As EGMLink
        Dim jn As JoinInfo = Me.GetNewJoin
        ' Both the EGM and the level must match, and no parent join is added.
        jn.Where(prop.EGM_Parent, egm)
        jn.Where(prop.Level, level)
        Return Me.GetOne(jn.GetMe)
    End Function


    ''' <summary>
    ''' The inner join means links whose EGM row is missing never appear in the full list.
    ''' </summary>
    Protected Overrides Sub AddToGetAll(sqldata As JoinInfo)
        sqldata.InnerJoin(prop.EGM_Parent)
    End Sub
End Class
End Namespace
