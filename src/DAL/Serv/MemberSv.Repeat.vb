' Looks up Member rows through one shared instance that is built on first access to Inst.
' GetFromPk filters by primary key and returns a single Member through GetOne, while
' SampleFunction returns the list for the unfiltered query.
Imports SQLLib
Imports DAL.OBJ
Imports SQLLib.SqlObject


Namespace Serv
Public Class MemberSv
    Inherits BaseService(Of Member)

    Private Shared _inst As MemberSv
    Private prop As Member.lProp = Member.Prop
    Public Shared ReadOnly Property Inst() As MemberSv
        Get
            If _inst Is Nothing Then
                _inst = New MemberSv()
            End If
            Return _inst
        End Get
    End Property
    Private Sub New()

    End Sub

    Public Function SampleFunction() As List(Of Member)
        Dim sd = GetNewJoin()

        Return GetListFromQuery(sd.GetMe)
    End Function
    Public Function GetFromPk(ByVal pk As Long) As Member
        Dim sd = GetNewJoin()
        sd.Where(prop.PrimaryKey, pk)
        Return GetOne(sd.GetMe)
    End Function
End Class
End Namespace
