' Singleton data service for MsgCountAML rows; Inst builds the one instance on first use.
Imports SQLLib

Namespace Serv
Public Class MsgCountAMLSv
    Inherits BaseService(Of OBJ.MsgCountAML)

    Private Shared _inst As MsgCountAMLSv
    Dim prop As OBJ.MsgCountAML.lProp = OBJ.MsgCountAML.Prop

    Public Shared ReadOnly Property Inst() As MsgCountAMLSv
        Get
            If _inst Is Nothing Then
                _inst = New MsgCountAMLSv
            End If
            Return _inst
        End Get
    End Property

    Private Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Runs the join with no filter or order, so it returns every MsgCountAML row.
    ''' </summary>
    Public Function SampleFunction() As List(Of OBJ.MsgCountAML)
        Dim sqlData As SqlObject.JoinInfo = GetNewJoin()
        Return Me.GetListFromQuery(sqlData.GetMe)
    End Function


End Class
End Namespace
