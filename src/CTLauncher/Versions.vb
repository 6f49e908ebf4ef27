Imports System.IO

Public Module Versions

    Public Function CompareBuild(a As String, b As String, ByRef ok As Boolean) As Integer
        Dim va As Version = Nothing, vb As Version = Nothing
        ' Nothing counts as an empty string, which fails to parse, so ok becomes False and the
        ' result is 0.
        ok = Version.TryParse((If(a, "")).Trim(), va) AndAlso Version.TryParse((If(b, "")).Trim(), vb)
        If Not ok Then Return 0
        Return (New Version(va.Major, va.Minor, Math.Max(va.Build, 0))).CompareTo(New Version(vb.Major, vb.Minor, Math.Max(vb.Build, 0)))
    End Function

    Public Function ShortVersion(v As String) As String
        Dim parsed As Version = Nothing
        If Version.TryParse((If(v, "")).Trim(), parsed) Then
            ' The revision is dropped and a missing build becomes 0, so "1.2" gives "1.2.0".
            Return parsed.Major & "." & parsed.Minor & "." & Math.Max(parsed.Build, 0)
        End If
        ' Unparsable text is returned unchanged.
        Return If(v, "")
    End Function

    ''' <summary>
    ''' Returns "" for a missing file, a file with no version resource, or any error.
    ''' </summary>
    Public Function FileVersionOf(path As String) As String
        Try
            If Not File.Exists(path) Then Return ""
            Return (If(FileVersionInfo.GetVersionInfo(path).FileVersion, "")).Trim()
        Catch
            Return ""
        End Try
    End Function

End Module
