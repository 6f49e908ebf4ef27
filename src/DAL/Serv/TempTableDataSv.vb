' Keeps a single TempTableData record reachable through one shared instance. GetTT reads one row;
' if none comes back, it saves a new default-constructed record and returns it, so callers get an
' object back even on an empty table.
Imports SQLLib
Imports SQLLib.SqlObject
Imports CR

Namespace Serv

    Public Class TempTableDataSv
        Inherits BaseService(Of DAL.OBJ.TempTableData)
        Shared _inst As TempTableDataSv
        Public Shared ReadOnly Property Inst() As TempTableDataSv
            Get
                If _inst Is Nothing Then
                    _inst = New TempTableDataSv
                End If
                Return _inst
            End Get
        End Property

        Private Sub New()
            MyBase.New()
        End Sub

        Private prop As DAL.OBJ.TempTableData.lProp = DAL.OBJ.TempTableData.Prop

        Public Function SampleFunction() As List(Of DAL.OBJ.TempTableData)
            Dim args As JoinInfo = GetNewJoin()
            Return GetListFromQuery(args.GetMe)
        End Function
        ''' <summary>
        ''' The join has no conditions, so when several rows exist, GetOne decides which one comes
        ''' back.
        ''' </summary>
        Public Function GetTT() As DAL.OBJ.TempTableData
            Dim args As JoinInfo = GetNewJoin()
            Dim tt As DAL.OBJ.TempTableData = GetOne(args.GetMe)

            If tt Is Nothing Then
                tt = New DAL.OBJ.TempTableData
                SaveObject(tt)
                Return tt
            End If
            Return tt
        End Function

    End Class
End Namespace
