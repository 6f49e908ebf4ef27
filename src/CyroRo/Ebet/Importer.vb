' Reads a text file of event codes, skips its first line, parses each remaining line into an
' EbetEventCode, and saves only rows whose SubType and DBVal pair is not already stored. Parse
' messages returned by setline are appended to serro, and a row is kept only when its own message
' comes back empty.
Imports System.IO
Imports DAL.OBJ
Imports DAL.Serv

Namespace Ebet
Public Class Importer
    Public Shared Sub Importfrom(path As String, ByRef serro As String)
        If path = "" Then Return

        Dim info As New FileInfo(path)
        If info.Exists Then 'load from file
            Dim l As New List(Of EbetEventCode)
            Dim s As List(Of String)
            s = info.GetStringList()
            Dim row As EbetEventCode
            Dim strow As String
            Dim lcount As Int32 = 0


            For Each i In s
                ' Line index zero is never parsed.
                If lcount > 0 Then
                    strow = ""
                    row = New EbetEventCode
                    row.setline(i, strow)
                    If strow = "" Then
                        l.Add(row)
                    End If
                    serro += strow
                End If
                lcount += 1

            Next
            Dim exrows As List(Of EbetEventCode) = EbetEventCodeSv.Inst.Getall()
            If l.Count > 0 Then
                For Each a In l
                    Dim bool = False
                    For Each ex In exrows
                        ' Stored rows are fetched once before this loop, so two identical rows in
                        ' the same file are both saved.
                        If a.SubType = ex.SubType AndAlso a.DBVal = ex.DBVal Then
                            bool = True
                            Exit For
                        End If
                    Next
                    If Not bool Then
                        a.SaveMe()
                    End If
                Next

            End If

        End If
    End Sub


End Class
End Namespace
