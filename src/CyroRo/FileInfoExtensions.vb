' Path helpers on FileInfo that build new FileInfo objects for derived locations (relative,
' mirrored, renamed or moved), plus routines that read, write or copy whole files with text
' substitution. The path builders only compose strings and never touch the disk. The other three
' read or overwrite files directly.
Imports System.IO

Module FileInfoExtensions
    <Runtime.CompilerServices.Extension()>
    Function GetRelativePathFile(baseFile As FileInfo, path As String) As FileInfo
        ' Leading "..\" segments are stripped rather than applied, so "..\..\a.txt" against
        ' C:\x\y\b.txt yields C:\x\y\a.txt.
        While path.StartsWith("..\")
            path = path.Remove(0, 3)
        End While
        path = baseFile.DirectoryName & "\" & path
        Return New FileInfo(path)

    End Function

    <Runtime.CompilerServices.Extension()>
    Function AppendToDirectory(sourcefi As FileInfo, sdire As String, basedirectoryPath As String) As FileInfo

        Dim tdir As String
        ' The base path is removed wherever it occurs. For example, file C:\base\a\b\f.txt with
        ' base C:\base and sdire "out" gives C:\base\out\a\b\f.txt.
        tdir = sourcefi.DirectoryName.Replace(basedirectoryPath, "")

        Dim s1 As String = basedirectoryPath & "\"
        s1 += sdire
        s1 = s1 & tdir & "\"
        s1 += sourcefi.Name
        Return New FileInfo(s1)
    End Function

    <Runtime.CompilerServices.Extension()>
    Sub CopyFileReplaceText(sourcefi As FileInfo, Targetfile As String, TargetClassName As String, Optional sourceClassName As String = "TestObject")
        ' A missing source does nothing. An existing target is overwritten, and every
        ' case-sensitive occurrence of the source name is replaced.
        If Not sourcefi.Exists Then Exit Sub
        Dim targfile As New FileInfo(Targetfile)
        Dim info = File.ReadAllText(sourcefi.FullName)
        info = info.Replace(sourceClassName, TargetClassName)
        File.WriteAllText(targfile.FullName, info)

    End Sub

    <Runtime.CompilerServices.Extension()>
    Function GetStringList(sourcefi As FileInfo) As List(Of String)
        Dim lst As New List(Of String)
        Dim finfo As String
        Using sr As New StreamReader(sourcefi.FullName)
            While Not sr.EndOfStream
                finfo = sr.ReadLine
                lst.Add(finfo)
            End While
        End Using
        Return lst
    End Function


    <Runtime.CompilerServices.Extension()>
    Sub WriteStringstofile(fi As FileInfo, lst As List(Of String))
        ' Opens in overwrite mode, so earlier contents are discarded.
        Using sw As New StreamWriter(fi.FullName)
            For Each s In lst
                sw.WriteLine(s)
            Next
        End Using
    End Sub

    <Runtime.CompilerServices.Extension()>
    Function Insertatend(sourcefi As FileInfo, sourcetext As String) As FileInfo
        ' The suffix goes before the extension, so report.txt with "_old" becomes report_old.txt
        ' in the same directory.
        Dim sname As String = sourcefi.Name.Substring(0, sourcefi.Name.Length - sourcefi.Extension.Length)
        sname += sourcetext
        sname += sourcefi.Extension


        Dim spath As String = Path.Combine(sourcefi.Directory.FullName, sname)
        Return New FileInfo(spath)

    End Function

    <Runtime.CompilerServices.Extension()>
    Function SetDirectory(sourcefi As FileInfo, sdirect As String) As FileInfo
        Dim spath As String = Path.Combine(sdirect, sourcefi.Name)
        Return New FileInfo(spath)

    End Function

End Module
