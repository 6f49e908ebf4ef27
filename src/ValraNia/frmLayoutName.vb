''' <summary>
''' Dialog asking for a layout name: Save stores the text box into LayoutName and returns OK, while
''' Exit returns Cancel without setting it.
''' </summary>
Public Class frmLayoutName


    Private Sub SimpleButton2_Click(sender As Object, e As EventArgs) Handles btSave.Click
        LayoutName = TxtLayoutName.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub btExit_Click(sender As Object, e As EventArgs) Handles btExit.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Public Property LayoutName As String

End Class
