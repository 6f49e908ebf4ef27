' Queries TestWGData rows split on the IsMultiMachine flag. ZGetEitherNonMulti takes the flag as a
' parameter and orders by primary key. ZGetNonMulti and ZGetMulti fix the flag to False or True
' and add no ordering. The public constructor and protected prop allow instances and subclasses
' beyond Inst.
Imports SQLLib
Imports SQLLib.SqlObject
Imports CR
Namespace Serv

    Public Class TestWGDataSv
        Inherits BaseService(Of DAL.OBJ.TestWGData)
        Protected prop As DAL.OBJ.TestWGData.lProp = DAL.OBJ.TestWGData.Prop
        Shared _inst As TestWGDataSv
        Public Shared ReadOnly Property Inst() As TestWGDataSv
            Get
                If _inst Is Nothing Then
                    _inst = New TestWGDataSv
                End If
                Return _inst
            End Get
        End Property
        Public Sub New()
            MyBase.new()
        End Sub

        Public Function SampleFunction() As List(Of DAL.OBJ.TestWGData)
            Dim args As JoinInfo = GetNewJoin()
            Return GetListFromQuery(args.GetMe)
        End Function

        ''' <summary>
        ''' Passing True returns rows flagged multi-machine and False returns the others, in
        ''' ascending key order.
        ''' </summary>
        Public Function ZGetEitherNonMulti(multi As Boolean) As List(Of DAL.OBJ.TestWGData)
            Dim args As JoinInfo = GetNewJoin()
            args.Where(prop.IsMultiMachine, multi)
            args.OrderAscending(prop.PrimaryKey)
            Return GetListFromQuery(args.GetMe)
        End Function

        Function ZGetNonMulti() As List(Of DAL.OBJ.TestWGData)
            Dim args As JoinInfo = GetNewJoin()
            args.Where(prop.IsMultiMachine, False)
            Return GetListFromQuery(args.GetMe)
        End Function
        Function ZGetMulti() As List(Of DAL.OBJ.TestWGData)
            Dim args As JoinInfo = GetNewJoin()
            args.Where(prop.IsMultiMachine, True)
            Return GetListFromQuery(args.GetMe)
        End Function


    End Class
End Namespace
