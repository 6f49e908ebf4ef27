Namespace Serv
Public Class NotificationSv
    Inherits BaseService(Of DAL.OBJ.Notification)
    Private Shared _inst As NotificationSv
    Dim prop As OBJ.Notification.lProp = OBJ.Notification.Prop

    Public Shared ReadOnly Property Inst() As NotificationSv
        Get
            If _inst Is Nothing Then
                _inst = New NotificationSv()
            End If
            Return _inst
        End Get
    End Property
    Private Sub New()
        ' this class is a singleton class, 
        '  use classname.inst to access its properties and functions
    End Sub

    Public Function SampleFunction() As List(Of DAL.OBJ.Notification)
        Dim j = Me.GetNewJoin
        'initialize a new join for the specific object use prop. to aceess its properties
        ' use Getnewjoin(of ) if you are also filling its children
        Return Me.GetListFromQuery(j.GetMe)
    End Function

    ''' <summary>
    ''' Filters on the parent connection object itself rather than on a key value.
    ''' </summary>
    Public Function GetFromAMCON(amcon As DAL.OBJ.AMConnection) As List(Of OBJ.Notification)
        Dim j = Me.GetNewJoin
        j.Where(prop.AMConnection_Parent, amcon)
        Return Me.GetListFromQuery(j.GetMe)
    End Function
    ''' <summary>
    ''' The inner join drops notifications that have no parent connection. No return type is
    ''' declared, so callers get an Object.
    ''' </summary>
    Public Function ZGetAllWithParent()
        Dim j = Me.GetNewJoin
        j.InnerJoin(prop.AMConnection_Parent)
        Return Me.GetListFromQuery(j.GetMe)
    End Function

End Class
End Namespace
