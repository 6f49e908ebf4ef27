''' <summary>
''' Dialog whose three buttons each store an import choice in Choice and close the form, so the
''' caller reads Choice after the dialog returns.
''' </summary>
Public Class frmChooseMapImport
    Public Enum ImportChoices
        Append = 1
        Replace = 2
        ''' <summary>
        ''' Cancel is zero, the default for ImportChoices, so an unassigned value also reads as
        ''' Cancel.
        ''' </summary>
        Cancel = 0
    End Enum

    ''' <summary>
    ''' Starting at Cancel means closing the form without pressing a button still reports Cancel.
    ''' </summary>
    Private _Choice As ImportChoices = ImportChoices.Cancel
    Public Property Choice() As ImportChoices
        Get
            Return _Choice
        End Get
        Set(ByVal value As ImportChoices)
            _Choice = value
        End Set
    End Property

    Private Sub btreplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btreplace.Click
        Choice = ImportChoices.Replace
        Me.Close()
    End Sub

    Private Sub btAppend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAppend.Click
        Choice = ImportChoices.Append
        Me.Close()
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Choice = ImportChoices.Cancel
        Me.Close()
    End Sub
End Class
