Imports CRD.Redesign.EditForm.Solo

''' <summary>
''' Fills single editors with the values of an enum.
''' </summary>
Public Class FormBuilderBB

    ''' <summary>
    ''' Lookups of grid cells that hold an enum value.
    ''' </summary>
    Public Class relenumLookup
        Public Shared Sub SetEnumLookup(Of t)(rel As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit, evals As IEnumerable)
            Dim ld = EnumSoloCCBuilder.GetEnumListData(GetType(t), evals)
            Dim bs As New BindingSource
            bs.DataSource = ld.Lst
            rel.DataSource = bs
            rel.DisplayMember = ld.DisplayMember
            rel.ValueMember = ld.ValueMember
            rel.Columns.Clear()
            rel.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ld.DisplayMember, ld.DisplayMember))
            rel.DropDownRows = Math.Min(ld.Lst.Count, 20)
            rel.ShowFooter = False
            rel.ShowHeader = False
        End Sub
    End Class

    ''' <summary>
    ''' A checked combo of the values of t (or of evals when given).
    ''' </summary>
    Public Shared Sub SetCheckBox(Of t)(cc As DevExpress.XtraEditors.CheckedComboBoxEdit, evals As IEnumerable)
        Dim b As New EnumSoloCCBuilder(cc)
        b.SetEnumBindingSource(Of t)(evals)
    End Sub

End Class
