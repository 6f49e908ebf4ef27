''' <summary>Why there is no current release.</summary>
Public Class NoReleaseInfo
    ''' <summary>What there is to say of the store and of what is listed in it.</summary>
    Public Reason As NoReleaseReason = NoReleaseReason.Unknown
    ''' <summary>What is loading, only for <see cref="NoReleaseReason.Loading"/>.</summary>
    Public Version As String = ""
    ''' <summary>When that release was created.</summary>
    Public SinceUtc As Date
    ''' <summary>What went wrong, kept in the log.</summary>
    Public Problem As String = ""
End Class
