''' <summary>
''' A list for a lookup or checked combo, and the members of its items to show and to store.
''' </summary>
Public Class ListData
    Inherits CRD.EditorBuilder.ListData

    Public Sub New()
    End Sub

    Public Sub New(displayMember As String, valueMember As String, lst As IList)
        Me.DisplayMember = displayMember
        Me.ValueMember = valueMember
        Me.Lst = lst
    End Sub
End Class
