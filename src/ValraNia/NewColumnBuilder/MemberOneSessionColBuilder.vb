' Reuses all of DefaultColumnBuilder's grid setup but takes its WGD column descriptions from
' DefaultOnesessionPlayerColBuilder.GetColinfos instead of the base lookup.
Imports LorbeZo.ReportObjects
Imports LorbeZo.Columm
Imports ValraNia.GridTools

Namespace NewColumnBuilder
    Public Class MemberOneSessionColBuilder
        Inherits DefaultColumnBuilder

        Public Sub New(gv As DevExpress.XtraGrid.Views.Grid.GridView, gc As DevExpress.XtraGrid.GridControl)
            MyBase.New(gv, gc)
        End Sub

        Protected Overrides Function GetcolumnsInfo(ByRef totrelwidth As Double) As List(Of PresColinfo)
            Return DefaultOnesessionPlayerColBuilder.GetColinfos(Of PresColinfo)(GetType(WGD), totrelwidth)

        End Function
    End Class


End Namespace
