Imports Microsoft.Win32

''' <summary>
''' <para>Where the SelteTo settings live in the Windows registry: a hive plus a
''' subkey path. One instance names one SelteTo settings location. That is either
''' the machine-wide database location (HKLM) or a named test location (HKCU).</para>
''' <para>Finding the view that holds the settings, and opening the key, are done
''' here. Reading the values and building the connection string are done by
''' ServerLocator, which uses one of these.</para>
''' </summary>
Public Class RegistryPlace

    ' the subkey paths, each written once.
    Public Const DbSubKey As String = "SOFTWARE\ValraNia\DataBase"
    ''' <summary>
    ''' Test keys live under HKCU, so only the 32-bit view is searched for them (see Views), and
    ''' Describe shows them without a view path.
    ''' </summary>
    Public Const TestRoot As String = "Software\PRIROBEX-Test\SelteToLauncher"

    ' the registry value inside the subkey that names the SQL server. Whether it
    ' is filled in decides which view holds the settings.
    Private Const ServerNameValue As String = "ServerName"

    ' the hive and the subkey path.
    ' (TestName is the test's name, "" for the real location.)
    Public ReadOnly Hive As RegistryHive
    Public ReadOnly SubKey As String
    Public ReadOnly TestName As String

    Private Sub New(ByVal placeHive As RegistryHive, ByVal placeSubKey As String, ByVal placeTestName As String)
        Me.Hive = placeHive
        Me.SubKey = placeSubKey
        Me.TestName = placeTestName
    End Sub

    ' our one database settings location: HKLM\SOFTWARE\ValraNia\DataBase.
    Public Shared ReadOnly Property Dbsettings As RegistryPlace
        Get
            Return _Dbsettings
        End Get
    End Property
    ''' <summary>
    ''' Built once, when the class is first used, so every caller that asks for Dbsettings gets this
    ''' same instance.
    ''' </summary>
    Private Shared _Dbsettings As New RegistryPlace(RegistryHive.LocalMachine, DbSubKey, "")

    ' checks that a value is acceptable for creating --test-registry (which gets
    ' registry folder HKCU\Software\PRIROBEX-Test\SelteToLauncher\[Test_Name]). A
    ' to z, A to Z, 0-9, '_', '-', and max 40 characters (registry max is 255).
    Public Shared Function IsValidTestName(ByVal name As String) As Boolean
        ' Char.IsLetterOrDigit also accepts non-ASCII letters such as "é", so the second All
        ' rejects anything above code 127. Nothing and "" are rejected here, but ForTest treats
        ' them as the real location before this check runs.
        Return Not String.IsNullOrEmpty(name) AndAlso name.Length <= 40 _
            AndAlso name.All(Function(c As Char) Char.IsLetterOrDigit(c) OrElse c = "-"c OrElse c = "_"c) _
            AndAlso name.All(Function(c As Char) AscW(c) < 128)
    End Function

    ' our test location for a named test: HKCU\Software\PRIROBEX-Test\SelteToLauncher\[Name].
    ' CurrentUser, not LocalMachine, so a test key needs no elevation and cannot
    ' collide with the real settings.
    Public Shared Function ForTest(ByVal name As String) As RegistryPlace
        ' if not a test, return dbSettings (settings we'll actually use)
        If String.IsNullOrEmpty(name) Then
            Return Dbsettings
        End If

        ' validate test key name
        If Not RegistryPlace.IsValidTestName(name) Then
            ' A bad name throws instead of falling back to Dbsettings, so a mistyped test name
            ' never reads or writes the real settings.
            Throw New ArgumentException("not a valid --test-registry name: " & name)
        End If

        ' (we're in a test, and name is valid, so)
        ' give back where we want to store our test settings
        Return New RegistryPlace(RegistryHive.CurrentUser, TestRoot & "\" & name, name)
    End Function

    ' this location is a test location (not the real place).
    Public ReadOnly Property IsTest As Boolean
        Get
            ' Only ForTest builds a test place, and it never builds one with an empty name, so ""
            ' marks Dbsettings alone.
            Return TestName <> ""
        End Get
    End Property

    ' the views to look at. On a 64-bit Windows a real location is read in the
    ' 64-bit view first and then in the 32-bit view, where a 32-bit install
    ' leaves its settings. A test location, or a 32-bit Windows, has just the
    ' 32-bit view.
    Private Function Views() As RegistryView()
        If IsTest OrElse Not Environment.Is64BitOperatingSystem Then
            Return {RegistryView.Registry32}
        End If
        Return {RegistryView.Registry64, RegistryView.Registry32}
    End Function

    ' for displaying to console, describe this RegistryPlace ("which PC/user" + "the path")
    Public ReadOnly Property Describe As String
        Get
            Dim what As String = If(Hive = RegistryHive.LocalMachine, "HKLM\", "HKCU\")
            If IsTest Then
                Return what & SubKey & " (test key)"
            End If

            ' This opens the registry on every read of Describe, because FoundView is not cached.
            Dim view? As RegistryView = FoundView()
            If view IsNot Nothing Then
                Return what & PathIn(view.Value)
            End If

            ' not set up: say where it would be (every place checked)
            Return String.Join(" or ", Views().Select(Function(v As RegistryView) what & PathIn(v)))
        End Get
    End Property

    ' the path of this SubKey in the given view. On a 64-bit Windows, the
    ' 32-bit view of SOFTWARE lies under SOFTWARE\WOW6432Node.
    Private Function PathIn(ByVal view As RegistryView) As String
        ' Display only: opening with RegistryView.Registry32 lets Windows do the redirect. For
        ' example, SOFTWARE\ValraNia\DataBase in the 32-bit view on a 64-bit Windows reads
        ' SOFTWARE\WOW6432Node\ValraNia\DataBase.
        If view = RegistryView.Registry32 AndAlso Environment.Is64BitOperatingSystem _
           AndAlso SubKey.StartsWith("SOFTWARE\", StringComparison.OrdinalIgnoreCase) Then
            Return "SOFTWARE\WOW6432Node\" & SubKey.Substring("SOFTWARE\".Length)
        End If
        Return SubKey
    End Function

    ' walk the Views in order and return the first view whose subkey has a
    ' non-empty ServerName. If no view has one, return the first view where the
    ' subkey exists at all. Return Nothing when it is nowhere. A subkey that
    ' cannot be opened counts as not there.
    Private Function FoundView() As RegistryView?          ' nullable
        Dim firstPresent As RegistryView? = Nothing

        For Each view As RegistryView In Views()
            Try
                Using baseKey As RegistryKey = RegistryKey.OpenBaseKey(Hive, view)
                    Using [sub] As RegistryKey = baseKey.OpenSubKey(SubKey, False)
                        If [sub] Is Nothing Then Continue For

                        ' the settings name an SQL server: this view is set up
                        If Not String.IsNullOrWhiteSpace(Convert.ToString([sub].GetValue(ServerNameValue))) Then
                            Return view
                        End If

                        ' no server named in this view, but the settings location exists
                        If firstPresent Is Nothing Then firstPresent = view
                    End Using
                End Using
            Catch
                ' A view that throws, for example with no read access, is skipped so that the
                ' other view is still tried.
                Continue For
            End Try
        Next
        Return firstPresent
    End Function

    ' open the settings key in the view that FoundView() finds, or return Nothing
    ' when there are no settings. The caller disposes the key; the base key is
    ' closed here.
    Public Function Open(ByVal writable As Boolean) As RegistryKey
        ' FoundView runs again here, so the view opened can differ from the one Describe showed if
        ' the registry changed in between.
        Dim view? As RegistryView = FoundView()
        If view Is Nothing Then
            Return Nothing
        End If
        Using baseKey As RegistryKey = RegistryKey.OpenBaseKey(Hive, view.Value)
            ' This can still be Nothing if the key went away after FoundView. A writable open
            ' without write access throws.
            Return baseKey.OpenSubKey(SubKey, writable)
        End Using
    End Function

End Class
