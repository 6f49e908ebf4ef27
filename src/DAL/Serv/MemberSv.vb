' Reads Member rows through the inherited query builder, using a single instance created on the
' first read of Inst.
Imports System.Linq
Imports DAL.OBJ

Namespace Serv
Public Class MemberSv
    Inherits BaseService(Of Member)
    Private Shared _inst As MemberSv
    Public Shared ReadOnly Property Inst As MemberSv
        Get
            If _inst Is Nothing Then _inst = New MemberSv
            Return _inst
        End Get
    End Property
    Private prop As Member.lProp
    Private Sub New()
        prop = Member.Prop
    End Sub

#Region "Select Methods"
    Function SampleFunction() As List(Of Member)
        With GetNewJoin()

            Return GetListFromQuery(.getme)
        End With
    End Function
    ''' <summary>
    ''' Filters on the primary key, so GetOne returns the member with that key.
    ''' </summary>
    Function GetFromPk(pk As Long) As Member
        With GetNewJoin()
            .Where(prop.PrimaryKey, pk)
            Return GetOne(.getme)
        End With
    End Function

#End Region


End Class
End Namespace
