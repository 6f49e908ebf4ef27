Imports System.IO

Namespace Logging

    ''' <summary>
    ''' Writes each line, with its time, to one file a day in Directorypath, named from
    ''' GetfileNameNoex; debug lines only when ShouldLogDebug.
    ''' </summary>
    Public MustInherit Class FileLogger
        Inherits ALogBase

        Private ReadOnly _lock As New Object

        Public MustOverride ReadOnly Property Directorypath As String
        Public MustOverride ReadOnly Property GetfileNameNoex As String

        ''' <summary>
        ''' The day's file for dt: Directorypath\GetfileNameNoex_yyyyMMdd{sextra}.txt.
        ''' </summary>
        Public Function GetChangingFileName(dt As Date, sextra As String) As String
            Return Path.Combine(LocalPath(Directorypath), GetfileNameNoex & "_" & dt.ToString("yyyyMMdd") & sextra & ".txt")
        End Function

        Public Overrides Sub LogMessage(msg As String, blog As Boolean)
            If Not blog Then Return
            Dim line = Now.ToString("yyyy-MM-dd HH:mm:ss.fff") & " " & msg
            Try
                SyncLock _lock
                    Dim fname = GetChangingFileName(Now, "")
                    FilesandDir.DirectoryCreator.CreateDirectory(fname)
                    File.AppendAllText(fname, line & Environment.NewLine)
                End SyncLock
            Catch ex As IOException
            Catch ex As UnauthorizedAccessException
            End Try
            LogToFormLogger(line)
        End Sub

        ''' <summary>
        ''' Shows the line on the form set by InitFormLogger and writes it to the file.
        ''' </summary>
        Public Sub LogToform(msg As String)
            LogMessage(msg, True)
        End Sub

        ''' <summary>
        ''' Deletes this logger's files last written more than days days ago.
        ''' </summary>
        Public Sub DeleteOldLogFiles(days As Integer)
            DeleteOldlogs(days)
        End Sub

        ''' <summary>
        ''' The folder is the one LogMessage writes into (the current folder for an empty Directorypath).
        ''' </summary>
        Public Sub DeleteOldlogs(days As Long)
            Try
                Dim di = New FileInfo(GetChangingFileName(Now, "")).Directory
                If Not di.Exists Then Return
                Dim oldest = Now.AddDays(-days)
                For Each fi In di.GetFiles(GetfileNameNoex & "_*.txt")
                    If fi.LastWriteTime < oldest Then fi.Delete()
                Next
            Catch ex As IOException
            Catch ex As UnauthorizedAccessException
            End Try
        End Sub

        ''' <summary>
        ''' Paths are written with Windows separators ("\AML"); on other systems they become '/'.
        ''' </summary>
        Private Shared Function LocalPath(p As String) As String
            If p Is Nothing Then Return ""
            If Path.DirectorySeparatorChar <> "\"c Then Return p.Replace("\"c, Path.DirectorySeparatorChar)
            Return p
        End Function
    End Class

End Namespace
