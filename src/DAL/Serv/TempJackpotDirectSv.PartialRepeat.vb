Imports SQLLib
Namespace Serv
    ''' <summary>
    ''' Provides Services with Prefix TempJackpotDirect
    ''' </summary>
    Partial Public Class TempJackpotDirectSv
        Inherits BaseService(Of OBJ.TempJackpotDirect)
        ''' <summary>
        '''    Introduces a GetInstance Function where you can get a singleton instance  of <see cref="TempJackpotDirectSv"/> class
        ''' </summary>
        Public Shared ReadOnly Property Inst() As TempJackpotDirectSv
            Get
                If (_inst Is Nothing) Then
                    _inst = New TempJackpotDirectSv
                End If
                Return _inst
            End Get
        End Property

        Private Sub New()
            prop = OBJ.TempJackpot.Prop
        End Sub
        ''' <summary>
        ''' Sample Template for a function
        ''' </summary>
        Public Function SampleFunction() As List(Of OBJ.TempJackpotDirect)
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()


            Return GetListFromQuery(SqlExpression.GetMe)

        End Function


    End Class
End Namespace
