' Gives singleton access to the MsgCountAML data service, created on the first read of Inst.
' SampleFunction runs a query with no conditions added and returns the result as a list.
Namespace Serv
Public Class MsgCountAMLSv
    Inherits BaseService(Of DAL.OBJ.MsgCountAML)

#Region "Singleton"
    Private Shared _inst As MsgCountAMLSv
    Private prop As OBJ.MsgCountAML.lProp = DAL.OBJ.MsgCountAML.Prop
    Public Shared ReadOnly Property Inst As MsgCountAMLSv
        Get
            If _inst Is Nothing Then _inst = New MsgCountAMLSv
            Return _inst
        End Get
    End Property
    Private Sub New()
    End Sub
#End Region
#Region "Functions"
    Public Function SampleFunction() As List(Of OBJ.MsgCountAML)
        Dim jc = GetNewJoin()
        Return GetListFromQuery(jc.GetMe)

    End Function
#End Region

End Class
End Namespace
