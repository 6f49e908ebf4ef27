Imports System.ComponentModel
Imports System.IO
Imports System.Security
Imports Microsoft.Win32

''' <summary>
''' Saves the SQL login of SelteTo in its registry settings key, where the server program
''' will find it.
'''
''' The save is first tried straight at the registry. When this Windows user is refused, it
''' is handed to an administrator's run of this same program. The password is encrypted
''' before it is written or passed on, and a value already there is kept beside it under a
''' name of its own before it is changed.
''' </summary>
Public Class SqlLoginStore
    ''' <summary>Suffix of the name under which a saved value's original is kept.</summary>
    Public Const BackupSuffix As String = "_BeforeLauncher"
    ''' <summary>The encrypted password value in the settings key.</summary>
    Public Const PasswordValue As String = "Password"
    ''' <summary>The switch the launcher passes to its administrator run to save the login
    ''' from a file.</summary>
    Public Const SaveSwitch As String = "--save-sql-login"
    ''' <summary>Environment variable that stops the launcher handing its save to an
    ''' administrator, so a test runs without raising a prompt.</summary>
    Public Const TestNoRunAsVariable As String = "SelteTo_LAUNCHER_TEST_NO_RUNAS"
    ''' <summary>How long the administrator copy of the launcher is given to save the login
    ''' before the launcher gives up on it.</summary>
    Public Shared ElevatedWaitSeconds As Integer = 60

    Private ReadOnly _place As RegistryPlace
    Private ReadOnly _log As ILauncherLog
    Private ReadOnly _dataFolder As String

    ''' <param name="place">Where the settings are; <c>Nothing</c> for
    ''' <see cref="RegistryPlace.Dbsettings"/>.</param>
    ''' <param name="log">The log the save is written to.</param>
    ''' <param name="dataFolder">The folder the launcher keeps its data in, passed along to
    ''' its administrator copy; <c>""</c> for none.</param>
    Public Sub New(place As RegistryPlace, log As ILauncherLog, dataFolder As String)
        ' A Nothing place falls back to Dbsettings, so every later use of _place can skip a null
        ' check.
        _place = If(place, RegistryPlace.Dbsettings)
        _log = log
        ' Nothing is kept as "", so SaveElevated only has to compare with "" before passing
        ' --data-folder.
        _dataFolder = If(dataFolder, "")
    End Sub

    Private Shared ReadOnly Property TestNoRunAs As Boolean
        Get
            ' Only the exact value "1" turns test mode on; an unset variable or any other value
            ' leaves it off.
            Return Environment.GetEnvironmentVariable(TestNoRunAsVariable) = "1"
        End Get
    End Property

    ''' <summary>True when this Windows user may write SelteTo's settings key without
    ''' asking an administrator.</summary>
    Public Function CanWriteDirectly() As Boolean
        ' In test mode this reports no direct access, which sends callers down the same
        ' administrator path that Save takes.
        If TestNoRunAs Then Return False
        Try
            ' A key that opens as Nothing counts as not writable, the same as a refusal.
            Using key As RegistryKey = _place.Open(writable:=True)
                Return key IsNot Nothing
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>Saves the login where the server program will find it, and reads it back
    ''' afterwards.</summary>
    ''' <param name="how">How the save was made: "direct" or "administrator".</param>
    ''' <returns>The reason the save could not be proved; "" if it was.</returns>
    Public Function Save(user As String, password As String, ByRef how As String) As String
        ' This is set before any attempt, so it stays "direct" when the direct write fails for a
        ' reason other than refusal.
        how = "direct"
        Dim problem As String = ""
        ' In test mode the direct write is never tried, so only the child copy touches the
        ' registry.
        Select Case If(TestNoRunAs, WriteResult.Denied, TryWrite(user, password, problem))
            Case WriteResult.Saved
                ' A save is reported as proved only once it reads back.
                Return ReadBack(user, password)
            Case WriteResult.Denied
                ' Not allowed to write the key directly - hand it to an administrator run.
                how = "administrator"
                ' The problem from TryWrite is replaced here, so only the administrator run's
                ' reason is returned.
                problem = SaveElevated(user, password)
                If problem = "" Then Return ReadBack(user, password)
                Return problem
            Case Else
                ' Failed is returned as it is; only Denied leads to an administrator run.
                Return problem
        End Select
    End Function

    ''' <summary>
    ''' Tries to write the login into SelteTo's settings key directly, keeping any value
    ''' already there beside it before changing it.
    ''' </summary>
    Public Function TryWrite(user As String, password As String, ByRef problem As String) As WriteResult
        problem = ""
        Try
            Using key As RegistryKey = _place.Open(writable:=True)
                If key Is Nothing Then
                    problem = "SelteTo's settings key (" & _place.Describe & ") does not exist on this PC"
                    Return WriteResult.Failed
                End If
                ' The password is encrypted before any value is touched, so an encryption failure
                ' leaves the key as it was.
                Dim scrambled As String = New CR.Encryption.BasicEncryter().Encrypt(password)
                If scrambled Is Nothing OrElse scrambled.Length = 0 Then
                    problem = "the password could not be encrypted"
                    Return WriteResult.Failed
                End If
                ' A value already there is kept beside what is written before it is changed.
                Dim kept As New List(Of String)
                ' Every copy is made before any SetValue, so the kept copies hold the values from
                ' before this save.
                For Each name As String In {"UserId", "User_Id", PasswordValue}
                    If KeepOld(key, name) Then kept.Add(name)
                Next
                key.SetValue("UserId", user, RegistryValueKind.String)
                ' User_Id is only updated when it already exists; it is never created.
                If key.GetValue("User_Id") IsNot Nothing Then
                    key.SetValue("User_Id", user, RegistryValueKind.String)
                End If
                key.SetValue(PasswordValue, scrambled, RegistryValueKind.String)
                ' Nothing is logged when every value already had a kept copy, as on a second save.
                If kept.Count > 0 Then
                    _log.Write("Info", "LAUNCHER_SQL_LOGIN_KEPT_OLD",
                        "the values replaced for the first time were kept beside them as " &
                            String.Join(", ", kept.Select(Function(n) n & BackupSuffix)) &
                        " in " & _place.Describe & ".", Nothing, Nothing)
                End If
                Return WriteResult.Saved
            End Using
        Catch ex As SecurityException
            problem = "this Windows user may not change SelteTo's settings"
            Return WriteResult.Denied
        Catch ex As UnauthorizedAccessException
            problem = "this Windows user may not change SelteTo's settings"
            Return WriteResult.Denied
        Catch ex As Exception
            problem = "the settings could not be written (" & ex.GetType().Name & ": " & ex.Message & ")"
            Return WriteResult.Failed
        End Try
    End Function

    ''' <summary>Keeps a copy of the value already there under a name of its own, unless
    ''' such a copy exists already.</summary>
    Private Shared Function KeepOld(key As RegistryKey, name As String) As Boolean
        ' DoNotExpandEnvironmentNames, together with GetValueKind below, copies an expandable
        ' string with its %names% unresolved and its kind kept.
        Dim value As Object = key.GetValue(name, Nothing, RegistryValueOptions.DoNotExpandEnvironmentNames)
        If value Is Nothing Then Return False
        ' An existing copy is never overwritten, so it keeps the value from before the first save,
        ' not the one from the previous save.
        If key.GetValue(name & BackupSuffix) IsNot Nothing Then Return False
        key.SetValue(name & BackupSuffix, value, key.GetValueKind(name))
        Return True
    End Function

    ''' <summary>Reads the saved login back and compares it with what was meant to be
    ''' saved.</summary>
    ''' <returns>The reason it did not match; "" if it did.</returns>
    Public Function ReadBack(user As String, password As String) As String
        Try
            Using key As RegistryKey = _place.Open(writable:=False)
                If key Is Nothing Then Return "SelteTo's settings key is missing after saving"
                ' A missing UserId reads as "", which fails against any non-empty user; the
                ' comparison is ordinal, so case matters.
                If Not String.Equals(If(key.GetValue("UserId"), "").ToString(), user, StringComparison.Ordinal) Then
                    Return "the login name did not read back as saved"
                End If
                ' The password is compared in plain form after ServerLocator.DecryptPassword, not
                ' as the stored text.
                If Not String.Equals(ServerLocator.DecryptPassword(key.GetValue(PasswordValue)), password, StringComparison.Ordinal) Then
                    Return "the password did not read back as saved"
                End If
            End Using
            Return ""
        Catch ex As Exception
            Return "the saved settings could not be read back (" & ex.GetType().Name & ")"
        End Try
    End Function

    ''' <summary>Hands the save to an administrator's run of this same program. The login is
    ''' passed in a temporary file, with the password encrypted, and the file is deleted
    ''' before this returns.</summary>
    ''' <returns>The reason the save failed; "" if the administrator copy saved it.</returns>
    Private Function SaveElevated(user As String, password As String) As String
        ' The Guid gives every run its own file, so two saves at once never share one.
        Dim carrier As String = Path.Combine(Path.GetTempPath(),
            "SelteToLauncher-login-" & Guid.NewGuid().ToString("N") & ".tmp")
        Try
            WriteTransferFile(carrier, user, password)
            Dim args As New List(Of String) From {SaveSwitch, carrier}
            If _dataFolder <> "" Then args.AddRange({"--data-folder", _dataFolder})
            If _place.IsTest Then args.AddRange({"--test-registry", _place.TestName})
            ' The same executable is started, and the switch sends it to RunSaveFromFile.
            Dim info As New ProcessStartInfo(GetType(SqlLoginStore).Assembly.Location, Program.QuoteArgs(args))
            If TestNoRunAs Then
                ' A test runs the copy without elevation, so no prompt appears.
                info.UseShellExecute = False
                info.CreateNoWindow = True
            Else
                ' The "runas" verb only works through the shell, so UseShellExecute must be True
                ' here.
                info.UseShellExecute = True
                info.Verb = "runas"
                info.WindowStyle = ProcessWindowStyle.Hidden
            End If
            ' Process.Start can return Nothing when no new process is started; Using accepts
            ' Nothing, and the next line checks for it.
            Dim runner As Process = Process.Start(info)
            Using runner
                If runner Is Nothing Then Return "the administrator copy of the launcher did not start"
                ' With ElevatedWaitSeconds at 60, the wait is 60 000 ms.
                If Not runner.WaitForExit(ElevatedWaitSeconds * 1000) Then
                    Return "the administrator copy of the launcher did not finish within " & CStr(ElevatedWaitSeconds) & " s"
                End If
                ' The exit code comes from RunSaveFromFile: 0 when saved, 1 when not.
                If runner.ExitCode <> 0 Then
                    Return "the administrator copy of the launcher could not save it (exit code " & CStr(runner.ExitCode) & "; its log says why)"
                End If
            End Using
            Return ""
        Catch ex As Win32Exception When ex.NativeErrorCode = 1223    ' ERROR_CANCELLED - the prompt was declined
            Return "saving needs a Windows administrator, and the administrator prompt was cancelled"
        Catch ex As Exception
            Return "the administrator copy of the launcher could not be started (" & ex.GetType().Name & ": " & ex.Message & ")"
        Finally
            ' This runs on every path. The child also deletes the file once it has read it, so the
            ' file may already be gone. A failed delete is ignored so that it cannot replace the
            ' result.
            Try
                If File.Exists(carrier) Then File.Delete(carrier)
            Catch
            End Try
        End Try
    End Function

    ''' <summary>Writes the login as the two-line file the administrator copy is handed:
    ''' the user on one line, the encrypted password in Base64 on the next; UTF-8.</summary>
    Private Shared Sub WriteTransferFile(fileName As String, user As String, password As String)
        Dim scrambled As String = New CR.Encryption.BasicEncryter().Encrypt(password)
        ' Base64 keeps the encrypted text on a single line whatever characters it holds, so the
        ' two-line layout survives.
        Dim line As String = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(scrambled))
        ' The user name must not contain a line break, because the reader splits the file by
        ' lines.
        File.WriteAllText(fileName, user & vbCrLf & line & vbCrLf, System.Text.Encoding.UTF8)
    End Sub

    ''' <summary>The administrator copy's part: reads the file it was given, deletes it,
    ''' and saves the login with the same checks the launcher runs for itself.</summary>
    ''' <returns>The launcher's exit code: 0 when the login is saved, 1 when it is not.</returns>
    Public Shared Function RunSaveFromFile(file As String, place As RegistryPlace, log As ILauncherLog) As Integer
        Try
            ' The file is deleted right after reading and before any check, so rejected content
            ' does not stay on disk either.
            Dim lines As String() = System.IO.File.ReadAllLines(file, System.Text.Encoding.UTF8)
            Try
                System.IO.File.Delete(file)
            Catch
            End Try
            If lines.Length < 2 OrElse lines(0).Trim() = "" Then
                log.Write("Error", "LAUNCHER_SQL_LOGIN_NOT_SAVED",
                    "the administrator copy was given a file it could not read; nothing was changed.",
                    Nothing, Nothing)
                Return ExitCodes.Failed
            End If
            Dim user As String = lines(0).Trim()
            ' This undoes WriteTransferFile step by step: Base64, then UTF-8, then Decrypt. Bad
            ' Base64 throws and ends in the catch below as exit code 1.
            Dim password As String = New CR.Encryption.BasicEncryter().Decrypt(
                System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(lines(1).Trim())))
            Dim store As New SqlLoginStore(place, log, Nothing)
            Dim problem As String = ""
            ' TryWrite is called rather than Save, so a Denied result here ends as exit code 1
            ' instead of starting another administrator run.
            Dim outcome As WriteResult = store.TryWrite(user, password, problem)
            ' The read-back runs only after Saved; otherwise the reason from TryWrite is kept.
            If outcome = WriteResult.Saved Then problem = store.ReadBack(user, password)
            If outcome = WriteResult.Saved AndAlso problem = "" Then
                log.Write("Info", "LAUNCHER_SQL_LOGIN_WRITTEN",
                    "the administrator copy saved the SQL login '" & user & "' in " & place.Describe & ".",
                    Nothing, LauncherLog.Fields("user", user, "how", "administrator"))
                Return ExitCodes.Ok
            End If
            log.Write("Error", "LAUNCHER_SQL_LOGIN_NOT_SAVED",
                "the administrator copy could not save the SQL login: " & problem & ".",
                Nothing, LauncherLog.Fields("user", user, "how", "administrator"))
            Return ExitCodes.Failed
        Catch ex As Exception
            log.Write("Error", "LAUNCHER_SQL_LOGIN_NOT_SAVED",
                "the administrator copy failed (" & ex.GetType().Name & ": " & ex.Message & "); nothing more was changed.",
                Nothing, Nothing)
            Return ExitCodes.Failed
        End Try
    End Function

    Public Enum WriteResult
        ''' <summary>The login and the password are where the server program will find them.</summary>
        Saved = 0
        ''' <summary>This Windows user may not write SelteTo's settings key.</summary>
        Denied = 1
        ''' <summary>Something else went wrong.</summary>
        Failed = 2
    End Enum
End Class
