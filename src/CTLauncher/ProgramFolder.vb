Imports System.IO

''' <summary>
''' Where a SelteTo program keeps its folder. It is a child of a root folder,
''' named "SelteTo Client", "SelteTo" or "SelteTo Server".
''' </summary>
Public NotInheritable Class ProgramFolder

    ''' <summary>
    ''' The folder names SelteTo gives a program, in preference order.
    ''' </summary>
    Public Shared ReadOnly FolderNames As String() =
        {"SelteTo Client", "SelteTo", "SelteTo Server"}

    Private Sub New()
    End Sub

    ''' <summary>
    ''' What Find found.
    ''' </summary>
    Public Class Result
        ''' <summary>The folder found, or "" when there is none.</summary>
        Public Folder As String = ""
        ''' <summary>True when Folder holds the exe. False when Folder only exists.</summary>
        Public HasExe As Boolean
        ''' <summary>
        ''' Every folder looked at, in preference order, without duplicates.
        ''' </summary>
        Public Checked As New List(Of String)
    End Class

    ''' <summary>
    ''' Finds the program folder. It checks the settings folder itself (unless its
    ''' name is a known name), and then each known folder name under the settings
    ''' folder's parent and under each root. The first folder that holds exe wins.
    ''' Failing that, the first folder that exists wins. Otherwise Folder is "".
    ''' </summary>
    Public Shared Function Find(ByVal settingsFolder As String, ByVal exe As String,
                                ParamArray roots As String()) As Result
        Dim r As New Result()
        Dim exeFolders As New List(Of String)
        Dim rootParents As New List(Of String)

        ' the settings folder itself is a candidate unless it has a known name,
        ' and its parent is a root either way
        Dim s As String = Clean(settingsFolder)
        If s <> "" Then
            ' A known-named settings folder is still checked, because its parent is combined with
            ' every FolderNames entry below. For example, "D:\CT\SelteTo Server" yields
            ' D:\CT\SelteTo Client, D:\CT\SelteTo and D:\CT\SelteTo Server, in that order.
            If IsKnownName(Path.GetFileName(s)) Then
                rootParents.Add(Path.GetDirectoryName(s))
            Else
                exeFolders.Add(s)
                rootParents.Add(Path.GetDirectoryName(s))
            End If
        End If
        For Each root As String In roots
            ' A blank or unusable root becomes "" and is skipped below.
            rootParents.Add(Clean(root))
        Next

        ' every known folder name under every root
        For Each parent As String In rootParents
            ' Covers a drive root, whose GetDirectoryName has no parent, and the "" that Clean
            ' gives.
            If String.IsNullOrEmpty(parent) Then Continue For
            For Each name As String In FolderNames
                exeFolders.Add(Path.Combine(parent, name))
            Next
        Next

        ' remove duplicates
        For Each f As String In exeFolders
            ' The first occurrence is kept, so preference order holds and a path met twice is
            ' checked once.
            If Not r.Checked.Contains(f, StringComparer.OrdinalIgnoreCase) Then
                r.Checked.Add(f)
            End If
        Next

        ' the first folder that holds the exe
        For Each f As String In r.Checked
            ' Any folder that holds the exe beats an earlier folder that merely exists.
            If SafeFileExists(Path.Combine(f, exe)) Then
                r.Folder = f
                r.HasExe = True
                Return r
            End If
        Next

        ' else the first folder that exists
        For Each folder As String In r.Checked
            If SafeDirExists(folder) Then
                r.Folder = folder
                r.HasExe = False
                Return r
            End If
        Next

        Return r          ' no folder found
    End Function

    ''' <summary>
    ''' Whether the name is one of the known program folder names.
    ''' </summary>
    Public Shared Function IsKnownName(ByVal name As String) As Boolean
        Return FolderNames.Contains(If(name, ""), StringComparer.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' The full path without a trailing backslash, or "" when there is no usable path.
    ''' </summary>
    Private Shared Function Clean(ByVal p As String) As String
        Try
            If String.IsNullOrWhiteSpace(p) Then Return ""
            ' Dropping the trailing backslash lets "C:\X\" and "C:\X" match when duplicates are
            ' removed.
            ' A drive root keeps its backslash, so names combined with it stay under the root.
            Dim full As String = Path.GetFullPath(p.Trim())
            If String.Equals(full, Path.GetPathRoot(full), StringComparison.OrdinalIgnoreCase) Then Return full
            Return full.TrimEnd("\"c)
        Catch
            ' GetFullPath throws on invalid characters; such a path is treated as none.
            Return ""
        End Try
    End Function

    Private Shared Function SafeFileExists(ByVal f As String) As Boolean
        Try
            Return File.Exists(f)
        Catch
            Return False
        End Try
    End Function

    Private Shared Function SafeDirExists(ByVal d As String) As Boolean
        Try
            Return Directory.Exists(d)
        Catch
            Return False
        End Try
    End Function

End Class
