' Shows the data rows of either one session or one long session in a grouped grid. On load it
' reads the EGM hashtable and fetches the rows. updateWGD links each row to its parent EGM and to
' one SessionHolder per Session_ID, held in _dictsess. The rows are then bound to the grid. The
' grid layout is saved to a relative XML file and restored from it on later loads.
Imports DevExpress.XtraGrid.Views.Grid
Imports NMPApp.PlaySafe
Public Class frmWGDataLongSession
    Private _longsessid As Long
    Private _sessionid As Long
    Private _htegm As Hashtable
    Private _dictsess As New Dictionary(Of Long, Dailysessions.WgDataPresentation.SessionHolder)
    Public Sub New(ByVal sessionid As Long, ByVal onesession As Boolean)
        InitializeComponent()
        _sessionid = sessionid
    End Sub
    Public Sub New(ByVal longsessid As Long)
        InitializeComponent()
        _longsessid = longsessid
    End Sub

    Private Sub frmWGDataLongSession_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        _htegm = DAL.Serv.EGMSv.Inst.GetAllHashTable()

        Dim lst As List(Of Dailysessions.WgDataPresentation)
        ' The longsessid constructor leaves _sessionid at 0, which picks the long-session query.
        If _sessionid = 0 Then
            lst = Dailysessions.WgDataPresentation.GetFromLongSessionId(_longsessid)
        Else
            lst = Dailysessions.WgDataPresentation.GetFromSessionId(_sessionid)
        End If

        For Each wgd As Dailysessions.WgDataPresentation In lst
            ' Must run after _htegm is filled, since updateWGD reads it.
            updateWGD(wgd)
        Next
        If System.IO.File.Exists("frmWGDataLongSessionlayout.xml") Then
            GridView1.RestoreLayoutFromXml("frmWGDataLongSessionlayout.xml")
        End If

        WgDataPresentationBindingSource.DataSource = lst
        GridView1.ExpandAllGroups()
    End Sub
    Private Sub updateWGD(ByVal wgd As Dailysessions.WgDataPresentation)
        If _htegm.ContainsKey(wgd.EGM_ID) Then
            wgd.IEgm_Parent = CType(_htegm(wgd.EGM_ID), IEGM)
        End If
        Dim sh As Dailysessions.WgDataPresentation.SessionHolder
        ' Rows with Session_ID 5, 5, 7 give two holders, the first holding two rows, so rows of
        ' one session share a holder.
        If Not _dictsess.ContainsKey(wgd.Session_ID) Then
            sh = New Dailysessions.WgDataPresentation.SessionHolder(wgd)
            _dictsess.Add(wgd.Session_ID, sh)
        Else
            sh = _dictsess.Item(wgd.Session_ID)
            sh.Addwgd(wgd)
        End If
        wgd.SetSessionHolder(sh)
    End Sub

    Private Sub barSaveLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSaveLayout.ItemClick
        GridView1.SaveLayoutToXml("frmWGDataLongSessionlayout.xml")
    End Sub

    Private Sub barExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()

    End Sub
End Class
