' Singleton data service for PMConnection_Data that joins each row to its parent site, both in the
' base get-all query and in the list ordered by site name.
Imports SQLLib

Namespace Serv
Public Class Connection_DataSv
    Inherits BaseService(Of OBJ.PMConnection_Data)
    Private Shared _inst As Connection_DataSv
    Dim prop As OBJ.PMConnection_Data.lProp = OBJ.PMConnection_Data.Prop

    Public Shared ReadOnly Property Inst() As Connection_DataSv
        Get
            If _inst Is Nothing Then
                _inst = New Connection_DataSv
            End If
            Return _inst
        End Get
    End Property

    Private Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Hooks into the base get-all query so the returned rows carry their parent site.
    ''' </summary>
    Protected Overrides Sub AddToGetAll(ByVal sqldata As SqlObject.JoinInfo)
        sqldata.InnerJoin(prop.Site_Parent)
    End Sub

    Public Function GetBysiteName() As List(Of OBJ.PMConnection_Data)
        Dim sdata As SqlObject.JoinInfo = Me.GetNewJoin
        ' The site join is needed here because the ordering is on Site.SiteName, a column of the
        ' joined table.
        sdata.InnerJoin(prop.Site_Parent).OrderAscending(OBJ.Site.Prop.SiteName)

        Return GetListFromQuery(sdata.GetMe)
    End Function

End Class
End Namespace
