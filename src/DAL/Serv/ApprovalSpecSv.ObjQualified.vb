Imports System.Data.SqlClient

Namespace Serv
''' <summary>
''' Data service for OBJ.ApprovalSpec. The constructor is private, so Inst is the only way to get an
''' instance.
''' </summary>
Public Class ApprovalSpecSv
    Inherits BaseService(Of OBJ.ApprovalSpec)
    Private Shared _inst As ApprovalSpecSv

    Private prop As OBJ.ApprovalSpec.lProp

    Public Shared ReadOnly Property Inst() As ApprovalSpecSv
        Get
            If _inst Is Nothing Then _inst = New ApprovalSpecSv
            Return _inst
        End Get
    End Property

    Private Sub New()
        prop = OBJ.ApprovalSpec.Prop
    End Sub


    'Don't forget to add a join for most times you will be making a query so you can get parent objects
    Public Function SampleFunction() As List(Of OBJ.ApprovalSpec)
        ' No join is added, so every row comes back without its parent objects.
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function

#Region "Helper Methods"

#End Region

End Class

End Namespace
