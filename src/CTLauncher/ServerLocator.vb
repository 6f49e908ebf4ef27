Imports Microsoft.Win32

''' <summary>
''' Where the SelteTo SQL server lives, read from the SelteTo registry settings.
''' It also builds the connection string and finds where the SelteTo programs live.
''' </summary>
Public Class ServerLocator
    Implements IServerLocator

    ' how long a connection attempt may take.
    Public Const ConnectTimeoutSeconds As Integer = 15

    ' the database used when the registry names none.
    Public Const DefaultDatabase As String = "ValraNia"
    ' for tests: the database to use instead of the registry's one.
    Private ReadOnly _testDatabase As String

    ''' <summary>The place where the SelteTo connection settings are.</summary>
    Private ReadOnly _DbSettings As RegistryPlace

    Public Sub New(Optional ByVal testDatabase As String = Nothing, Optional ByVal place As RegistryPlace = Nothing)
        _testDatabase = testDatabase
        ' Nothing means the real machine-wide location.
        _DbSettings = If(place, RegistryPlace.Dbsettings)
    End Sub

    ''' <summary>
    ''' The server details from the registry, or Nothing. When it is Nothing,
    ''' problem says why.
    ''' </summary>
    Public Function Locate(ByRef problem As String) As ServerDetails Implements IServerLocator.Locate
        problem = ""
        Try
            Dim detailsFromDatabase As ServerDetails = Nothing
            Using options As RegistryKey = _DbSettings.Open(False)
                If options Is Nothing Then
                    problem = _DbSettings.Describe & " does not exist: SelteTo is not set up on this PC"
                    Return Nothing
                End If

                detailsFromDatabase = New ServerDetails() With {
                    .ServerName = Str(options.GetValue("ServerName")),
                    .Database = Str(options.GetValue("Database"))
                    }

                ' The default is applied before the test override, so --test-db replaces it too.
                If detailsFromDatabase.Database = "" Then detailsFromDatabase.Database = DefaultDatabase
                If detailsFromDatabase.ServerName = "" Then
                    problem = "the registry names no SQL server (ServerName is empty)"
                    Return Nothing
                End If

                If Not String.IsNullOrEmpty(_testDatabase) Then
                    ' a test database is taken only against this machine's server
                    If Not IsThisMachine(detailsFromDatabase.ServerName) Then
                        problem = "--test-db is only allowed when the registry's SQL server is this machine (it names " & detailsFromDatabase.ServerName & ")"
                        Return Nothing
                    End If
                    detailsFromDatabase.Database = _testDatabase
                End If

                Dim user As String = Str(options.GetValue("UserId"))
                ' UserId is preferred, and User_Id is read only when UserId is empty.
                detailsFromDatabase.UserId = If(user <> "", user, Str(options.GetValue("User_Id")))

                ' decrypt the password. When it is missing, empty or cannot be
                ' decrypted, PasswordProblem explains why no password was used.
                Dim password As String = ""
                Dim raw As Object = options.GetValue("Password")
                ' A decrypt failure is recorded, not thrown, so the details and a password-less
                ' connection string still come back.
                Try
                    password = DecryptPassword(raw)
                Catch ex As Exception
                    detailsFromDatabase.PasswordProblem = "Password could not be decrypted (" & ex.GetType().Name & "), so no password was used"
                End Try
                ' Only set when the catch above gave no reason, so the first reason is kept.
                If password = "" AndAlso detailsFromDatabase.PasswordProblem = "" Then
                    detailsFromDatabase.PasswordProblem = If(raw Is Nothing, "Password is missing", "Password is empty or could not be decrypted (an older SelteTo may have saved it differently)") & ", so no password was used"
                End If

                detailsFromDatabase.ConnectionString = BuildConnectionString(detailsFromDatabase.ServerName, detailsFromDatabase.Database, detailsFromDatabase.UserId, password)
            End Using

            ' where the SelteTo programs themselves live
            Dim source As String = "", note As String = ""
            ' The root is looked up only once the server is known, after the settings key is
            ' closed.
            detailsFromDatabase.SelteToRootPath = SelteToRoot.Find(source, note)
            detailsFromDatabase.SelteToRootSource = source
            detailsFromDatabase.SelteToRootNote = note
            Return detailsFromDatabase
        Catch ex As Exception
            problem = "the SelteTo registry settings could not be read (" & ex.GetType().Name & ": " & ex.Message & ")"
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The connection string, built from the parts the registry gave. The user
    ''' and the password are left out when they are empty.
    ''' </summary>
    Public Shared Function BuildConnectionString(
                            ByVal serverName As String, ByVal database As String,
                            ByVal user As String, ByVal password As String) As String
        ' Example: server "PC1\SQLEXPRESS", database "ValraNia", user "sa" and no password give
        ' "Data Source=PC1\SQLEXPRESS;Initial Catalog=ValraNia;Integrated Security=False;User
        ' ID=sa;Connect Timeout=15;Application Name=SelteTo Launcher".
        Dim r As String = "Data Source=" & serverName &
            ";Initial Catalog=" & database &
            ";Integrated Security=False"
        If If(user, "").Length > 0 Then r &= ";User ID=" & user
        If If(password, "").Length > 0 Then r &= ";Password=" & password
        Return r &
               ";Connect Timeout=" & ConnectTimeoutSeconds &
               ";Application Name=SelteTo Launcher"
    End Function

    ''' <summary>
    ''' The clear text of the encrypted registry password, which is stored as a
    ''' string or as bytes. Returns "" when there is none.
    ''' </summary>
    Public Shared Function DecryptPassword(ByVal raw As Object) As String
        If raw Is Nothing Then
            Return ""
        End If

        Dim encrypted As String
        ' REG_BINARY arrives as Byte() and REG_SZ as String. Any other type, such as a DWORD,
        ' fails both casts and gives "".
        Dim bytes() As Byte = TryCast(raw, Byte())
        If bytes Is Nothing Then
            encrypted = TryCast(raw, String)
        Else
            encrypted = Text.Encoding.ASCII.GetString(bytes)
        End If
        If String.IsNullOrEmpty(encrypted) Then Return ""
        ' A Nothing from Decrypt is turned into "", so callers never get Nothing.
        Return If(New CR.Encryption.BasicEncryter().Decrypt(encrypted), "")
    End Function

    ' a registry value as trimmed text, "" when there is none.
    Private Shared Function Str(ByVal o As Object) As String
        Return If(o Is Nothing, "", o.ToString().Trim())
    End Function

    ' whether the SQL server name (without instance or port) names this machine.
    Public Shared Function IsThisMachine(ByVal server As String) As Boolean
        ' Only the part before "\" or "," is compared. For example, "MYPC\SQLEXPRESS" gives "mypc"
        ' and "localhost,1433" gives "localhost". server must not be Nothing.
        Dim host As String = server.Split("\"c, ","c)(0).Trim().ToLowerInvariant()
        Return host = "." OrElse host = "(local)" OrElse host = "localhost" _
            OrElse host = "127.0.0.1" OrElse host = Environment.MachineName.ToLowerInvariant()
    End Function
End Class
