' Reads TempMemSessionData rows through a lazily created shared instance. ZGetFromsession is the
' one filtered query, matching rows to a parent TempMemberSession.
Imports SQLLib
Imports SQLLib.SqlObject
Imports CR

Namespace Serv

    Public Class TempMemSessionDataSv
        Inherits BaseService(Of DAL.OBJ.TempMemSessionData)
        Shared _inst As TempMemSessionDataSv
        Public Shared ReadOnly Property Inst() As TempMemSessionDataSv
            Get
                If _inst Is Nothing Then
                    _inst = New TempMemSessionDataSv
                End If
                Return _inst
            End Get
        End Property
        Private Sub New()
            MyBase.New()
        End Sub

        Private prop As DAL.OBJ.TempMemSessionData.lProp = DAL.OBJ.TempMemSessionData.Prop

        Public Function SampleFunction() As List(Of DAL.OBJ.TempMemSessionData)
            Dim args As JoinInfo = GetNewJoin()
            Return GetListFromQuery(args.GetMe)
        End Function

        ''' <summary>
        ''' Passes the session object itself to Where, not a key value. No ordering is added, so
        ''' rows come back in whatever order the database returns them.
        ''' </summary>
        Public Function ZGetFromsession(tms As DAL.OBJ.TempMemberSession) As List(Of DAL.OBJ.TempMemSessionData)
            Dim args As JoinInfo = GetNewJoin()
            args.Where(prop.TempMemberSession_Parent, tms)
            Return GetListFromQuery(args.GetMe)
        End Function
    End Class
End Namespace
