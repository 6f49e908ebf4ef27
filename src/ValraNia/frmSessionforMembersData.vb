' Shows the records of one member session in a grid, titled with the member and card times. The
' session is either passed in or looked up by id. On load, the records are fetched by the
' session's id, linked back to that session and to their parent from the EGM table, then bound to
' the grid. The grid layout is saved to, restored from and reset through one XML file in the
' working directory.
Imports LorbeZo.DebugViews
Public Class frmSessionforMembersData
    ''' <remarks>Select AMC records where membersession=msid. </remarks>
    Private _pms As PresMemberSession

    Public Sub New(ByVal pms As PresMemberSession)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me._pms = pms
    End Sub

    Public Sub New(msid As Int64)
        ' This call is required by the designer.
        InitializeComponent()
        ' The lookup may give Nothing; gettext and Load both check for that before using the
        ' session.
        _pms = DAL.Serv.TempMemSessDirectSv.Inst.GetOneFRomMSid(Of PresMemberSession)(msid)
    End Sub

    Private Function gettext() As String
        If Me._pms Is Nothing Then
            Return "not found"
        End If
        Dim ans As String
        If (New NMPApp.AmRegistry().DemoMode) Then
            ans = Me._pms.Initials
        Else
            ans = Me._pms.MemberName
        End If
        ans = ans & " card start " & _pms.CardTimeStart.AusShortTime

        ' A finish time of 1 Jan 1900 marks a card with no finish, so the title ends with
        ' "incomplete".
        If _pms.CardTimeFinish <> New DateTime(1900, 1, 1) Then
            ans = ans & " card finish " & _pms.CardTimeFinish.AusShortTime
        Else
            ans = ans & " incomplete "
        End If

        Return ans

    End Function

    Private _htegm As Hashtable

    Private Sub frmSessionforMembersData_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = gettext()

        ' With no session the title reads "not found" and no records are bound, but a saved layout
        ' is still applied.
        If Me._pms Is Nothing Then
            If IO.File.Exists("SessionForMembersdata.xml") Then GridView1.RestoreLayoutFromXml("SessionForMembersdata.xml")
            Exit Sub
        End If
        Dim dx As Dictionary(Of Object, Global.ValraNia.DebugViews.PresAMC) = DAL.OBJ.AACurrentMeterData.DB.ByMembersession(Of Global.ValraNia.DebugViews.PresAMC)(Me._pms.MemberSession_ID, True)
        _htegm = DAL.Serv.EGMSv.Inst.ZGetInner
        For Each item As Global.ValraNia.DebugViews.PresAMC In dx.Values
            item.PMS = Me._pms
            ' A record whose EGM_ID is not a key in the table keeps its existing EGM_Parent.
            If _htegm.ContainsKey(item.EGM_ID) Then item.EGM_Parent = _htegm(item.EGM_ID)
        Next
        Me.PresAMCBindingSource.DataSource = dx.Values.ToList
        If IO.File.Exists("SessionForMembersdata.xml") Then GridView1.RestoreLayoutFromXml("SessionForMembersdata.xml")


    End Sub

    Private Sub barExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub

    Private Sub barSaveLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSaveLayout.ItemClick
        Me.GridView1.SaveLayoutToXml("SessionForMembersdata.xml")
    End Sub

    ''' <summary>
    ''' Only deletes the file, so the open grid keeps its layout; the default shows when the form is
    ''' next opened and Load finds no file to restore.
    ''' </summary>
    Private Sub BarButtonItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barResetlayout.ItemClick
        If IO.File.Exists("SessionForMembersdata.xml") Then
            IO.File.Delete("SessionForMembersdata.xml")
            MsgBox("you will need to relaod the form")
        End If

    End Sub
End Class
