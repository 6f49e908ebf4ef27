' Edit form for an email report record, where the nested builder binds the record to the form
' through the IEditForm members and saves it through the report service. A new record gets a
' default start time. The test button stays disabled while a record is being created. Clicking it
' builds a report maker for the report's type and sends it to the report-email users, with this
' form as the completion target, so onsend shows the outcome.
Imports ValraNia.ReportPresLogic
Imports CRD.Redesign
Imports DAL
Imports DAL.OBJ
Imports SQLLib
Imports MivaLio.STypes

Public Class frmGridReportAddEdit
    Implements IEditForm, MivaLio.EmailsCreatorwitQueue.IMessagesentCompleteDelegate

    ''' <summary>
    ''' Created in the constructor; its lookups are built only in Load.
    ''' </summary>
    Private _erBuilder As erBuilder
    ''' <summary>
    ''' Held in a field so OnSendDelegate returns the same delegate instance on every call.
    ''' </summary>
    Private _OnSendDelegate As MivaLio.EmailsCreatorwitQueue.Onsend


    Private Class erBuilder
        Inherits CRD.Redesign.EditForm.EditFormBuilder(Of EReport)

        Sub New(ByVal listbuider As CR.IService(Of DAL.OBJ.EReport), ByVal frm As CRD.Redesign.IEditForm, ByVal obj As ValraNia.ReportPresLogic.EReportPres)
            MyBase.New(listbuider, frm, obj)
        End Sub

        Private ReadOnly Property frmgae As frmGridReportAddEdit
            Get
                Return _frm
            End Get
        End Property

        ''' <summary>
        ''' Saves the record first. Then, only for member summary reports whose RMaker is a
        ''' MemberSummaryReportmaker, it also saves that maker's column settings against the same
        ''' record. Other report types save nothing further.
        ''' </summary>
        Protected Overrides Sub SaveObject(ByVal eobj As DAL.OBJ.EReport)
            Dim erp = TryCast(eobj, ValraNia.ReportPresLogic.EReportPres)
            Serv.EReportSv.Inst.SaveObject(erp)
            Dim rt As NMPApp.Report.ReportTypes = erp.ERepType
            Dim msmr As LorbeZo.Reportmakers.MemberSummaryReportmaker
            Select Case rt
                Case NMPApp.Report.ReportTypes.MemberSummaryReport
                    msmr = TryCast(erp.RMaker, LorbeZo.Reportmakers.MemberSummaryReportmaker)
                    If Not msmr Is Nothing Then
                        msmr.Savecols(erp)
                    End If
                    Dim ss = frmgae

            End Select

        End Sub

        ''' <summary>
        ''' UserIds lists the report-email users, showing their UserID and binding their primary
        ''' key; every other field falls back to the base lookup.
        ''' </summary>
        Public Overrides Function GetListData(ByVal fieldName As String) As ListData
            If fieldName = DAL.OBJ.EReport.Prop.UserIds Then
                Return New ListData With {.Lst = Serv.AnUserSv.Inst.GetReportEmailUsers(),
                                          .DisplayMember = DAL.OBJ.AnUser.Prop.UserID,
                                          .ValueMember = DAL.OBJ.AnUser.Prop.PrimaryKey}
            Else
                Return MyBase.GetListData(fieldName)
            End If

        End Function

        ''' <summary>
        ''' Describes EReportPres rather than the base EReport type the builder is declared with.
        ''' </summary>
        Protected Overrides Function getTypeWrapper() As MivaLio.STypes.TDWrapper
            Return Discover.GetWrapper(Of ReportPresLogic.EReportPres)()
        End Function

    End Class

    Public Sub New(ByVal er As ValraNia.ReportPresLogic.EReportPres, ByVal bOnCreate As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _erBuilder = New erBuilder(DAL.Serv.EReportSv.Inst, Me, er)
        _OnSendDelegate = AddressOf MyClass.onsend

        Dim sc = Serv.SiteConfigSettingSv.Inst.ZGetSiteConfig()
        ' If New record :
        If er.IsNew Then
            ' Now.Date is midnight today, so an opening time of 8 hours 30 minutes gives a start
            ' time of today at 08:30. Existing records keep their stored start time.
            er.StartTime = Now.Date + sc.OpeningTimeofDay
        End If

        If bOnCreate Then
            Me.barTest.Enabled = False
        Else
            Me.barTest.Enabled = True
        End If

    End Sub
    Private Sub frmEmailReportEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Runs after InitializeComponent, so the lookup controls already exist.
        _erBuilder.BuildLookups()
        Dim d = Me.UserIdsCheckedComboBoxEdit.Parent
    End Sub

    Public ReadOnly Property OnSendDelegate As MivaLio.EmailsCreatorwitQueue.Onsend Implements MivaLio.EmailsCreatorwitQueue.IMessagesentCompleteDelegate.OnSendDelegate
        Get
            Return _OnSendDelegate
        End Get
    End Property

    Public Property ReplyObject As Object Implements MivaLio.EmailsCreatorwitQueue.IMessagesentCompleteDelegate.ReplyObject
        Get

            ' Always returns Nothing, and the setter discards its value.
            Return Nothing

        End Get
        Set(value As Object)

        End Set
    End Property

    Private Sub onsend(ByVal msg As String, ByVal obj As Object)
        ' An empty message means the send succeeded; any other text is shown as it stands.
        If msg <> "" Then
            MsgBox(msg)
        Else
            MsgBox("Message Sent")
        End If
    End Sub

    Public ReadOnly Property Frm As Form Implements IEditForm.Frm
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property ExitBar As DevExpress.XtraBars.BarButtonItem Implements IEditForm.ExitBar
        Get
            Return Me.BarExit
        End Get
    End Property

    Public ReadOnly Property SaveBar As DevExpress.XtraBars.BarButtonItem Implements IEditForm.SaveBar
        Get
            Return Me.barSave
        End Get
    End Property

    Public ReadOnly Property ControlGroup As DevExpress.XtraLayout.LayoutControlGroup Implements IEditForm.ControlGroup
        Get
            Return Me.LayoutControlGroup2
        End Get
    End Property

    Public ReadOnly Property BindingSource As BindingSource Implements IEditForm.BindingSource
        Get
            Return Me.EReportSBindingSource
        End Get
    End Property

    Private Sub barTest_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barTest.ItemClick

        Dim er = Me._erBuilder.EditObject
        Dim erx As New CyroRo.ServiceFuncs.Erex(er)

        ' Fetched once and shared by both report types; an empty list sends nothing and shows a
        ' message instead.
        Dim user = Serv.AnUserSv.Inst.GetReportEmailUsers()
        ' Report types other than these two do nothing when tested.
        Select Case er.ERepType
            Case NMPApp.Report.ReportTypes.DailyAlert

                ' The daily alert maker takes its period dates in its constructor.
                Dim asrm As New AMReportLogic.AlertReportmaker(erx, er.GetLastFullPeriodDates(-2))
                If user.Count > 0 Then CyroRo.ServiceFuncs.RegularRptScheduler2.SendReportFromDates(asrm, erx, user, Me) Else MsgBox("No users found for report")

            Case NMPApp.Report.ReportTypes.MemberSummaryReport

                ' This maker is built with Nothing and gets its periods through ReportPeriods
                ' before sending.
                Dim msrm As New LorbeZo.Reportmakers.MemberSummaryReportmaker(erx, Nothing)
                msrm.ReportPeriods = er.GetLastFullPeriodDates(3)
                If user.Count > 0 Then CyroRo.ServiceFuncs.RegularRptScheduler2.SendReportFromDates(msrm, erx, user, Me) Else MsgBox("No users found for report")

        End Select

    End Sub
End Class
