Namespace Serv
Public Class PMWatchDataSv
    Inherits BaseService(Of DAL.OBJ.PMWatchData)
    Private Shared _inst As PMWatchDataSv
    Dim prop As OBJ.PMWatchData.lProp = OBJ.PMWatchData.Prop

    Public Shared ReadOnly Property Inst() As PMWatchDataSv
        Get
            If _inst Is Nothing Then
                _inst = New PMWatchDataSv()
            End If
            Return _inst
        End Get
    End Property
    Private Sub New()
        ' this class is a singleton class, 
        '  use classname.inst to access its properties and functions
    End Sub
    ''' <summary>
    ''' Deletes every reading of the machine in a single query, matched on the machine's primary
    ''' key.
    ''' </summary>
    Public Sub DeletFromEGM(ByVal egm As DAL.OBJ.EGM)
        Dim j = Me.GetNewJoin
        j.Where(prop.EGM_ID, egm.PrimaryKey)
        Me.PerformActionQuery(j.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.delete)
        j = Nothing
    End Sub
    

    Public Function SampleFunction() As List(Of DAL.OBJ.PMWatchData)
        Dim j = Me.GetNewJoin
        'initialize a new join for the specific object use prop. to aceess its properties
        ' use Getnewjoin(of ) if you are also filling its children
        Return Me.GetListFromQuery(j.GetMe)
    End Function
    Public Sub ZFixSites(ByVal Site_Id As Integer)
        Dim j = Me.GetNewJoin
        ' The whole update is raw SQL text, with the NULL check inside the string rather than
        ' added through Where. Every row with no site gets this Site_Id.
        j.AddUpdate("Site_Id = " & Site_Id & " where Site_ID Is NULL")
        Me.PerformActionQuery(j.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.update)
        j = Nothing
    End Sub
    ''' <summary>
    ''' The parent machine's key overwrites EGM_ID before saving. Without a parent, the existing
    ''' EGM_ID is kept.
    ''' </summary>
    Public Overrides Function SaveObject(obj As OBJ.PMWatchData) As Boolean
        If Not obj.EGM_Parent Is Nothing Then
            obj.EGM_ID = obj.EGM_Parent.PrimaryKey
        End If
        Return MyBase.SaveObject(obj)
    End Function
 End Class
End Namespace
