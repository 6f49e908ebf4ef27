' Copies a user-chosen comma-separated file into a sibling output file, dropping the first field
' of every line and cutting each field that holds a <LF> marker at that break. Before reading, it
' asks the form to serialise into the chosen file's folder. Lines are collected in memory and then
' appended to the output, which is deleted first so earlier runs do not pile up.
Imports System.IO

Public Class RemoveatStart
    Friend Shared Sub RemoveDates(frm As frmTestInputConnectionFileUpdate, sdir As String)
        Dim PFile As New OpenFileDialog
        Dim list As New List(Of String)
        If sdir <> "" Then
            PFile.InitialDirectory = sdir
        End If
        If PFile.ShowDialog = DialogResult.OK Then
            Dim fi As New FileInfo(PFile.FileName)
            If fi.Exists Then
                ' Deleting earlier output is needed because the writer below opens in append mode.
                Dim nfi As FileInfo = fi.NewFileName("ARmachinesNoLogdate")
                If nfi.Exists Then nfi.Delete()
                frm.Serialise(fi.DirectoryName)
                Dim str As String = ""
                Dim ist As New StreamReader(fi.FullName)
                Using ist
                    Do Until ist.EndOfStream
                        Dim line As String = ist.ReadLine()
                        str = ""
                        Dim sy() As String = line.Split(",")
                        Dim counter As Integer = 0
                        ' Worked trace: "x,A,B<LF>junk,C" gives field A, then B plus a line feed
                        ' with the text after the break lost, then C, so the stored line is "A,B",
                        ' a line feed, then ",C".
                        For Each s As String In sy
                            If s.Contains("<LF>") Then
                                s = s.Replace("<LF>", vbLf)
                            End If
                            If counter <> 0 Then
                                If str = "" Then
                                    If s.Contains(vbLf) Then
                                        str = s.Split(vbLf)(0) & vbLf
                                    Else
                                        str = s
                                    End If
                                Else
                                    If s.Contains(vbLf) Then
                                        str = str & "," & s.Split(vbLf)(0) & vbLf
                                    Else
                                        str = str & "," & s
                                    End If
                                End If
                            End If
                            counter += 1
                        Next
                        ' Split always returns at least one field, so every input line, even an
                        ' empty one, adds an entry, possibly an empty string.
                        If counter > 0 Then
                            list.Add(str)
                        End If

                    Loop
                    Dim sout As String = nfi.FullName
                    ' Writing happens while the reader is still open, and together with the
                    ' earlier delete, append mode yields only this run's lines.
                    Using objwrite As New StreamWriter(sout, True)
                        For Each s As String In list
                            objwrite.WriteLine(s)

                        Next
                    End Using
                End Using

            End If
        End If
        MsgBox("complete")
    End Sub
End Class
