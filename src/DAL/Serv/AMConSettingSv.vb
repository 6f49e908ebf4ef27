' Singleton data service for AMConSetting rows: Inst creates the one instance on first use, and
' each query starts from GetNewJoin, adds its filters and runs through the BaseService helpers.
Imports SQLLib

Namespace Serv
Public Class AMConSettingSv
    Inherits BaseService(Of OBJ.AMConSetting)

    Private Shared _inst As AMConSettingSv
    Dim prop As OBJ.AMConSetting.lProp = OBJ.AMConSetting.Prop

    Public Shared ReadOnly Property Inst() As AMConSettingSv
        Get
            If _inst Is Nothing Then
                _inst = New AMConSettingSv
            End If
            Return _inst
        End Get
    End Property

    Private Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Runs the join with no filter, so every AMConSetting row comes back.
    ''' </summary>
    Public Function SampleFunction() As List(Of OBJ.AMConSetting)
        Dim sqlData As SqlObject.JoinInfo = GetNewJoin()
        Return Me.GetListFromQuery(sqlData.GetMe)
    End Function

    ''' <summary>
    ''' Finds the setting owned by the given connection by filtering on AMConnection_Parent.
    ''' </summary>
    Public Function GetFromParent(ByVal amcon As OBJ.AMConnection) As OBJ.AMConSetting
        Dim sqldata As SqlObject.JoinInfo = GetNewJoin()
        sqldata.Where(prop.AMConnection_Parent, amcon)
        Return Me.GetOne(sqldata.GetMe)
    End Function
End Class
End Namespace
