Imports DAL.OBJ
Namespace Serv
''' <summary>
''' Singleton only; all queries come from BaseService.
''' </summary>
Public Class PMFieldDataSv
    Inherits BaseService(Of PMFieldData)
#Region "SINGLETONE CODE"
    ''' <summary>
    ''' Filled on the first read of Inst and returned on every later read; the private constructor
    ''' makes Inst the only source of an instance.
    ''' </summary>
    Private Shared _inst As PMFieldDataSv
    Public Shared ReadOnly Property Inst() As PMFieldDataSv
        Get
            If _inst Is Nothing Then
                _inst = New PMFieldDataSv
            End If
            Return _inst
        End Get
    End Property
    ''' <summary>
    ''' Property descriptor taken once from PMFieldData.Prop when the instance is built.
    ''' </summary>
    Private prop As PMFieldData.lProp
    Private Sub New()
        prop = PMFieldData.Prop
    End Sub
#End Region
End Class
End Namespace
