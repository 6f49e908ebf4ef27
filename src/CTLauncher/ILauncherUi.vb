''' <summary>
''' The launcher's user-facing surface. Status, Progress, Warn and ShowError report progress and
''' problems. WaitBeforeRetry and AskStartAnyway return the user's choice as WaitChoice or
''' StartChoice values. AskSqlLogin returns a Boolean for a SqlLoginPrompt.
''' </summary>
Public Interface ILauncherUi

    Sub Status(
        ByVal text As String)

    Sub Progress(
        ByVal done As Long,
        ByVal total As Long)

    Sub Warn(
        ByVal text As String)

    Sub ShowError(
        ByVal text As String)

    Function WaitBeforeRetry(
        ByVal text As String,
        ByVal seconds As Integer,
        ByVal offerStartAnyway As Boolean,
        ByVal offerLogin As Boolean) As WaitChoice

    Function AskSqlLogin(
        ByVal prompt As SqlLoginPrompt) As Boolean

    Function AskStartAnyway(
        ByVal text As String,
        ByVal seconds As Integer) As StartChoice

    Sub Finish()

End Interface
