' Declares a single read-write site name that implementers must hold.
Namespace Encryption

    Public Interface ISiteNameHolder
        Property SiteName As String
    End Interface
End Namespace
