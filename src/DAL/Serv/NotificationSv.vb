' A single-instance service reads Notification rows through joins whose columns come from the
' cached Notification.Prop. It can return all rows, the rows of one AMConnection, or only rows
' with a matching parent connection.
Imports DAL.OBJ
Namespace Serv
Public Class NotificationSv
    Inherits BaseService(Of Notification)
#Region "SINGLETONE CODE"
    Private Shared _inst As NotificationSv
    Public Shared ReadOnly Property Inst() As NotificationSv
        Get
            If _inst Is Nothing Then
                _inst = New NotificationSv
            End If
            Return _inst
        End Get
    End Property
    Private prop As Notification.lProp
    Private Sub New()
        prop = Notification.Prop
    End Sub
#End Region
    Public Function SampleFunction() As List(Of DAL.OBJ.Notification)
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Return Me.GetListFromQuery(jn.GetMe)
    End Function
    ''' <summary>
    ''' The parent column is compared against the connection object itself rather than its
    ''' PrimaryKey.
    ''' </summary>
    Public Function GetFromAMCON(amcon As OBJ.AMConnection) As List(Of Notification)
        Dim jn As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        jn.Where(prop.AMConnection_Parent, amcon)

        Return Me.GetListFromQuery(jn.GetMe)
    End Function
    ''' <summary>
    ''' Declared without a return type, so it returns Object; the inner join leaves out
    ''' notifications whose parent row is not found.
    ''' </summary>
    Public Function ZGetAllWithParent()
        Dim jn As SQLLib.SqlObject.JoinInfo = GetNewJoin()
        jn.InnerJoin(prop.AMConnection_Parent)
        Return GetListFromQuery(jn.GetMe)
    End Function
End Class
End Namespace
