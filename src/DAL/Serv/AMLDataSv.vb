' Serves AMLData rows through one shared instance reached by Inst. AMLSettingSv uses it to store
' an audit copy each time a setting is saved.
Imports SQLLib.SqlObject
Imports DAL.OBJ
Imports NMPApp
Namespace Serv
Public Class AMLDataSv : Inherits BaseService(Of AMLData)
    Private Shared _inst As AMLDataSv
    Private prop As AMLData.lProp = AMLData.Prop
    Public Shared ReadOnly Property Inst() As AMLDataSv
        Get
            If _inst Is Nothing Then _inst = New AMLDataSv
            Return _inst
        End Get
    End Property
    ''' <summary>
    ''' Private so that the only instance is the one created by Inst.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Function SampleFunction() As List(Of AMLData)
        Dim sqldata As JoinInfo = GetNewJoin()
        Return GetListFromQuery(sqldata.GetMe)
    End Function
End Class

End Namespace
