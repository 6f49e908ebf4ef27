Namespace Reg

    ''' <summary>
    ''' The SelteTo settings kept under HKLM\SOFTWARE\ValraNia\AISettings: the root folder of the
    ''' SelteTo programs, the Application Log limits and the database size thresholds.
    ''' </summary>
    Public Class AIShitRegSettings
        Inherits MivaLio.Reg.RegLm

        Public Const AISettingsSubKey As String = "SOFTWARE\ValraNia\AISettings"

        Private Shared _inst As AIShitRegSettings
        Private Shared ReadOnly _instLock As New Object()

        ''' <summary>Read from the registry on first use.</summary>
        Public Shared ReadOnly Property Inst As AIShitRegSettings
            Get
                SyncLock _instLock
                    If _inst Is Nothing Then
                        Dim s As New AIShitRegSettings
                        s.ReadAll()
                        _inst = s
                    End If
                    Return _inst
                End SyncLock
            End Get
        End Property

        Protected Overrides ReadOnly Property RegPath As String
            Get
                Return AISettingsSubKey
            End Get
        End Property

        Protected Overrides ReadOnly Property EncryptedProperties As String()
            Get
                Return New String() {}
            End Get
        End Property

        Private _reading As Boolean

        ''' <summary>Reading sets the properties without writing them back.</summary>
        Public Overrides Sub ReadAll()
            _reading = True
            Try
                MyBase.ReadAll()
            Finally
                _reading = False
            End Try
        End Sub

        Private _selteToRootPath As String = ""
        ''' <summary>The folder that holds the SelteTo program folders. Stored at once when set.</summary>
        Public Property SelteToRootPath As String
            Get
                Return _selteToRootPath
            End Get
            Set(value As String)
                _selteToRootPath = If(value, "")
                If Not _reading Then SaveOne(NameOf(SelteToRootPath))
            End Set
        End Property

        ''' <summary>A day's log file stops taking Debug, Verbose and ConnTrace lines at this size.</summary>
        Public Property AppLogMaxFileMB As Integer = 512
        ''' <summary>The free space the log drive keeps; 0 or less turns the floor off.</summary>
        Public Property AppLogMinFreeDiskMB As Integer = 5120
        ''' <summary>How many days of log files are kept; below 1 the logger's default applies.</summary>
        Public Property AppLogRetentionDays As Integer

        ''' <summary>The folder of one SelteTo program (for example "Server") under the root path.</summary>
        Public Function AppDirectory(appFolder As String) As String
            If String.IsNullOrWhiteSpace(SelteToRootPath) Then Throw New InvalidOperationException("The SelteTo root path (" & AISettingsSubKey & "\SelteToRootPath) is not set.")
            Return IO.Path.Combine(SelteToRootPath, appFolder)
        End Function

        Public Class DbSizeThresholds
            Public Property WarnMB As Integer = 8192
            Public Property CriticalMB As Integer = 9728
            Public Property WarnAbsent As Boolean = True
            Public Property CriticalAbsent As Boolean = True
        End Class

        ''' <summary>The SQL database size thresholds (MB), dbSizeWarnMB and dbSizeCriticalMB;
        ''' a value that is missing or not a positive number keeps its default.</summary>
        Public Function ReadDbSizeThresholds() As DbSizeThresholds
            Dim t As New DbSizeThresholds
            Dim n As Integer
            If Integer.TryParse(CStr(If(ReadFromReg("dbSizeWarnMB"), "")), n) AndAlso n > 0 Then
                t.WarnMB = n : t.WarnAbsent = False
            End If
            If Integer.TryParse(CStr(If(ReadFromReg("dbSizeCriticalMB"), "")), n) AndAlso n > 0 Then
                t.CriticalMB = n : t.CriticalAbsent = False
            End If
            Return t
        End Function

    End Class

End Namespace
