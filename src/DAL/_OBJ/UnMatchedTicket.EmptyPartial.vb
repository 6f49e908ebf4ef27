Option Strict On
Imports SQLLib

Imports SQLLib.ObjectBased

Imports SQLLib.ObjectBased.bpobject

Imports DAL.Serv

Imports DAL.OBJ

Namespace OBJ
Partial Public Class UnMatchedTicket
    Inherits BPDRObject

End Class
End Namespace
