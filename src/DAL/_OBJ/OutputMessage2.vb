' Adds a Headers string, empty by default, to OutputMessage2.
Namespace OBJ
    Partial Public Class OutputMessage2

        Public Headers As String = ""

    End Class
End Namespace
