''' <summary>What went wrong when the database could not be reached.</summary>
Public Class ConnectFailure
    ''' <summary>The kind of thing that went wrong.</summary>
    Public Reason As SqlFailReason = SqlFailReason.Other
    ''' <summary>SQL Server's own number for it; <c>Nothing</c> when it was not SQL Server's.</summary>
    Public Number As Integer?
    ''' <summary>The reason it could not be reached, kept in the log.</summary>
    Public Problem As String = ""
    ''' <summary>The first line of the error message.</summary>
    Public FirstLine As String = ""

    ''' <summary>True when changing the connection settings can put it right: a refused
    ''' login or a missing database.</summary>
    Public ReadOnly Property NeedsSettingsChange As Boolean
        Get
            ' TimedOut, NotAnswering and Other give False, since changed settings do not fix them.
            Return Reason = SqlFailReason.LoginRefused OrElse Reason = SqlFailReason.NoDatabase
        End Get
    End Property
End Class
