' Query service for PSMemberAlertsSent rows, reached through the lazily created shared Inst. The
' private constructor caches the entity's property-name list in prop, so queries can name columns
' through it rather than through literal strings.
Imports SQLLib
Imports SQLLib.ModelFunctions
Namespace Serv
Public Class PSMemberAlertsSentSv : Inherits BaseService(Of OBJ.PSMemberAlertsSent)
    Private Shared _inst As PSMemberAlertsSentSv
    Private prop As PSDAL.OBJ.PSMemberAlertsSent.lProp
    Public Shared ReadOnly Property Inst() As PSMemberAlertsSentSv
        Get
            If _inst Is Nothing Then _inst = New PSMemberAlertsSentSv
            Return _inst
        End Get
    End Property
    Private Sub New()
        prop = OBJ.PSMemberAlertsSent.Prop
    End Sub

    ''' <summary>
    ''' No condition or ordering is added to the join, so the query is built from the bare entity
    ''' join.
    ''' </summary>
    Public Function SampleFunction() As List(Of PSDAL.OBJ.PSMemberAlertsSent)
        Dim lst As List(Of OBJ.PSMemberAlertsSent)
        Dim jn As SqlObject.JoinInfo = GetNewJoin()
        lst = GetListFromQuery(jn.GetMe)
        Return lst
    End Function

    ''' <summary>
    ''' The generic type lets callers receive a derived row type, as long as it has a parameterless
    ''' constructor.
    ''' </summary>
    Public Function GetinitList(Of t As {OBJ.PSMemberAlertsSent, New})() As List(Of t)
        Dim jn As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
        ' Severity is the primary sort; the parent alert's AlertType, reached through the join on
        ' PSAlert_Parent, breaks ties.
        jn.OrderAscending(prop.Severity)
        jn.InnerJoin(prop.PSAlert_Parent).OrderAscending(OBJ.PSAlert.Prop.AlertType)
        Return GetListFromQuery(jn.GetMe)
    End Function

End Class
End Namespace
