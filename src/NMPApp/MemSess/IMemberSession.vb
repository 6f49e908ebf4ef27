' A member session with an object primary key and an added flag.
Imports NMPApp.PlaySafe

Namespace MemSess

    Public Interface IMemberSession
        Inherits IMemberSessionBase

        Property PrimaryKey As Object
        Property WasAdded As Boolean

    End Interface
End Namespace
