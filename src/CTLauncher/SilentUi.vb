''' <summary>
''' Implements ILauncherUi without a window. It records warnings, errors and start-anyway questions
''' in lists, answers every start-anyway question with Answer, declines the SQL login, and ends
''' every retry wait with Close. Status, progress and finish do nothing.
''' </summary>
Public Class SilentUi
    Implements ILauncherUi

    Public ReadOnly Warnings As New List(Of String)
    Public ReadOnly Questions As New List(Of String)
    ''' <summary>
    ''' Returned as it stands by every AskStartAnyway call; set it beforehand to choose the answer.
    ''' </summary>
    Public Property Answer As StartChoice = StartChoice.TimedOut
    Public ReadOnly Errors As New List(Of String)

    Public Sub Status(text As String) Implements ILauncherUi.Status
    End Sub

    Public Function AskStartAnyway(text As String, seconds As Integer) As StartChoice Implements ILauncherUi.AskStartAnyway
        Questions.Add(text)
        Return Answer
    End Function

    Public Sub Progress(done As Long, total As Long) Implements ILauncherUi.Progress
    End Sub

    Public Sub Warn(text As String) Implements ILauncherUi.Warn
        Warnings.Add(text)
    End Sub

    Public Sub ShowError(text As String) Implements ILauncherUi.ShowError
        Errors.Add(text)
    End Sub

    Public Function WaitBeforeRetry(text As String, seconds As Integer, offerStartAnyway As Boolean, offerLogin As Boolean) As WaitChoice Implements ILauncherUi.WaitBeforeRetry
        Return WaitChoice.Close
    End Function

    Public Function AskSqlLogin(prompt As SqlLoginPrompt) As Boolean Implements ILauncherUi.AskSqlLogin
        Return False
    End Function

    Public Sub Finish() Implements ILauncherUi.Finish
    End Sub

End Class
