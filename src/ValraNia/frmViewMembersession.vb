' Lists one temp member's session data rows in a grid, first filling each row's parent from a
' table keyed by EGM ID that is loaded when the form loads.
Imports DAL.OBJ

Public Class frmViewMembersession
    Dim _tms As TempMemSessDirect
    Dim _htegm As Hashtable
    Sub New(ByVal tms As TempMemSessDirect)

        ' This call is required by the designer.
        InitializeComponent()
        _tms = tms
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub setDatasource()
        Dim lst = DAL.Serv.TempWgdDataDirectSv.Inst.Getbytempmeberid(Of DAL.OBJ.TempWGDataDirect)(_tms.TempMember_ID)
        For Each o In lst
            ' Rows whose EGM ID has no entry in the table keep their existing parent value.
            If _htegm.ContainsKey(o.EGM_ID) Then
                o.EGM_Parent = _htegm(o.EGM_ID)
            End If
        Next
        Me.TempWGDataDirectBindingSource.DataSource = lst
    End Sub
    Private Sub frmViewMembersession_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' This runs before setDatasource because setDatasource reads this table.
        _htegm = DAL.Serv.EGMSv.Inst.GetAllHashTable()
        setDatasource()
    End Sub

    Private Sub barexitme_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barexitme.ItemClick
        Me.Close()
    End Sub
End Class
