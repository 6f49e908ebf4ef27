''' <summary>
''' Shows member data records for the period chosen in DateFinder1 and links each record to its EGM
''' object through a dictionary built once at load. The form hands itself to DateFinder1 as its
''' period holder and exposes two bar items. It returns Nothing for the next and previous buttons.
''' Load fills _dict before the first SetDatasource call. A toolbar button checks each EGM's records
''' for unbalanced card in/out sequences and lists what it finds in ListBox1.
''' </summary>
Public Class frmMemberData
    Implements CRD.DateFinder.IPeriodHolder

    Public Sub New()
        InitializeComponent()
    End Sub

    Public ReadOnly Property BarPeriodTimes() As DevExpress.XtraBars.BarSubItem Implements CRD.DateFinder.IPeriodHolder.BarPeriodTimes
        Get
            Return barPeriod1
        End Get
    End Property

    Public ReadOnly Property BarStartDay() As DevExpress.XtraBars.BarSubItem Implements CRD.DateFinder.IPeriodHolder.BarStartDay
        Get
            Return barStartDate1
        End Get
    End Property

    Public ReadOnly Property BarNext() As DevExpress.XtraBars.BarButtonItem Implements CRD.DateFinder.IPeriodHolder.BarNext
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BarPrevious() As DevExpress.XtraBars.BarButtonItem Implements CRD.DateFinder.IPeriodHolder.BarPrevious
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Form() As System.Windows.Forms.Form Implements CRD.DateFinder.IPeriodHolder.Form
        Get
            Return Me
        End Get
    End Property


    ''' <summary>
    ''' Each period change reloads the grid for the new date range.
    ''' </summary>
    Private Sub DateFinder1_DateChanged(ByVal sender As Global.CRD.DateFinder, ByVal rd As Global.MivaLio.DateTimes.ReportDates) Handles DateFinder1.DateChanged
        SetDatasource()
    End Sub

    Public Sub SetDatasource()
        Dim rd = DateFinder1.RDdates
        Dim lst = DAL.Serv.MemberDataDirectSv.Inst.GetAllbetweenDates(rd.ReportStartDate, rd.ReportEndDate, False)
        ' Records whose EGM_ID has no entry in _dict are not given a parent here.
        For Each primm In lst
            If _dict.ContainsKey(primm.EGM_ID) Then
                primm.EGM_Parent = _dict(primm.EGM_ID)
            End If
        Next
        TempMemDataBindingSource.DataSource = lst
    End Sub
    ''' <summary>
    ''' Keyed by the EGM primary key cast to Integer; filled on load and read by both SetDatasource
    ''' and the card check.
    ''' </summary>
    Dim _dict As New Dictionary(Of Integer, DAL.OBJ.EGM)
    Private Sub frmMemberData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Registers this form with DateFinder1 before the first data load.
        DateFinder1.PeriodHolder = Me
        For Each egm In DAL.Serv.EGMSv.Inst.Getall
            ' Duplicate keys are skipped, so the first EGM seen with a given key is the one kept.
            If _dict.ContainsKey(CInt(egm.PrimaryKey)) Then
                Continue For
            End If
            _dict.Add(CInt(egm.PrimaryKey), egm)
        Next
        SetDatasource()

    End Sub

    Private Sub barExit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub

    Private Sub barcheckCards_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barcheckCards.ItemClick
        Dim rd = DateFinder1.RDdates
        ' The pairing check below reads each EGM's records in the order this list returns them.
        Dim lst = DAL.Serv.MemberDataDirectSv.Inst.GetAllbetweenDatesByegm(rd.ReportStartDate, rd.ReportEndDate, False)
        For Each primm In lst
            If _dict.ContainsKey(primm.EGM_ID) Then
                primm.EGM_Parent = _dict(primm.EGM_ID)
            End If
        Next
        ' Groups records by EGM_ID, keeping the list order within each group.
        Dim dictMem As New Dictionary(Of Integer, List(Of DAL.OBJ.MemberDataDirect))
        For Each mdd In lst
            If dictMem.ContainsKey(mdd.EGM_ID) = False Then
                dictMem.Add(mdd.EGM_ID, New List(Of DAL.OBJ.MemberDataDirect))
            End If
            dictMem(mdd.EGM_ID).Add(mdd)
        Next
        Dim lstEr As New List(Of String)
        For Each lst3 In dictMem.Values
            ' ntype holds the type expected next, and each EGM starts out expecting a card in.
            Dim ntype = NMPApp.NotifyTypes.NotifyIn
            Dim lastMdd As DAL.OBJ.MemberDataDirect = Nothing
            For Each mdd In lst3
                ' Example: the sequence In, In makes the second In mismatch the expected Out,
                ' giving "no card out found" with the first record. A leading Out mismatches while
                ' lastMdd is Nothing, giving "first card was card out".
                If mdd.NotifyType <> ntype Then
                    If mdd.NotifyType = NMPApp.NotifyTypes.NotifyIn Then
                        If lastMdd IsNot Nothing Then
                            lstEr.Add("no card out found " & lastMdd.ToString)
                        Else
                            lstEr.Add("last was nothing ")
                        End If
                    Else
                        If lastMdd IsNot Nothing Then
                            lstEr.Add("no card in found " & mdd.ToString)
                        Else
                            lstEr.Add("first card was card out " & mdd.ToString)
                        End If
                    End If

                End If
                ' Any type other than NotifyIn counts as an out, so the expectation flips back to
                ' In.
                If mdd.NotifyType = NMPApp.NotifyTypes.NotifyIn Then
                    ntype = NMPApp.NotifyTypes.NotifyOut
                Else
                    ntype = NMPApp.NotifyTypes.NotifyIn
                End If
                lastMdd = mdd
            Next
        Next
        ' The count is taken before this summary line is added, so it excludes the summary.
        lstEr.Add("All complete error count " & lstEr.Count)
        ' Items are appended, so results from earlier clicks stay in ListBox1.
        For Each s In lstEr
            Me.ListBox1.Items.Add(s)
        Next
    End Sub
End Class
