Imports MivaLio.Reg
Imports WeldeTra.AppLogging.AppLogger

Namespace AppLogging
    ''' <summary>
    ''' Audits settings changes (registry values) into the application log.
    ''' Each change is recorded as its own message with who made it, the setting name and the
    ''' from-&gt;to values; the detail holds the registry location and the program name.
    ''' </summary>
    Public NotInheritable Class SettingsAuditLog

        '' The single EventLog_Source grouping every settings change is written under.
        Public Const Source As String = "Settings"

        '' EventLog_Tags applied to each settings-change record. "Settings" identifies the origin
        '' (the program is named in the detail); "Config" marks configuration/preference changes.
        Public Shared ReadOnly Tags As String() = {"Settings", "Config"}

        '' The SelteTo login name of the performing user, supplied by the consuming program.
        '' Nothing when no supplier is set.
        Public Shared Property SelteToUser As Func(Of String)

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The who-made-the-change attribution recorded with each setting: the SelteTo login
        ''' when one is signed in, the Windows account, and the machine.
        ''' </summary>
        Public Shared Function Who() As String
            Dim selteTo As String = Nothing
            Try
                If SelteToUser IsNot Nothing Then selteTo = SelteToUser.Invoke()
            Catch
            End Try
            Dim windows = ""
            Try
                windows = If(String.IsNullOrEmpty(Environment.UserDomainName), "", Environment.UserDomainName & "\") & Environment.UserName
            Catch
            End Try
            Dim machine = ""
            Try
                machine = Environment.MachineName
            Catch
            End Try
            If String.IsNullOrWhiteSpace(selteTo) Then Return $"by Windows user {windows} on {machine} (no SelteTo user signed in)"
            Return $"by {selteTo} (Windows {windows}) on {machine}"
        End Function

        ''' <summary>Write a settings-change record via AppLogger with the Settings tag.</summary>
        Public Shared Sub Write(message As String, detail As String, Optional level As AppLogLevel = AppLogLevel.Info)
            Try
                Inst.Log(level, Source, message, Tags, detail)
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' Stringify an old / new value for the change record, showing blank or absent values as (blank).
        ''' Returns an unambiguous quoted form.
        ''' </summary>
        Public Shared Function Show(value As Object) As String
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return "(blank)"
            If TypeOf value Is Byte() Then
                Return "(" & CType(value, Byte()).Length & " bytes)"
            End If
            Dim text = value.ToString()
            If text = "" Then Return "(blank)"
            Return "'" & Printable(text) & "'"
        End Function

        '' The Registry keys SelteTo/Mobile read and write at runtime as operational keys - not
        '' user/admin settings - so they are excluded from the change audit (logging them would be
        '' pure noise).
        Private Shared ReadOnly _registryOperational As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"LastArchivedPK", "LastArchivedDate"}

        '' Registry entries holding secrets - never log the value on change, just note it changed.
        Private Shared ReadOnly _registrySecret As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"PasswordV8", "RegFilePathV8", "MobileLogoutPin"}

        Private Shared _registryInstalled As Boolean

        ''' <summary>
        ''' Audit every registry write made through MivaLio.Reg.RegLm automatically, from one hook,
        ''' so no individual call site can be missed. Idempotent; call once at startup. The
        ''' HKEY_LOCAL_MACHINE path, name and from-&gt;to are the detail; the setting name, who
        ''' changed it and the change are the message.
        ''' </summary>
        Public Shared Sub EnsureRegistryAuditInstalled()
            If _registryInstalled Then Return
            _registryInstalled = True
            RegLm.WriteObserver = AddressOf OnRegistryWrite
        End Sub

        Private Shared Sub OnRegistryWrite(reg As RegLm, name As String, before As Object, after As Object, isEncrypted As Boolean)
            Try
                If _registryOperational.Contains(name) Then Return
                Dim key = "HKLM\" & reg.RegistryPath.TrimEnd("\"c) & "\" & name
                Dim valueText As String
                Dim isFirst = (before Is Nothing)
                If isEncrypted OrElse _registrySecret.Contains(name) Then
                    ' A secret or an encrypted value - never log its value, just that it was set/changed.
                    valueText = If(isFirst, "first stored (value not logged: credential)", "changed (value not logged: credential)")
                ElseIf isFirst Then
                    valueText = "first stored: " & Show(after) & " (there was no previous value)"
                Else
                    valueText = Show(before) & " -> " & Show(after)
                End If
                Write($"Registry setting {name} {Who()}: {valueText}", "Registry value: " & key & vbLf & name & ": " & valueText & vbLf & "Program: " & AppDomain.CurrentDomain.FriendlyName)
            Catch
            End Try
        End Sub
    End Class
End Namespace
