''' <summary>
''' Shows one session's record: a session by its key, or a machine's current meter data.
''' </summary>
Public Class frmSessionData
    Inherits Form

    Private ReadOnly _grid As New PropertyGrid With {.Dock = DockStyle.Fill, .HelpVisible = False, .ToolbarVisible = False}

    Public Sub New(sessionid As Long)
        Me.New(CObj(DAL.Serv.SessionSv.Inst.GetByPk(Of DAL.OBJ.itSession)(sessionid)))
        Text = "Session Data " & sessionid
    End Sub

    Public Sub New(aa As DAL.OBJ.AACurrentMeterData)
        Me.New(CObj(aa))
    End Sub

    Private Sub New(obj As Object)
        Text = "Session Data"
        Size = New Size(500, 600)
        _grid.SelectedObject = obj
        Controls.Add(_grid)
    End Sub
End Class
