Imports DevExpress.XtraReports.UI
Imports System.ComponentModel ''Required for PropertyDescriptor methods
Module xrtablecellExtensions

    <System.Runtime.CompilerServices.Extension>
    Public Function PropertyName(cell As XRTableCell) As String
        ' Reads only the first expression binding, e.g. "[Name]" gives "Name". The cell needs at
        ' least one binding.
        Return cell.ExpressionBindings(0).Expression.FindBetween("["c, "]"c) ''Think it only works this way

    End Function
    <System.Runtime.CompilerServices.Extension>
    Public Function GetPD(cell As XRTableCell, pdcol As PropertyDescriptorCollection) As PropertyDescriptor
        ' If the expression has no brackets the name is "", and an unknown name gives Nothing from
        ' the collection.
        Return pdcol(cell.ExpressionBindings(0).Expression.FindBetween("["c, "]"c)) ''Think it only works this way
    End Function


End Module
