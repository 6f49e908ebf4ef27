' Shows a log file's lines in a list box, and lets the user delete that file after confirming or
' close the form.
Imports DevExpress.XtraBars
Imports CR.Logging
Imports System.IO

Public Class frmLogFile

    Private _path As String
    Private _logger As ALogBase

    Public Sub New(path As String, logger As CR.Logging.ALogBase)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        _path = path
        _logger = logger
        Me.Text = path


    End Sub

    ''' <summary>
    ''' The list is filled on load from the path the constructor stored.
    ''' </summary>
    Private Sub frmLogFile_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        CR.Logging.ALogBase.LoadFile(_path, ListBox1)

    End Sub

    Private Sub barDelete_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarDelete.ItemClick
        ' Deletion runs only on OK. A missing file is skipped silently, and a failed delete shows
        ' the exception message. The form stays open with the old lines still listed.
        If MsgBox("Are you sure you wish to delete this file ?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            If File.Exists(_path) Then
                Try
                    File.Delete(_path)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        End If

    End Sub

    Private Sub barExit_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub
End Class
