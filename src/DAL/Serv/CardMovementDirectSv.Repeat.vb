' Read service for CardMovementDirect rows, reached through the lazily created shared instance
' Inst. Each query method starts a fresh join builder from the base service, adds filters and
' ordering, and passes it to the base class to run and map into objects.
Imports NMPApp.Misc
Imports SQLLib

Namespace Serv
Public Class CardMovementDirectSv
#Region "Singleton"
    Inherits BaseService(Of OBJ.CardMovementDirect)
    Private Shared _inst As CardMovementDirectSv
    Private prop As OBJ.CardMovementDirect.lProp
    Public Shared ReadOnly Property Inst As CardMovementDirectSv
        Get
            If _inst Is Nothing Then
                _inst = New CardMovementDirectSv
            End If
            Return _inst
        End Get
    End Property
    Private Sub New()
        MyBase.New()
        prop = OBJ.CardMovementDirect.Prop
    End Sub

#End Region
    Function SampleFunction() As List(Of OBJ.CardMovementDirect)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        Return GetListFromQuery(qjb.GetMe)
    End Function

    Function GetAllOkorIncomplete() As List(Of OBJ.CardMovementDirect)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        qjb.OrderAscending(prop.PrimaryKey)
        ' Keeps rows whose MovementStatus is ands_OK or any status value ordered above it, with
        ' the lowest key first.
        qjb.WhereGreaterorEqual(prop.MovementStatus, CardInOutStatus.ands_OK)
        Return GetListFromQuery(qjb.GetMe)
    End Function

End Class
End Namespace
