' Shared-instance service for TempSes rows that can read every row and save a single property of
' one object.
Imports SQLLib
Namespace Serv
Public Class TempSesSv
    Inherits BaseService(Of OBJ.TempSes)
    Public Shared ReadOnly Property Inst As TempSesSv
        Get
            If _inst Is Nothing Then _inst = New TempSesSv
            Return _inst
        End Get
    End Property
    Private Shared _inst As TempSesSv

    Private prop As OBJ.TempSes.lProp
    Private Sub New()
        MyBase.New
        prop = OBJ.TempSes.Prop

    End Sub

    Public Function SampleFunction() As List(Of OBJ.TempSes)
        Dim join = GetNewJoin()
        Return GetListFromQuery(join.GetMe)

    End Function

    ''' <summary>
    ''' Hands the call straight to BaseService, so saving one property behaves exactly as in the
    ''' base class.
    ''' </summary>
    Public Overrides Function SaveObjectOneProperty(item As OBJ.TempSes, sprop As String) As Boolean
        Return MyBase.SaveObjectOneProperty(item, sprop)
    End Function

End Class
End Namespace
