Imports DAL.OBJ
Imports SQLLib
Imports SQLLib.SqlObject
Namespace Serv
''' <summary>
''' This uses TempJackpot's column set for TempJackpotDirect rows.
''' </summary>
Public Class TempJackpotDirectSv
    Inherits BaseService(Of TempJackpotDirect)

#Region "SINGLETON CODE"

    Private Sub New()
        ' Stores TempJackpot's shared column set in prop, so this service reads TempJackpotDirect
        ' rows through TempJackpot's columns.
        prop = TempJackpot.Prop
    End Sub

    Private Shared _inst As TempJackpotDirectSv
    Public Shared ReadOnly Property Inst() As TempJackpotDirectSv
        Get
            ' Creates the only instance on first access; later reads return that same object.
            If _inst Is Nothing Then _inst = New TempJackpotDirectSv
            Return _inst
        End Get
    End Property
#End Region

    Private prop As TempJackpot.lProp


    Public Function SampleFunction() As List(Of TempJackpotDirect)
        Dim jn As JoinInfo = Me.GetNewJoin
        ' The join's own query is turned into the returned list.
        Return Me.GetListFromQuery(jn.GetMe)
    End Function

End Class
End Namespace
