' Exposes the Splitter table through a lazily created shared instance. Its only query,
' SampleFunction, adds no conditions to a new join and hands it to GetListFromQuery.
Imports SQLLib
Imports SQLLib.SqlObject
Imports CR


Namespace Serv

    Public Class SplitterSv
        Inherits BaseService(Of DAL.OBJ.Splitter)
        Shared _inst As SplitterSv
        Public Shared ReadOnly Property Inst() As SplitterSv
            Get
                If _inst Is Nothing Then
                    _inst = New SplitterSv
                End If
                Return _inst
            End Get
        End Property
        Private Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Column names used to build conditions for Splitter queries.
        ''' </summary>
        Private prop As DAL.OBJ.Splitter.lProp = DAL.OBJ.Splitter.Prop

        Public Function SampleFunction() As List(Of DAL.OBJ.Splitter)
            Dim args As JoinInfo = GetNewJoin()
            Return GetListFromQuery(args.GetMe)
        End Function

    End Class
End Namespace
