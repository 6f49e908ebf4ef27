Imports System.IO

Namespace FilesandDir

    ''' <summary>
    ''' Makes sure the folder a file is to be written in exists.
    ''' </summary>
    Public NotInheritable Class DirectoryCreator

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Creates the folder of the file path sfile, with any missing parent folders; nothing
        ''' happens when it exists.
        ''' </summary>
        Public Shared Sub CreateDirectory(sfile As String)
            Dim sdir = Path.GetDirectoryName(sfile)
            If Not String.IsNullOrEmpty(sdir) Then Directory.CreateDirectory(sdir)
        End Sub
    End Class
End Namespace
