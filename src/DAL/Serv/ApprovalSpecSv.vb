' Serves approval spec records through one shared instance reached by Inst. SampleFunction runs an
' unfiltered query and returns every row.
Imports SQLLib.SqlObject
Imports DAL.OBJ
Imports NMPApp
Namespace Serv
Public Class ApprovalSpecSv : Inherits BaseService(Of ApprovalSpec)

    Private Shared _inst As ApprovalSpecSv
    Private prop As ApprovalSpec.lProp = ApprovalSpec.Prop
    Public Shared ReadOnly Property Inst() As ApprovalSpecSv
        Get
            If _inst Is Nothing Then _inst = New ApprovalSpecSv
            Return _inst
        End Get
    End Property
    ''' <summary>
    ''' Private so that instances come only from Inst.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Function SampleFunction() As List(Of ApprovalSpec)
        Dim sqldata As JoinInfo = GetNewJoin()
        Return GetListFromQuery(sqldata.GetMe)
    End Function

End Class

End Namespace
