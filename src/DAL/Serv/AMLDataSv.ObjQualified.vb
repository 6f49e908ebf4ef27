Imports System.Data.SqlClient

Namespace Serv
''' <summary>
''' Data service for OBJ.AMLData. The constructor is private, so Inst is the only way to get an
''' instance.
''' </summary>
Public Class AMLDataSv
    Inherits BaseService(Of OBJ.AMLData)
    Private Shared _inst As AMLDataSv

    Private prop As OBJ.AMLData.lProp

    Public Shared ReadOnly Property Inst() As AMLDataSv
        Get
            If _inst Is Nothing Then _inst = New AMLDataSv
            Return _inst
        End Get
    End Property

    Private Sub New()
        prop = OBJ.AMLData.Prop
    End Sub


    'Don't forget to add a join for most times you will be making a query so you can get parent objects
    Public Function SampleFunction() As List(Of OBJ.AMLData)
        ' No join is added, so every row comes back without its parent objects.
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function

#Region "Helper Methods"

#End Region

End Class

End Namespace
