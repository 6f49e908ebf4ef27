Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Where the SelteTo programs themselves live. This is the folder that holds the
''' SelteTo program folders, known to SelteTo as the "SelteTo root path". We
''' look for it in two places: the root path that SelteTo wrote to the registry,
''' and the upgrader settings file.
''' </summary>
Public NotInheritable Class SelteToRoot
    ' where SelteTo writes its root path
    Public Const AISettingsSubKey As String = "SOFTWARE\ValraNia\AISettings"
    Public Const RootPathValue As String = "SelteToRootPath"
    ' the upgrader: its registry value names the folder of its settings file
    Public Const UpgraderSubKey As String = "SOFTWARE\PrirobexUpgrader"
    Public Const UpgraderPathValue As String = "UpgraderSettingsPath"
    Public Const UpgraderFile As String = "UpgraderDirectorySettings.xml"

    ' the SelteTo program exes. The upgrader file lists each one in its own
    ' folder, and the parent of that folder is the root. They are ordered best
    ' first: SelteTo.exe, then the services as a fallback.
    Public Shared ReadOnly ProgramExes As String() =
        {"SelteTo.exe", "SelteTo Service.exe", "SelteTo Archive Service.exe"}

    ' the two registry views to read, 64-bit view first.
    Private Shared ReadOnly Views As RegistryView() =
        {RegistryView.Registry64, RegistryView.Registry32}

    ''' <summary>
    ''' Only shared members, so there are no instances.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Where the SelteTo program folder likely is. The registry root path is tried
    ''' first, then the upgrader file, each in the 64-bit view first. The first
    ''' source that names an existing folder wins. Otherwise the first folder
    ''' named is returned, even though it does not exist, or "" when none is named.
    ''' source says where the answer came from. note lists what was found but
    ''' not used.
    ''' </summary>
    Public Shared Function Find(ByRef source As String, ByRef note As String) As String
        ' Both outputs are set before any return, so callers never see leftover values.
        source = ""
        note = ""

        Dim fallback As String = ""
        Dim fallbackSource As String = ""
        Dim stale As New List(Of String)

        ' first, where SelteTo itself put the root when it set itself up
        For Each view As RegistryView In Views
            Dim dir As String = ReadValue(view, AISettingsSubKey, RootPathValue)
            ' ReadValue gives "" both for a missing value and for an unreadable one.
            If dir = "" Then Continue For

            Dim name As String = Describe(view, AISettingsSubKey) & "\" & RootPathValue
            If Directory.Exists(dir) Then
                source = name
                ' note carries the earlier misses. For example, a missing 64-bit root is reported
                ' while the 32-bit root is used.
                note = String.Join("; ", stale)
                Return dir
            End If
            stale.Add(name & " names " & dir & ", which does not exist")
            ' Only the first named folder becomes the fallback, so a registry root path outranks
            ' anything from the upgrader file.
            If fallback = "" Then
                fallback = dir
                fallbackSource = name
            End If
        Next

        ' then the upgrader settings file that the upgrader's registry value points to
        For Each view As RegistryView In Views
            Dim file As String = ReadValue(view, UpgraderSubKey, UpgraderPathValue)
            ' The registry value names the folder that holds the file; the file name is added
            ' next.
            If file = "" Then Continue For

            Dim shown As String = Path.Combine(file, UpgraderFile)
            Dim problem As String = ""
            Dim dir As String = FromUpgraderFile(shown, problem)
            ' A problem is kept even when a folder comes back, for example when the programs have
            ' different parent folders.
            If problem <> "" Then stale.Add(problem)
            If dir = "" Then Continue For

            Dim name As String = shown & " (from " & Describe(view, UpgraderSubKey) & "\" & UpgraderPathValue & ")"
            If Directory.Exists(dir) Then
                source = name
                note = String.Join("; ", stale)
                Return dir
            End If
            stale.Add(name & " gives " & dir & ", which does not exist")
            If fallback = "" Then
                fallback = dir
                fallbackSource = name
            End If
        Next

        ' Nothing named an existing folder: the first named one is returned with its source, or ""
        ' and "" when nothing was named at all.
        source = fallbackSource
        note = String.Join("; ", stale)
        Return fallback
    End Function

    ''' <summary>
    ''' The root folder of the SelteTo programs, taken from the upgrader settings
    ''' file. Each program exe sits in its own folder, and the parent of that folder
    ''' is the root. The best program's folder (ProgramExes best first) is used.
    ''' Returns "" when none is found, and problem then says why. problem also
    ''' reports programs that do not share one parent folder.
    ''' </summary>
    Public Shared Function FromUpgraderFile(ByVal file As String, ByRef problem As String) As String
        problem = ""
        Try
            If Not IO.File.Exists(file) Then
                problem = file & " does not exist"
                Return ""
            End If

            Dim doc As XDocument = XDocument.Load(file)
            Dim folders As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            ' Groups are matched at any depth and by local name, so an XML namespace on the file
            ' does not hide them.
            For Each group As XElement In doc.Descendants().Where(Function(e As XElement) e.Name.LocalName = "DirectoryFiles")
                Dim keyword As String = ChildText(group, "FileWithVersionName")
                Dim folder As String = ChildText(group, "FileDirectory")
                If keyword = "" OrElse folder = "" OrElse Not ProgramExes.Contains(keyword, StringComparer.OrdinalIgnoreCase) Then Continue For
                ' TrimEnd makes a trailing backslash count. For example, "C:\Apps\SelteTo\" gives
                ' "C:\Apps", not "C:\Apps\SelteTo". A relative folder is resolved against the
                ' current directory.
                Dim parent As String = Path.GetDirectoryName(Path.GetFullPath(folder).TrimEnd("\"c))
                If String.IsNullOrEmpty(parent) Then Continue For
                ' When an exe is listed more than once, its first entry wins.
                If Not folders.ContainsKey(keyword) Then folders(keyword) = parent
            Next

            If folders.Count = 0 Then
                problem = file & " names none of " & String.Join(", ", ProgramExes)
                Return ""
            End If

            ' use the folder of the best program found (ProgramExes best first)
            Dim root As String = ""
            For Each name As String In ProgramExes
                ' On a miss TryGetValue sets root to Nothing, but a hit always comes, because
                ' every key in folders is one of ProgramExes.
                If folders.TryGetValue(name, root) Then Exit For
            Next

            ' Folders are compared ignoring case and a trailing backslash, so "C:\Apps" and
            ' "C:\apps\" count as one parent.
            Dim others As List(Of KeyValuePair(Of String, String)) =
                folders.Where(Function(p) Not String.Equals(p.Value.TrimEnd("\"c), root.TrimEnd("\"c), StringComparison.OrdinalIgnoreCase)).ToList()
            If others.Count > 0 Then
                ' the programs do not share one parent: say so, and still use the best one's
                problem = file & ": the SelteTo programs do not share one parent folder (" &
                          String.Join(", ", folders.Select(Function(p) p.Key & " in " & p.Value)) &
                          "); using " & root
            End If
            Return root
        Catch ex As Exception
            ' Every failure, including malformed XML, becomes problem; nothing is thrown to Find.
            problem = file & " could not be read (" & ex.GetType().Name & ": " & ex.Message & ")"
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The text of the child element of the given name, or "" when there is none.
    ''' The namespace does not matter; only the local name is compared.
    ''' </summary>
    Private Shared Function ChildText(ByVal e As XElement, ByVal name As String) As String
        Dim c As XElement = e.Elements().FirstOrDefault(Function(x) x.Name.LocalName = name)
        Return If(c Is Nothing, "", c.Value.Trim())
    End Function

    ''' <summary>
    ''' The text of the named value in the given HKLM key and view, with
    ''' environment variables expanded. Returns "" when the key or the value is
    ''' missing or cannot be read.
    ''' </summary>
    Private Shared Function ReadValue(ByVal view As RegistryView, ByVal subKey As String, ByVal name As String) As String
        Try
            Using baseKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, view)
                Using key As RegistryKey = baseKey.OpenSubKey(subKey, False)
                    Dim v As Object = If(key Is Nothing, Nothing, key.GetValue(name))
                    ' Trimmed, then environment variables are expanded. For example,
                    ' "%ProgramFiles%\X" becomes the full path.
                    Return If(v Is Nothing, "", Environment.ExpandEnvironmentVariables(v.ToString().Trim()))
                End Using
            End Using
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Describe the given subkey in the given view, as one finds it in the
    ''' registry. On a 64-bit Windows the 32-bit view lies under WOW6432Node.
    ''' </summary>
    Private Shared Function Describe(ByVal view As RegistryView, ByVal subKey As String) As String
        If view = RegistryView.Registry32 AndAlso Environment.Is64BitOperatingSystem Then
            ' Replace changes every "SOFTWARE\" and is case-sensitive; this text is for display
            ' only.
            Return "HKLM\" & subKey.Replace("SOFTWARE\", "SOFTWARE\WOW6432Node\")
        End If
        Return "HKLM\" & subKey
    End Function
End Class
