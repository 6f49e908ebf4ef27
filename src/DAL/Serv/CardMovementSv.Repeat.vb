' Looks up the latest card movement of one member on one machine. GetLastCardinMovement finds rows
' whose out time is empty, and GetLastOutMovement finds rows whose in time is empty. Each method
' limits the query to one row and orders it newest first, so GetOne returns the most recent match.
' The single instance comes from Inst and is created on first use.
Imports System.Linq
Imports DAL.OBJ

Namespace Serv
Public Class CardMovementSv
    Inherits BaseService(Of CardMovement)
    Private Shared _inst As CardMovementSv
    Public Shared ReadOnly Property Inst As CardMovementSv
        Get
            If _inst Is Nothing Then _inst = New CardMovementSv
            Return _inst
        End Get
    End Property
    Private prop As CardMovement.lProp
    Private Sub New()
        prop = CardMovement.Prop
    End Sub

#Region "Select Methods"
    Function SampleFunction() As List(Of CardMovement)
        With GetNewJoin()

            Return GetListFromQuery(.getme)
        End With
    End Function

    ''' <summary>
    ''' Only rows with CardOutTime exactly 1 Jan 1900 match. Top(1) with descending CardInTime then
    ''' picks the newest of them.
    ''' </summary>
    Function GetLastCardinMovement(memberid As String, machineid As String) As CardMovement
        With GetNewJoin()
            .Top(1)
            .Where(prop.MemberId, memberid)
            .Where(prop.CardOutTime, New Date(1900, 1, 1))
            .Where(prop.MachineId, machineid)
            .OrderDescending(prop.CardInTime)
            Return GetOne(.getme)
        End With

    End Function
    ''' <summary>
    ''' afterTime is an inclusive lower bound on CardOutTime, and CardInTime must be exactly 1 Jan
    ''' 1900. For example, afterTime 10:00 still accepts an out time of 10:00:00.
    ''' </summary>
    Function GetLastOutMovement(memberid As String, machineid As String, afterTime As Date) As CardMovement
        With GetNewJoin()
            .Top(1)
            .Where(prop.MemberId, memberid)
            .Where(prop.CardInTime, New Date(1900, 1, 1))
            .Where(prop.MachineId, machineid)
            .WhereGreaterorEqual(prop.CardOutTime, afterTime)
            .OrderDescending(prop.CardOutTime)
            Return GetOne(.getme)
        End With

    End Function

#End Region


End Class
End Namespace
