Partial Public Class frmMembersessionsAllday
    ''' <summary>
    ''' Builds a grid's columns from the columns saved with a report (GetEr), and keeps them by
    ''' field name for the report maker. With no saved report the designer's columns stay.
    ''' </summary>
    Public MustInherit Class DCBuilder
        Private ReadOnly _gv As DevExpress.XtraGrid.Views.Grid.GridView
        Private ReadOnly _gc As DevExpress.XtraGrid.GridControl

        Public Sub New(ByVal gridView1 As DevExpress.XtraGrid.Views.Grid.GridView, ByVal gridControl1 As DevExpress.XtraGrid.GridControl)
            _gv = gridView1
            _gc = gridControl1
        End Sub

        Public Property ErColDict As New Dictionary(Of String, DAL.OBJ.ERIColumn)

        Protected MustOverride Function GetEr() As DAL.OBJ.EReport

        Public Sub Buildgridcolumns(ByVal frm As Form)
            Dim er = GetEr()
            If er Is Nothing Then Return
            frm.SuspendLayout()
            _gv.Columns.Clear()
            ErColDict = New GridTools.ReportcolumnBuilder(_gv).CreategridColumns(Of DAL.OBJ.ERIColumn)(_gc, er)
            frm.ResumeLayout()
        End Sub
    End Class
End Class
