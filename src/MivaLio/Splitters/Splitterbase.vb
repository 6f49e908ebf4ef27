' Collects incoming bytes in one shared buffer through AddBa, from which subclasses extract
' messages in RemoveMessages.
Namespace Splitters
Public MustInherit Class Splitterbase
    Protected _ba As New CR.Bytes.ByteAppender
    Protected _minlength As Integer = 2
    Public MustOverride Function RemoveMessages() As List(Of CR.Bytes.ByteAppender)
    Public Sub AddBa(ByVal ba As CR.Bytes.ByteAppender)
        _ba.Append(ba)
    End Sub
End Class

End Namespace
