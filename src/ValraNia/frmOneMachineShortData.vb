' Shows the WGD records of one machine for one member session. The constructor looks up the
' session, first in the temporary session store and then by primary key. It then sets the date
' finder to one day starting at the site opening time for the card start. The form gives its own
' bar items to the date finder through the period holder interface. Each date change or update
' click rebuilds the grid from that machine's records in the chosen span, and a focused row can
' open its own member session in another form.
Imports CRD
Imports CyroRo
Public Class frmOneMachineShortData
    Implements DateFinder.IPeriodHolder
    ''' <summary>
    ''' Stays Nothing when neither lookup finds the session; the load handler then does nothing and
    ''' setdatasource returns early.
    ''' </summary>
    Private _pms As NMPApp.MemSess.IMemberSessionEx
    ''' <summary>
    ''' Maps an EGM id to its machine object; it is fetched again on every reload.
    ''' </summary>
    Private _htegm As Hashtable
    Sub New(msid As Long)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DateFinder1.PeriodHolder = Me
        Dim opt As DAL.OBJ.SiteConfigSetting = DAL.Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig
        _pms = DAL.Serv.TempMemSessDirectSv.Inst.GetOneFRomMSid(Of LorbeZo.DebugViews.PresMemberSession)(msid)
        If _pms Is Nothing Then
            ' CInt throws an OverflowException for an id outside the Integer range.
            _pms = DAL.Serv.MemberSessionsDirSv.Inst.GetOneByPk(CInt(msid))
        End If
        If _pms IsNot Nothing Then

            ' Both branches below give the same span, from the opening time to one day later.
            Dim time As Date = opt.GetOpeningTime(_pms.CardTimeStart)
            If time.TimeOfDay < opt.OpeningTimeofDay Then
                DateFinder1.SetStartEndDate(time, time.AddDays(1))

            Else
                DateFinder1.SetStartEndDate(time, time.AddDays(1))

            End If
        End If
        ' Lets the form's KeyDown see Shift+F5 even while the grid has focus.
        KeyPreview = True

    End Sub
    Private Sub frmMain_KeyDown(sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyData
            ' KeyData holds the key and its modifiers together, so plain F5 does not match here.
            Case Keys.F5 Or Keys.Shift


                If Not colMemberSession_ID.Visible Then
                    colMemberSession_ID.Visible = True
                Else
                    colMemberSession_ID.Visible = False

                End If

        End Select
    End Sub

    Private Function gettext() As String
        Dim at As New NMPApp.AmRegistry()
        If _pms Is Nothing Then Return " Not found"
        Dim name As String
        If at.DemoMode Then
            name = Initals.GetInitials(_pms)
        Else
            name = _pms.MemberName
        End If


        name += " card start " & _pms.CardTimeStart.AusShortTime
        ' A finish time of 1/1/1900 marks a card with no finish yet, and the caption then shows
        ' "incomplete".
        If _pms.CardTimeFinish <> #1/1/1900# Then
            name += " card finish " & _pms.CardTimeFinish.AusShortTime
        Else
            name += " incomplete "
        End If
        Return name
    End Function
    Private Sub frmSessionforMembersData_Load(sender As Object, e As EventArgs) Handles Me.Load
        If _pms IsNot Nothing Then
            Text = gettext()


            setdatasource()
            ' The saved layout is restored after the grid is bound, so it applies to the loaded
            ' columns.
            GridTools.GridLayoutSaver.RestoreLayout(GridView1, Me)
        End If
    End Sub
    Private Sub setdatasource()
        If _pms Is Nothing Then Return
        Dim rd As MivaLio.DateTimes.ReportDates = DateFinder1.RDdates
        ' Fetches only the session's own machine, for the span currently held by the date finder.
        Dim wgds As List(Of LorbeZo.ReportObjects.WGD) = LorbeZo.WgdAllGetter.Inst.GetForEgmAtDates(Of ValraNia.DebugViews.PresWGD, LorbeZo.ReportObjects.WGDAmdN)(_pms.EGM_ID, rd.ReportStartDate, rd.ReportEndDate)
        _htegm = DAL.Serv.EGMSv.Inst.ZGetInner
        For Each wd As LorbeZo.ReportObjects.WGD In wgds

            ' A record whose machine id is not in the table keeps its existing parent.
            If _htegm.ContainsKey(wd.EGM_ID) Then
                wd.EGM_Parent = _htegm(wd.EGM_ID)
            End If
        Next
        PresAMCBindingSource.DataSource = wgds
    End Sub
    Private Sub barExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub

    Private Sub barSaveLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSaveLayout.ItemClick
        GridTools.GridLayoutSaver.SaveLayout(GridView1, Me, "")
    End Sub

    Private Sub barResestLayout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barResestLayout.ItemClick
        GridTools.GridLayoutSaver.DeleteLayout(GridView1, Me, "")
        ' Only the saved layout is removed; the open grid keeps its current layout until the form
        ' is opened again.
        MsgBox("You will need to relaod the form")
    End Sub



    Private Sub DateFinder1_DateChanged(sender As DateFinder, rd As MivaLio.DateTimes.ReportDates) Handles DateFinder1.DateChanged
        setdatasource()
    End Sub

    Private Sub BarButtonItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles Barupdategrid.ItemClick
        setdatasource()
    End Sub

    Private Sub bargetMemberSessionData_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bargetMemberSessionData.ItemClick
        ' TryCast gives Nothing when no row is focused, and then nothing opens.
        Dim o As LorbeZo.ReportObjects.WGD = TryCast(GridView1.FocusedRowObject, LorbeZo.ReportObjects.WGD)
        If o IsNot Nothing Then
            Dim frm As New frmWGDSessFromemberData(o.MemberSession_ID)
            frm.Show()
        End If
    End Sub

    Public ReadOnly Property BarPeriodTimes As DevExpress.XtraBars.BarSubItem Implements CRD.DateFinder.IPeriodHolder.BarPeriodTimes
        Get
            Return barPeriod
        End Get
    End Property

    Public ReadOnly Property BarStartDay As DevExpress.XtraBars.BarSubItem Implements CRD.DateFinder.IPeriodHolder.BarStartDay
        Get
            Return BarStartDate
        End Get
    End Property


    ''' <summary>
    ''' The form supplies no next or previous buttons to the date finder.
    ''' </summary>
    Public ReadOnly Property BarNext As DevExpress.XtraBars.BarButtonItem Implements DateFinder.IPeriodHolder.BarNext
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BarPrevious As DevExpress.XtraBars.BarButtonItem Implements DateFinder.IPeriodHolder.BarPrevious
        Get
            Return Nothing
        End Get
    End Property


    ''' <summary>
    ''' Gives the date finder this form as its owning window.
    ''' </summary>
    Public ReadOnly Property Form As System.Windows.Forms.Form Implements DateFinder.IPeriodHolder.Form
        Get
            Return Me
        End Get
    End Property
End Class
