' Finds the latest open card-in or recent card-out movement for one member on one machine. Both
' queries take a single row through Top(1) and a descending time sort. Each one treats the fixed
' base DateTime in the opposite time column as the mark of a one-sided movement.
Imports NMPApp.Misc
Imports SQLLib

Namespace Serv
Public Class CardMovementSv
#Region "Singleton"
    Inherits BaseService(Of OBJ.CardMovement)
    Private Shared _inst As CardMovementSv
    Private prop As OBJ.CardMovement.lProp
    Public Shared ReadOnly Property Inst As CardMovementSv
        Get
            If _inst Is Nothing Then
                _inst = New CardMovementSv
            End If
            Return _inst
        End Get
    End Property
    Private Sub New()
        MyBase.New()
        prop = OBJ.CardMovement.Prop
    End Sub

#End Region
    Function SampleFunction() As List(Of OBJ.CardMovement)
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        Return GetListFromQuery(qjb.GetMe)
    End Function

    Function GetLastCardinMovement(memberid As String, machineid As String) As OBJ.CardMovement
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        qjb.Top(1)
        qjb.Where(prop.MemberId, memberid)
        ' Only movements whose CardOutTime still equals the base DateTime, i.e. not yet closed by
        ' a card-out, so the newest such card-in is returned.
        qjb.Where(prop.CardOutTime, New DateTime(1900, 1, 1))
        qjb.Where(prop.MachineId, machineid)
        qjb.OrderDescending(prop.CardInTime)
        Return GetOne(qjb.GetMe)
    End Function

    Function GetLastOutMovement(memberid As String, machineid As String, afterTime As DateTime) As OBJ.CardMovement
        Dim qjb As SqlObject.JoinInfo = GetNewJoin()
        qjb.Top(1)
        qjb.Where(prop.MemberId, memberid)
        qjb.Where(prop.CardInTime, New DateTime(1900, 1, 1))
        qjb.Where(prop.MachineId, machineid)
        ' Inclusive lower bound: a card-out exactly at afterTime still counts.
        qjb.WhereGreaterorEqual(prop.CardOutTime, afterTime)
        qjb.OrderDescending(prop.CardOutTime)
        Return GetOne(qjb.GetMe)
    End Function

End Class
End Namespace
