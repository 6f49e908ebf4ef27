' Declares read-only access to a member id held as a string.
Namespace Reportmakers
Public Interface IFundsoutdata
    ReadOnly Property Memberid() As String
End Interface
End Namespace
