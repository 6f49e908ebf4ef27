''' <summary>
''' Starts an AppTarget with arguments, watches it for a TimeSpan and returns a RunOutcome; the
''' properties hold the last result's details.
''' </summary>
Public Interface IProgramRunner

    Property LastExitCode As Integer?
    Property LastCrashReport As String
    Property StartProblem As String

    Function StartAndWatch(
        ByVal app As AppTarget,
        ByVal args As String,
        ByVal watch As TimeSpan) As RunOutcome

End Interface
