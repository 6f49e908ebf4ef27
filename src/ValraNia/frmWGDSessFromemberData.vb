''' <summary>
''' Shows the records of one member session in a grid, titled with the member's name (or initials in
''' demo mode), member id and card times. The session is either passed in or looked up by id, and
''' Getimsex prefers the passed object. On load, records are fetched by session id and card start
''' time, each gets its EGM parent from a hashtable keyed by EGM_ID, and then they are bound to the
''' grid. The bar buttons close the form, save the grid layout or delete the saved layout.
''' </summary>
Public Class frmWGDSessFromemberData

    Private _pms As LorbeZo.DebugViews.PresMemberSession

    Dim _ms As DAL.OBJ.MemberSessionsDir

    Private _htegm As Hashtable

    Sub New(ByVal pms As LorbeZo.DebugViews.PresMemberSession)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me._pms = pms


        Dim gcb = New NewColumnBuilder.MemberOneSessionColBuilder(GridView1, PresAMCGridControl)
        gcb.Buildgridcolumns(Me)

    End Sub

    ''' <summary>
    ''' The id is looked up in the member session directory first, and the temporary session store
    ''' is queried only when that returns Nothing, so both fields can still be Nothing if both
    ''' lookups miss.
    ''' </summary>
    Sub New(ByVal msid As Long)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me._ms = DAL.Serv.MemberSessionsDirSv.Inst.GetOneByPk(CInt(msid))

        If (_ms Is Nothing) Then

            Me._pms = DAL.Serv.TempMemSessDirectSv.Inst.GetOneFRomMSid(Of LorbeZo.DebugViews.PresMemberSession)(msid)

        End If


        Dim gcb = New NewColumnBuilder.MemberOneSessionColBuilder(GridView1, PresAMCGridControl)
        gcb.Buildgridcolumns(Me)

    End Sub

    ''' <summary>
    ''' Returns _pms when it is set, else _ms, and returns Nothing when neither constructor found a
    ''' session, so callers check before use.
    ''' </summary>
    Private ReadOnly Property Getimsex As NMPApp.MemSess.IMemberSessionEx

        Get

            Dim ms As NMPApp.MemSess.IMemberSessionEx

            If (Not _pms Is Nothing) Then

                ms = _pms

            Else
                ms = _ms

            End If

            Return ms

        End Get

    End Property

    Private Function gettext() As String

        Dim reg = New NMPApp.AmRegistry()

        Dim text As String = ""

        Dim ms = Getimsex

        If (Not ms Is Nothing) Then

            If (reg.DemoMode) Then

                text = CyroRo.Initals.GetInitials(ms)

            Else

                text = ms.MemberName

            End If

            text = text & " Memberid " & ms.MemberId

            text = text & " card start " & ms.CardTimeStart.AusShortTime

            ' A finish time of 1/1/1900 is treated as a card session not yet finished, so the
            ' title shows incomplete instead of a time.
            If (Not ms.CardTimeFinish = #1/1/1900#) Then

                text = text & " card finish " & ms.CardTimeFinish.AusShortTime

            Else

                text = text & " incomplete "

            End If

        Else

            text = "not found"

        End If

        Return text

    End Function


    Private Sub frmSessionforMembersData_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Text = gettext()

        Dim datasource As IList

        Dim ms = Getimsex

        ' With no session, datasource stays Nothing, the EGM loop below is skipped and the grid is
        ' bound to Nothing.
        If (Not ms Is Nothing) Then

            datasource = LorbeZo.WgdAllGetter.Inst.GetFrompkAnddateStart(Of DebugViews.PresWGD, LorbeZo.ReportObjects.WGDAmdMS)(ms.MemberSession_ID, ms.CardTimeStart)

        End If

        GridTools.GridLayoutSaver.RestoreLayout(GridView1, Me)

        'to get the EGM info.

        _htegm = DAL.Serv.EGMSv.Inst.ZGetInner

        If (Not datasource Is Nothing) Then

            For Each mD In datasource

                ' Records whose EGM_ID is not in the table keep their Egm_Parent unchanged.
                If (_htegm.ContainsKey(mD.EGM_ID)) Then

                    mD.Egm_Parent = _htegm(mD.EGM_ID)

                End If

            Next

        End If

        PresAMCBindingSource.DataSource = datasource

    End Sub

    Private Sub barExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick

        Me.Close()

    End Sub

    Private Sub barSaveLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSaveLayout.ItemClick

        GridTools.GridLayoutSaver.SaveLayout(GridView1, Me, "")

    End Sub

    Private Sub barResestLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barResestLayout.ItemClick

        ' The layout is restored only in the Load handler, so the default layout appears only
        ' after the form is reopened.
        GridTools.GridLayoutSaver.DeleteLayout(GridView1, Me, "")

        MsgBox("You will need to relaod the form")

    End Sub
End Class
