' Shows stored history records for one selected machine over a period chosen in DateFinder1. On
' load it fills two lookup lists: every machine by electronic id, and the machines that carry a
' machine id. It holds one EGM object in EGMBindingSource whose EGM_Parent and EGM_Parent2 both
' point at the current selection. The lookup editors and search boxes change that selection
' through setInnerEgm. SetDatasource reads the period and the selection, fetches the group data
' between the dates and binds it to the group grid, and focusing a group row loads its member data
' through the frmhistoryBuilder helper.
Imports LorbeZo
Imports LorbeZo.ReportObjects
Imports CRD


Namespace MachinesHistory
Public Class frmMachineHistory
    Implements DateFinder.IPeriodHolder
    Implements frmhistoryBuilder.IFormReturner

    ''' <summary>
    ''' Built in the constructor around the group grid and this form. toggleGrouprows checks it for
    ''' Nothing before use.
    ''' </summary>
    Private _frmHB As frmhistoryBuilder
    Public Property ReturnParent As frmhistoryBuilder.IFormReturner Implements frmhistoryBuilder.IFormReturner.ReturnParent

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DateFinder1.PeriodHolder = Me
        Me.Text = "Machine  History "
        ' The builder receives this form as IFormReturner, so it reaches GDList, the sort button
        ' and the form only through those interface members.
        _frmHB = New frmhistoryBuilder(Me.gvGroupData, Me.gcGroupData, Me)
        _frmHB.Init()
        ' Hidden from users. Its handler copies the loaded list into test data.
        BarSaveToTest.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

    End Sub

    Private Sub BarExit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' An empty EGM is bound first, because setInnerEgm and SetDatasource DirectCast
    ''' EGMBindingSource.DataSource to an EGM.
    ''' </summary>
    Private Sub frmMachineHistory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'get all the egm's these are the possible GMId's
        Dim egm As New DAL.OBJ.EGM
        EGMBindingSource.DataSource = egm

        Dim elist = DAL.Serv.EGMSv.Inst.GetByElectronicid()
        EGMListBindingSource.DataSource = elist
        ' This sets only EGM_Parent and does not touch the lookup editors. It is overwritten when
        ' the machine id list below is not empty.
        If elist.Count > 0 Then
            egm.EGM_Parent = elist(0)
        End If
        'get all the egm's These are the machine id's
        elist = DAL.Serv.EGMSv.Inst.GetByMachineId
        Dim newlist As New List(Of DAL.OBJ.EGM) ' this is the pruned list of actual ones With machine data
        'sort out ones without a machine id from phony.
        For Each mEgm As DAL.OBJ.EGM In elist
            ' VB string comparison treats Nothing as equal to "", so machines with a Nothing id
            ' are skipped as well.
            If mEgm.MachineID <> "" Then
                newlist.Add(mEgm)
            End If
        Next
        'Sort the new list.
        newlist.Sort()
        EgmMachineIdBindingSource.DataSource = newlist
        If newlist.Count > 0 Then
            ' Selects the first machine in both lookup editors and in both parent properties.
            setEgmParent(newlist(0))
        End If


        ToggleItemVisibility()


        ' Loads data for the default period and the selection made above.
        SetDatasource()
        ControlBox = False
    End Sub

    Private Sub BarUpdateview_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarUpdateview.ItemClick
        SetDatasource()
    End Sub

    Private Sub BarToggleMacineEGM_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarToggleMachineEGM.CheckedChanged
        ToggleItemVisibility()
    End Sub

    ''' <summary>
    ''' Only the caption changes here. SetDatasource reads the checked state to choose EGM_Parent or
    ''' EGM_Parent2.
    ''' </summary>
    Private Sub ToggleItemVisibility()
        If BarToggleMachineEGM.Checked Then

            Me.BarToggleMachineEGM.Caption = "Search by Machine ID"
        Else

            Me.BarToggleMachineEGM.Caption = "Search by GMID"
        End If
    End Sub

    ''' <summary>
    ''' Set while code writes EditValue on the lookups, so the EditValueChanging handlers fired by
    ''' those writes exit at once instead of calling each other again.
    ''' </summary>
    Private _parentchanging As Boolean
    Private Sub EGM_ParentLookUpEdit_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles EGM_ParentLookUpEdit.EditValueChanging

        If _parentchanging Then Exit Sub
        _parentchanging = True
        Dim newegm = TryCast(e.NewValue, DAL.OBJ.EGM)
        ' The first lookup is already changing, so only the second lookup is given the new value.
        ' Both parent properties are still updated.
        If newegm IsNot Nothing Then setInnerEgm(newegm, setlookup.Parent2)
        _parentchanging = False


    End Sub

    Private Sub EGM_Parent2LookUpEdit_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles EGM_Parent2LookUpEdit.EditValueChanging
        If _parentchanging Then Exit Sub
        _parentchanging = True
        Dim newegm = TryCast(e.NewValue, DAL.OBJ.EGM)
        If newegm IsNot Nothing Then setInnerEgm(newegm, setlookup.Parent1)
        _parentchanging = False

    End Sub

    ''' <summary>
    ''' Both is 3, the sum of Parent1 and Parent2. setInnerEgm matches each value exactly with
    ''' Select Case rather than testing bits.
    ''' </summary>
    Private Enum setlookup
        Both = 1 + 2
        Parent2 = 2
        Parent1 = 1
    End Enum


    ''' <summary>
    ''' Both parent properties always get the same machine, so the toggle only changes which
    ''' property SetDatasource reads. The grid is not reloaded here; that happens through Update
    ''' view or a date change.
    ''' </summary>
    Private Sub setInnerEgm(egmnew As DAL.OBJ.EGM, sl As setlookup)
        Dim egm = DirectCast(EGMBindingSource.DataSource, DAL.OBJ.EGM)
        egm.EGM_Parent = egmnew
        egm.EGM_Parent2 = egmnew
        Select Case sl
            Case setlookup.Both
                EGM_ParentLookUpEdit.EditValue = egmnew
                EGM_Parent2LookUpEdit.EditValue = egmnew
            Case setlookup.Parent1
                EGM_ParentLookUpEdit.EditValue = egmnew
            Case setlookup.Parent2
                EGM_Parent2LookUpEdit.EditValue = egmnew
        End Select
        egm.MachineGroup_Parent = egmnew.MachineGroup_Parent

    End Sub
    ''' <summary>
    ''' For selections made by code: the flag stops the lookup handlers from reacting to the two
    ''' EditValue writes.
    ''' </summary>
    Private Sub setEgmParent(egmnew As DAL.OBJ.EGM)
        _parentchanging = True
        setInnerEgm(egmnew, setlookup.Both)
        _parentchanging = False
    End Sub

    Private Sub BarEditSearch_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarEditSearchMachineid.ItemClick
    End Sub

    Private Sub BarToggleHideGroupSummaries_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarToggleHideGroupSummaries.ItemClick
        toggleGrouprows()
    End Sub
    ''' <summary>
    ''' The caption is set after the toggle, so it offers the opposite of the current state.
    ''' </summary>
    Private Sub toggleGrouprows()
        If _frmHB Is Nothing Then Exit Sub
        _frmHB.TogglegroupRowShowing()
        If _frmHB.AreGroupRowsHidden Then
            BarToggleHideGroupSummaries.Caption = "Show Group Sum"
        Else
            BarToggleHideGroupSummaries.Caption = "Hide Group Sum"
        End If
        gcGroupData.Refresh()

    End Sub
    Private Sub DateFinder1_DateChanged(sender As DateFinder, rd As MivaLio.DateTimes.ReportDates) Handles DateFinder1.DateChanged
        SetDatasource()

    End Sub




    ''' <summary>
    ''' GetRow gives Nothing for a group row or an invalid handle. In that case the member grid
    ''' keeps its previous data.
    ''' </summary>
    Private Sub gvGroupData_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvGroupData.FocusedRowChanged
        Dim gv = DirectCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)

        Dim wgItem = DirectCast(gv.GetRow(gv.FocusedRowHandle), LorbeZo.ReportObjects.WGD)
        If wgItem IsNot Nothing Then
            MemberDataDirectBindingSource.DataSource = _frmHB.GetMemberdata(CStr(wgItem.Session_ID))
            gvMemberData.RefreshData()
        End If
    End Sub
    ''' <summary>
    ''' Returns the list from the last SetDatasource call, or the empty list left by a failed
    ''' search.
    ''' </summary>
    Public ReadOnly Property GDList As List(Of WGD) Implements frmhistoryBuilder.IFormReturner.GDList
        Get
            Return DirectCast(WatchGroupDataBindingSource.DataSource, List(Of WGD))
        End Get
    End Property

    Private Sub barToggleTimeSort_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barToggleTimeSort.ItemClick

    End Sub

    Private Sub SearchControl1_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles SearchControl1.EditValueChanging, riSearchMachineId.EditValueChanging
        ' SearchControl1 and riSearchMachineId share this handler. resetfound is True, so a search
        ' with no match clears the selection and the grid.
        SearchMachineid(CStr(e.NewValue), True)
    End Sub

    Private Sub RiSearchGMID_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles RiSearchGMID.EditValueChanging
        SearchGMID(CStr(e.NewValue), True)
    End Sub

    ''' <summary>
    ''' Picks the first machine, in sorted order, whose MachineID begins with the text. For example
    ''' "12" selects the first id starting with 12. An empty string does nothing, and a match clears
    ''' the GMID search box.
    ''' </summary>
    Private Sub SearchMachineid(searchstr As String, Optional resetfound As Boolean = False)
        If (searchstr <> "") Then
            Dim Found As Boolean
            For Each eg As DAL.OBJ.EGM In EgmMachineIdBindingSource.DataSource
                If eg.MachineID.StartsWith(searchstr) Then
                    Found = True
                    setEgmParent(eg)
                    BarSearchGMID.EditValue = ""
                    Exit For
                End If
            Next
            If Not Found Then
                If resetfound Then
                    EGMBindingSource.DataSource = New DAL.OBJ.EGM
                    WatchGroupDataBindingSource.DataSource = New List(Of WGD)
                    gvGroupData.RefreshData()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlike SearchMachineid, an empty string is not skipped. StartsWith("") is true for every id,
    ''' so "" selects the first machine in the list. Only Nothing returns early.
    ''' </summary>
    Public Sub SearchGMID(searchstr As String, Optional resetfound As Boolean = False)
        If searchstr Is Nothing Then Exit Sub

        Dim Found As Boolean
        For Each eg As DAL.OBJ.EGM In EGMListBindingSource.DataSource
            If eg.egmElectronicId.StartsWith(searchstr) Then
                setEgmParent(eg)
                Found = True
                BarEditSearchMachineid.EditValue = ""
                Exit For
            End If
        Next
        If Not Found Then
            If resetfound Then
                ' The fresh EGM replaces the selection object, so the lookups no longer write into
                ' the previous one.
                EGMBindingSource.DataSource = New DAL.OBJ.EGM
                WatchGroupDataBindingSource.DataSource = New List(Of WGD)
                gvGroupData.RefreshData()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Exits without clearing the grid when the chosen parent is Nothing, so the old rows stay on
    ''' screen. The date range comes from DateFinder1 each time.
    ''' </summary>
    Public Sub SetDatasource()
        Dim rd As MivaLio.DateTimes.ReportDates = DateFinder1.RDdates
        Dim egm = DirectCast(EGMBindingSource.DataSource, DAL.OBJ.EGM)

        If BarToggleMachineEGM.Checked Then
            egm = egm.EGM_Parent
        Else
            egm = egm.EGM_Parent2
        End If
        If egm Is Nothing Then Exit Sub

        Dim aglst As List(Of WGD) = TempMainArchived.AllWatchGroupData.Inst.GetBetweenDates(egm, rd.ReportStartDate, rd.ReportEndDate)
        WatchGroupDataBindingSource.DataSource = aglst
        gvGroupData.RefreshData()
        ' Expands the groups after every reload so the rows are visible without clicking.
        gvGroupData.ExpandAllGroups()

    End Sub


    ''' <summary>
    ''' Publishes the current list to CyroRo.TestData. The button is hidden in the constructor.
    ''' </summary>
    Private Sub BarSaveToTest_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarSaveToTest.ItemClick
        CyroRo.TestData.WGLIst = Me.GDList
    End Sub

    Private Sub DateFinder1_Load(sender As Object, e As EventArgs) Handles DateFinder1.Load

    End Sub
    Public ReadOnly Property ToggleSortOrderButton As DevExpress.XtraBars.BarButtonItem Implements frmhistoryBuilder.IFormReturner.ToggleSortOrderButton
        Get
            Return barToggleTimeSort
        End Get
    End Property

    Public ReadOnly Property BarPeriodTimes As DevExpress.XtraBars.BarSubItem Implements CRD.DateFinder.IPeriodHolder.BarPeriodTimes
        Get
            Return Me.BarPeriod1
        End Get
    End Property
    Public ReadOnly Property BarStartDay As DevExpress.XtraBars.BarSubItem Implements CRD.DateFinder.IPeriodHolder.BarStartDay
        Get
            Return Me.barStartdate1
        End Get
    End Property

    Public ReadOnly Property Form As Form Implements CRD.DateFinder.IPeriodHolder.Form
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' BarNext and BarPrevious return Nothing, so DateFinder1 is given no next or previous buttons
    ''' by this form.
    ''' </summary>
    Private ReadOnly Property BarNext As DevExpress.XtraBars.BarButtonItem Implements CRD.DateFinder.IPeriodHolder.BarNext
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BarPrevious As DevExpress.XtraBars.BarButtonItem Implements CRD.DateFinder.IPeriodHolder.BarPrevious
        Get
            Return Nothing
        End Get
    End Property


    ''' <summary>
    ''' IFormReturner access to this form for the builder.
    ''' </summary>
    Public ReadOnly Property Frm As Form Implements frmhistoryBuilder.IFormReturner.Frm
        Get
            Return Me

        End Get
    End Property
End Class
End Namespace
