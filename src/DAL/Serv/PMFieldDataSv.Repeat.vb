Namespace Serv
''' <summary>
''' Only the singleton is defined here. All data access comes from BaseService.
''' </summary>
Public Class PMFieldDataSv
    Inherits BaseService(Of DAL.OBJ.PMFieldData)
    Private Shared _inst As PMFieldDataSv
    Dim prop As OBJ.PMFieldData.lProp = OBJ.PMFieldData.Prop

    Public Shared ReadOnly Property Inst() As PMFieldDataSv
        Get
            If _inst Is Nothing Then
                _inst = New PMFieldDataSv()
            End If
            Return _inst
        End Get
    End Property
    Private Sub New()
        ' this class is a singleton class, 
        '  use classname.inst to access its properties and functions
    End Sub
End Class
End Namespace
