' Exposes temporary session rows through the shared Inst instance, created on first use, with an
' unfiltered listing and a single-property save.
Imports DAL.OBJ
Imports SQLLib

Namespace Serv
Public Class TempSesSv
    Inherits BaseService(Of TempSes)

    Private Shared _inst As TempSesSv
    Public Shared ReadOnly Property Inst As TempSesSv
        Get
            If IsNothing(_inst) Then
                _inst = New TempSesSv()
            End If
            Return _inst
        End Get
    End Property

    Private prop As TempSes.lProp
    Private Sub New()
        prop = TempSes.Prop
    End Sub


    Public Function SampleFunction() As List(Of TempSes)
        Dim j = GetNewJoin()
        Return GetListFromQuery(Of TempSes)(j.GetMe)
    End Function

    ''' <summary>
    ''' Overrides only to pass straight through to the base save.
    ''' </summary>
    Public Overrides Function SaveObjectOneProperty(obj As TempSes, sprop As String) As Boolean
        Return MyBase.SaveObjectOneProperty(obj, sprop)
    End Function

End Class
End Namespace
