Imports DAL.OBJ
Imports SQLLib.SqlObject

Namespace Serv
Public Class LastMeterValJoinSv
    Inherits BaseService(Of LastMeterValJoin)

    ''' <summary>
    ''' Single shared instance handed out by Inst.
    ''' </summary>
    Private Shared _inst As LastMeterValJoinSv
    Private prop As LastMeterValJoin.lProp

    ''' <summary>
    ''' Creates the instance on first read; the private constructor leaves this as the only way in.
    ''' </summary>
    Public Shared ReadOnly Property Inst As LastMeterValJoinSv
        Get
            If _inst Is Nothing Then _inst = New LastMeterValJoinSv
            Return _inst
        End Get
    End Property

    Private Sub New()
        prop = LastMeterValJoin.Prop
    End Sub

    ''' <summary>
    ''' Returns every LastMeterValJoin row with no filter, join or order.
    ''' </summary>
    Public Function SampleFunction() As List(Of LastMeterValJoin)

        Dim sql = GetNewJoin()

        Return GetListFromQuery(sql.GetMe)

    End Function


End Class
End Namespace
