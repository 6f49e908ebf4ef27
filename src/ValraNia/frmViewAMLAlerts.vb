' Supplies grid column definitions for the alerts form: a nested builder converts the data layer's
' alert report column descriptions into grid column entries, and the form exposes one builder
' instance.
Imports CRD.GridUtilities
Imports CRDeveloper
Public Class frmViewAMLAlerts
    ''' <summary>
    ''' Created with the form, so CBuilder returns the same instance throughout the form's lifetime.
    ''' </summary>
    Private _colBuilder As New ColumnBuilder

    Friend ReadOnly Property CBuilder() As ColumnBuilder
        Get
            Return _colBuilder
        End Get
    End Property

    Public Class ColumnBuilder
        Inherits CRD.GridUtilities.ColumnBuilderBase
        Private prop As DAL.OBJ.AlertData.ExtraProp = DAL.OBJ.AlertData.EProp
        Public Overrides Function GetColinfos() As System.Collections.Generic.List(Of CRD.GridUtilities.ColumnBuilderBase.ColInfo)
            Dim _list As New List(Of CRD.GridUtilities.ColumnBuilderBase.ColInfo)

            ' Each call builds a new list, wrapping every report column in order, so the grid's
            ' column order follows AlertReportColumns.
            For Each o As MivaLio.Columns.ColInfo In DAL.OBJ.AlertData.AlertReportColumns()
                _list.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo(o))
            Next
            Return _list
        End Function
    End Class
End Class
