' Edit form for an EReport record that lets a shared edit-form builder drive editing through the
' bars, layout group and binding source it exposes. A nested builder supplies lookup lists for the
' alert filter and recipient user fields, and those lookups are built when the form loads. The
' Test bar builds the report for the record and emails it, with this form acting as the completion
' delegate whose callback shows the outcome.
Imports CRD.Redesign.EditForm
Imports DAL.OBJ
Imports CRD.Redesign
Imports DAL
Imports DAL.Serv
Imports MivaLio.EmailsCreatorwitQueue
Imports CyroRo.ServiceFuncs

Public Class frmPlayerAlertReportEdit
    Implements IEditForm, IMessagesentCompleteDelegate

    Private _erBuilder As erBuilder

    Public Sub New(ByVal er As EReport)
        InitializeComponent()

        ' The builder receives this form as IEditForm and reads the properties below, so it must
        ' exist before Load calls BuildLookups.
        _erBuilder = New erBuilder(EReportSv.Inst, Me, er)


        ' initialise the delegate
        _OnSendDelegate = New Onsend(AddressOf onsend)


    End Sub
    ''' <summary>
    ''' An empty msg means the send succeeded, and any other text is shown as the error. The obj
    ''' argument is ignored.
    ''' </summary>
    Private Sub onsend(ByVal msg As String, ByVal obj As Object)
        If msg <> "" Then
            MsgBox(msg)
        Else
            MsgBox("Message Sent")
        End If
    End Sub

    ' since this class implements IMessagesentcomplete it has to provide properties for OnSendDelgate and Replyobject
    Public ReadOnly Property OnSendDelegate As Onsend Implements IMessagesentCompleteDelegate.OnSendDelegate
    ''' <summary>
    ''' Always returns Nothing and discards assigned values.
    ''' </summary>
    Public Property ReplyObject As Object Implements IMessagesentCompleteDelegate.ReplyObject
        Get
            Return Nothing
        End Get
        Set(value As Object)
        End Set
    End Property


    Public ReadOnly Property Frm As System.Windows.Forms.Form Implements IEditForm.Frm
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property ExitBar As DevExpress.XtraBars.BarButtonItem Implements IEditForm.ExitBar
        Get
            Return BarExit
        End Get
    End Property

    Public ReadOnly Property SaveBar As DevExpress.XtraBars.BarButtonItem Implements IEditForm.SaveBar
        Get
            Return barSave
        End Get
    End Property

    Public ReadOnly Property ControlGroup As DevExpress.XtraLayout.LayoutControlGroup Implements IEditForm.ControlGroup
        Get
            Return LayoutControlGroup2
        End Get
    End Property

    Public ReadOnly Property BindingSource As System.Windows.Forms.BindingSource Implements IEditForm.BindingSource
        Get
            Return EReportSBindingSource
        End Get
    End Property

    Private Sub frmEmailReportEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _erBuilder.BuildLookups()
    End Sub


    Private Class erBuilder
        Inherits EditFormBuilder(Of EReport)

        Public Sub New(ByVal listbuider As CR.IService(Of EReport), ByVal frm As CRD.Redesign.IEditForm, ByVal obj As EReport)
            MyBase.New(listbuider, frm, obj)
        End Sub

        Public Overrides Function GetListData(ByVal fieldName As String) As ListData
            ' Alert filter choices display AlertName and store PrimaryKey.
            If fieldName = "PSAAlertFilter" Then
                Dim plist = PSLogic.Reports.ExternalLists.GetListofPlayerAlert(Nothing)
                Return New ListData("AlertName", "PrimaryKey", plist)
            Else
                ' The user list holds report email users, storing the primary key and displaying
                ' the UserID.
                If fieldName = EReport.Prop.UserIds Then
                    Dim lst As New ListData
                    lst.Lst = AnUserSv.Inst.GetReportEmailUsers()
                    lst.ValueMember = AnUser.Prop.PrimaryKey
                    lst.DisplayMember = AnUser.Prop.UserID
                    Return lst
                Else
                    ' All other fields use the base lookups.
                    Return MyBase.GetListData(fieldName)
                End If
            End If
        End Function
    End Class

    Private Sub barTest_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barTest.ItemClick
        Dim er = _erBuilder.EditObject
        Dim reportmaker = New Erex(er)

        Dim settings = ILGASetting.DB.GetSettings()

        ' Builds the report for the record's ERepType over the dates from
        ' GetLastFullPeriodDates(1), passing the ViewILGAAlerts setting.
        Dim report As Object = RegularRptScheduler2.Getreportmaker(er.ERepType, er, er.GetLastFullPeriodDates(1), settings.ViewILGAAlerts)


        Dim recipientUsers As List(Of AnUser) = AnUserSv.Inst.GetReportEmailUsers()
        ' Sends only when at least one report email user exists, and passes Me so onsend reports
        ' the result.
        If recipientUsers.Count > 0 Then
            RegularRptScheduler2.SendReportFromDates(report, reportmaker, recipientUsers, Me)
        Else
            MsgBox("No email users found for report")
        End If

    End Sub
End Class
