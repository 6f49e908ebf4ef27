' Rewrites a user-chosen file so each placeholder word after "EGM" becomes the ID of a real
' machine from the data layer. Each line is then trimmed by string helpers, its <LF> markers
' become line feeds, and it is optionally kept only if it mentions "TOTI". The result is appended
' in reverse line order to a sibling output file. A dictionary remembers which machine each
' placeholder received, so repeats map consistently, while a counter hands out machines in list
' order.
Imports System.IO

Public Class Replacemachines
    Public Shared Sub Replace(frm As frmTestInputConnectionFileUpdate, onlytito As Boolean)
        Dim ids As New List(Of frmTestInputConnectionFileUpdate.egml)
        Dim onids As List(Of frmTestInputConnectionFileUpdate.egml) = DAL.Serv.EGMSv.Inst.ZGetByMachineIds(Of frmTestInputConnectionFileUpdate.egml)(True)
        For Each eg As frmTestInputConnectionFileUpdate.egml In onids
            ' Machines with an empty MachineID are skipped so a blank is never substituted.
            If eg.MachineID <> "" Then
                ids.Add(eg)
            End If
        Next

        Dim replaceids As New Dictionary(Of String, frmTestInputConnectionFileUpdate.egml)
        Dim PFile As New OpenFileDialog
        Dim sdir As String = frm.getdesDir
        If sdir <> "" Then
            PFile.InitialDirectory = sdir
        End If
        Dim counter As Integer = 0
        If PFile.ShowDialog = DialogResult.OK Then
            Dim fi As New FileInfo(PFile.FileName)
            If fi.Exists Then
                ' FileInfo.Delete does nothing when the file is absent, so this clears prior
                ' output without a check, which matters because the writer appends.
                fi.NewFileName("New_ARmachines").Delete()
                frm.Serialise(fi.DirectoryName)
                Dim ist As New StreamReader(fi.FullName)
                Dim list As New List(Of String)
                Using ist
                    Do Until ist.EndOfStream
                        Dim line As String = ist.ReadLine()
                        If line.Contains("EGM") Then
                            Dim egm As String = line.GetNextWord("EGM")
                            ' A placeholder already seen reuses its machine; with machines M1, M2
                            ' and placeholders P, Q, P, R, the lines get M1, M2, M1, M1.
                            If replaceids.ContainsKey(egm) Then
                                line = line.ReplacenextWord("EGM", replaceids(egm).MachineID)
                            Else
                                If counter >= ids.Count Then
                                    ' Once every real machine has been used, this new placeholder
                                    ' starts again from the first machine, so two placeholders can
                                    ' share one machine.
                                    counter = 0
                                    frm.LogMessage("reset index")
                                End If
                                ' With no machines loaded this check fails, so the placeholder
                                ' stays unchanged, nothing is recorded, and the reset message is
                                ' logged on every such line.
                                If counter < ids.Count Then
                                    Dim t As frmTestInputConnectionFileUpdate.egml = ids(counter)
                                    counter += 1
                                    replaceids.Add(egm, t)
                                    line = line.ReplacenextWord("EGM", t.MachineID)
                                End If

                            End If
                        End If

                        ' These cleanups run on every line, whether it was replaced or not, and
                        ' before the TOTI filter.
                        line = line.Removetofirst(",")
                        line = line.RemoveFromUptoIncluding("<LF>", "Input")
                        line = line.Replace("<LF>", vbLf)
                        If onlytito Then
                            If line.Contains("TOTI") Then
                                list.Add(line)
                            End If
                        Else
                            list.Add(line)
                        End If

                    Loop
                End Using
                Dim sout As String = fi.NewFileName("New_ARmachines").FullName
                Using objwrite As New StreamWriter(sout, True)
                    ' Iterating backwards writes lines in the reverse of their input order.
                    For i As Integer = list.Count - 1 To 0 Step -1
                        objwrite.WriteLine(list(i))
                    Next
                End Using
            End If
        End If
        PFile.Dispose()
        MsgBox("complete")
    End Sub

End Class
