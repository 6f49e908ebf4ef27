' Query service for PSNMAlertsSent rows, shaped like the member alerts service: a lazily created
' shared Inst and a private constructor that caches the entity's property-name list for building
' queries.
Imports SQLLib
Imports SQLLib.ModelFunctions
Namespace Serv
Public Class PSNMAlertsSentSv : Inherits BaseService(Of OBJ.PSNMAlertsSent)
    Private Shared _inst As PSNMAlertsSentSv
    Private prop As PSDAL.OBJ.PSNMAlertsSent.lProp
    Public Shared ReadOnly Property Inst() As PSNMAlertsSentSv
        Get
            If _inst Is Nothing Then _inst = New PSNMAlertsSentSv
            Return _inst
        End Get
    End Property
    Private Sub New()
        prop = OBJ.PSNMAlertsSent.Prop
    End Sub

    Public Function SampleFunction() As List(Of PSDAL.OBJ.PSNMAlertsSent)
        Dim lst As List(Of OBJ.PSNMAlertsSent)
        Dim jn As SqlObject.JoinInfo = GetNewJoin()
        lst = GetListFromQuery(jn.GetMe)
        Return lst
    End Function

    Public Function GetinitList(Of t As {OBJ.PSNMAlertsSent, New})() As List(Of t)
        Dim jn As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        ' Unlike the member alerts list there is no Severity ordering here; rows are sorted only
        ' by the joined parent alert's AlertType.
        jn.InnerJoin(prop.PSAlert_Parent).OrderAscending(OBJ.PSAlert.Prop.AlertType)
        Return GetListFromQuery(jn.GetMe)
    End Function

End Class
End Namespace
