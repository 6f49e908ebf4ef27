' A single-instance service for PMWatchData rows. Alongside list reads, it runs bulk delete and
' update statements through PerformActionQuery. SaveObject copies the EGM parent's key into EGM_ID
' before the base save, so the stored key follows the attached parent object.
Imports DAL.OBJ
Namespace Serv
Public Class PMWatchDataSv
    Inherits BaseService(Of PMWatchData)
#Region "SINGLETONE CODE"
    Private Shared _inst As PMWatchDataSv
    Public Shared ReadOnly Property Inst() As PMWatchDataSv
        Get
            If _inst Is Nothing Then
                _inst = New PMWatchDataSv
            End If
            Return _inst
        End Get
    End Property
    Private prop As PMWatchData.lProp
    Private Sub New()
        prop = PMWatchData.Prop
    End Sub
#End Region
    Public Sub DeletFromEGM(egm As EGM)
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        ' Removes every watch row whose EGM_ID equals the given EGM's primary key.
        jn.Where(prop.EGM_ID, egm.PrimaryKey)
        Me.PerformActionQuery(jn.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.delete)
        jn = Nothing
    End Sub
    Public Function SampleFunction() As List(Of DAL.OBJ.PMWatchData)
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Return Me.GetListFromQuery(jn.GetMe)
    End Function
    Public Sub ZFixSites(Site_Id As Integer)
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        ' The raw text carries its own where clause, so only rows with a NULL Site_ID get the
        ' value; Site_Id 7 gives "Site_Id = 7 where Site_ID Is NULL".
        jn.AddUpdate("Site_Id = " & Site_Id & " where Site_ID Is NULL")
        Me.PerformActionQuery(jn.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.update)
        jn = Nothing
    End Sub
    Public Overrides Function SaveObject(obj As OBJ.PMWatchData) As Boolean
        If Not obj.EGM_Parent Is Nothing Then
            obj.EGM_ID = CInt(obj.EGM_Parent.PrimaryKey)
        End If

        Return MyBase.SaveObject(obj)
    End Function
End Class
End Namespace
