Option Strict On

' IReleaseSource.vb
' Where the release files are kept. The updater is told what to copy and where
' from; it asks a source for a release and its blobs, not for a particular file
' format.
''' <summary>
''' The updater calls only these members, so any store that can list a release and hand over its
''' blobs can act as a source.
''' </summary>
Public Interface IReleaseSource

    ' Which source this is, for the status line.
    ReadOnly Property Name As String

    ' Current release of one component; Nothing means it could not be read.
    Function CurrentRelease(
        ByVal component As String) As ReleaseInfo

    ' Download one blob, verify its sha-256, and write it to `target`.
    ' `progress`, when given, is told the running bytes written and the total.
    Sub DownloadBlob(
         ByVal sha256 As String,
         ByVal target As String,
         ByVal progress As Action(Of Long, Long))

    ' Is the source reachable right now? When not, the reason is left in problem.
    Function CanConnect(
        ByRef problem As String) As Boolean

End Interface
