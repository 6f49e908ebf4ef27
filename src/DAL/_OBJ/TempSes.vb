Namespace OBJ
''' <summary>The temp session row as a table object of TempSesSv: the same table and columns as TempSesDirect.</summary>
Public Class TempSes
    Inherits TempSesDirect
End Class
End Namespace
