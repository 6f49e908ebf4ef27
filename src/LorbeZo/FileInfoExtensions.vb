' Extension methods on FileInfo that build new file or directory paths from a file's name and a
' target location, and that move or copy a file into a directory, replacing any file already
' there. Most methods only construct FileInfo or DirectoryInfo objects and leave the disk
' untouched. GetApplicationFile creates a directory, and the move and copy methods change files.
Imports System.IO
Module FileInfoExtensions
  
    <System.Runtime.CompilerServices.Extension()>
    Public Function NewFileName(fi As FileInfo, newfname As String) As FileInfo
        Dim fname As String

        ' The new name is given without an extension, and the original extension with its dot is
        ' reattached, so C:\data\a.txt with "b" becomes C:\data\b.txt.
        fname = IO.Path.Combine(fi.DirectoryName, newfname & fi.Extension)
        Return New FileInfo(fname)
    End Function
    ''' <summary>
    '''  returns c:\Users\&lt;user&gt;\appData\Local\"dirpath"
    ''' Create directory if it does not already exist 
    ''' </summary>
    ''' <param name="fi"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.Runtime.CompilerServices.Extension()>
    Function GetApplicationFile(fi As FileInfo, dirpath As String) As String
        Dim Appdir As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        Dim dir As DirectoryInfo = New DirectoryInfo(Path.Combine(Appdir, dirpath))
        ' Create does nothing when the directory already exists, so the method can be called
        ' repeatedly.
        dir.Create()

        ' Only the file name is kept; the file's own directory is discarded.
        Return Path.Combine(dir.FullName, fi.Name)
    End Function
    ''' <summary>
    ''' Create a new directoryinfo object with the directory name added relative to this file location
    ''' </summary>
    ''' <param name="fi"></param>
    ''' <param name="dir"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.Runtime.CompilerServices.Extension()>
    Function GetAppendedirectory(fi As FileInfo, dir As String) As DirectoryInfo
        ' Nothing is created on disk, and an absolute dir replaces the file's directory entirely,
        ' as Path.Combine does.
        Return New DirectoryInfo(Path.Combine(fi.DirectoryName, dir))
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Sub MoveToDirOverwrite(fi As FileInfo, dir As DirectoryInfo)
        Dim fname As String = Path.Combine(dir.FullName, fi.Name)
        ' If the target is the file's own path, the Delete below would remove the source itself,
        ' so the method returns early. The comparison ignores case, matching Windows paths.
        If String.Equals(fname, fi.FullName, StringComparison.OrdinalIgnoreCase) Then Return
        ' FileInfo.MoveTo throws when the destination exists, so any existing file is removed
        ' first.
        If  File.Exists(fname) 
            File.Delete(fname)
        End If
        ' After the move, fi refers to the new location.
        fi.MoveTo(fname)
    End Sub
    ''' <summary>
    ''' Copy this file to a new location overwriting if exists
    ''' </summary>
    ''' <param name="fi"></param>
    ''' <param name="dir"></param>
    ''' <remarks></remarks>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub CopyToDirOverwrite(fi As FileInfo, dir As DirectoryInfo)
        Dim fname As String = Path.Combine(dir.FullName, fi.Name)
        ' The same guard as in MoveToDirOverwrite stops the source from being deleted before it is
        ' copied.
        If String.Equals(fname, fi.FullName, StringComparison.OrdinalIgnoreCase) Then Return
        If File.Exists(fname)
            File.Delete(fname)
           
        End If
        ' fi still refers to the original file after the copy.
        fi.CopyTo(fname, True)
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Function Combine(fi As FileInfo, dir As DirectoryInfo) As FileInfo
        ' The path is only built; the file is neither checked nor created.
        Dim fname As String = Path.Combine(dir.FullName, fi.Name)
        Return new FileInfo(fname)
      
    End Function
    <System.Runtime.CompilerServices.Extension()>
    Public Function Combine(fi As FileInfo, dir As string) As FileInfo
        Dim fname As String = Path.Combine(dir , fi.Name)
        Return new FileInfo(fname)
      
    End Function
    <System.Runtime.CompilerServices.Extension()>
    Public Function NameNoExtension(fi As FileInfo) As String
        Dim ext As String = fi.Extension
        ' Extension is empty when there is none, so nothing is removed; "report.tar.gz" loses only
        ' ".gz" and becomes "report.tar".
        Return fi.Name.Remove(fi.Name.Length - ext.Length, ext.Length)
    End Function

End Module
