' Reads ImportCol rows through a shared service instance. Its two queries return either every
' column or the columns joined to a given import spec.
Imports SQLLib.SqlObject
Imports CR.Connections
Imports NMPApp
Imports DAL.OBJ
Imports MivaLio

Namespace Serv
Public Class ImportColSv
    Inherits BaseService(Of ImportCol)
    Private Shared _inst As ImportColSv
#Region "Table Specific"
    Shared ReadOnly Property Inst As ImportColSv
        Get
            If _inst Is Nothing Then _inst = New ImportColSv
            Return _inst
        End Get
    End Property
    Dim prop As ImportCol.lProp
    Private Sub New()
        prop = ImportCol.Prop
    End Sub

    Public Function SampleFunction() As List(Of ImportCol)
        Dim ji As JoinInfo
        ji = GetNewJoin()
        Return GetListFromQuery(ji.GetMe)
    End Function
#End Region
    'I put custom stuff here

    Public Function GetFromSpec(spec As ImportSpec) As List(Of ImportCol)
        Dim ji = GetNewJoin()
        ji.InnerJoin(prop.ImportSpec_Parent).Where(prop.PrimaryKey, spec.PrimaryKey)


        Return GetListFromQuery(ji.GetMe)
    End Function
End Class

End Namespace
