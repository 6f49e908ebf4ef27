' Contract for an object that holds its last byte buffer and reports its remote endpoint and IP.
Namespace Helpers
Public Interface ILastBuffHolder
    Property Lastba As CR.Bytes.ByteAppender
    ReadOnly Property RemoteEndpointString As String
    ReadOnly Property RemoteIP As String
End Interface
End Namespace
