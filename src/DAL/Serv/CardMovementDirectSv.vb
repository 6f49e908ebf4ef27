' Reads CardMovementDirect rows through the inherited query builder. Each method starts a fresh
' join from GetNewJoin, adds filters and ordering, and passes the built query to GetListFromQuery.
' The single instance is created on the first read of Inst, and the private constructor routes all
' callers through it.
Imports DAL.OBJ
Imports NMPApp.Misc

Namespace Serv
Public Class CardMovementDirectSv
    Inherits BaseService(Of CardMovementDirect)
    Private Shared _inst As CardMovementDirectSv
    Public Shared ReadOnly Property Inst As CardMovementDirectSv
        Get
            If _inst Is Nothing Then _inst = New CardMovementDirectSv
            Return _inst
        End Get
    End Property
    Private prop As CardMovementDirect.lProp
    Private Sub New()
        prop = CardMovementDirect.Prop
    End Sub

#Region "Select Methods"
    Function SampleFunction() As List(Of CardMovementDirect)
        With GetNewJoin()

            Return GetListFromQuery(.getme)
        End With
    End Function
    Function GetAllOkorIncomplete() As List(Of CardMovementDirect)
        With GetNewJoin()
            .OrderAscending(prop.PrimaryKey)
            ' The rows kept have a status at or above Incomplete, so the result depends on the
            ' numeric order of the CardInOutStatus values.
            .WhereGreaterorEqual(prop.MovementStatus, CardInOutStatus.Incomplete)
            Return GetListFromQuery(.getme)
        End With
    End Function

#End Region


End Class
End Namespace
