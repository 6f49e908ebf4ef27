' Edits a NeogateSetting through a bound working copy, so closing without saving leaves the
' caller's object unchanged. Both constructors go through SetNeogate, which keeps the passed
' setting as the original and binds either a new setting or a copy of it. Saving validates the
' bound object, copies it back onto the original when there is one, and saves it through the
' service. Testing sends an SMS using the bound values and logs into ListBox1.
Imports System.Data.SqlClient
Imports CR
Imports CR.Logging
Imports CRD
Imports DAL
Imports DAL.OBJ
Imports DAL.SimpleRefObjsDAL.MSSQL
Imports DAL.Vendor

Public Class frmNeogateSettings

    Implements IFormLogger

#Region "Double Constructor"

    Public Sub New(amcon As AMConnection)
        Me.InitializeComponent()
        ' Whatever ZGetSetting returns, Nothing included, goes to SetNeogate; with Nothing, a new
        ' setting parented to amcon is bound.
        Dim ns = Serv.NeogateSettingSv.Inst.ZGetSetting(amcon)
        SetNeogate(ns, amcon)

    End Sub

    Private _OldNeogateSetting As NeogateSetting
    ''' <summary>
    ''' Here amcon defaults to Nothing, so a Nothing setting yields a new one with no parent
    ''' connection.
    ''' </summary>
    Public Sub New(ns As NeogateSetting)

        Me.InitializeComponent()
        SetNeogate(ns)

    End Sub

#End Region

#Region "Implementing ILogger"

    Public ReadOnly Property Form As System.Windows.Forms.Form Implements CR.Logging.IFormLogger.Form
        Get
            Return Me
        End Get
    End Property

    Public Property AllowLog As Boolean Implements IFormLogger.AllowLog

    Public Sub LogMessage(msg As String) Implements IFormLogger.LogMessage

        ListBox1.Items.Add(msg)

    End Sub

#End Region

#Region "Private Functions"

    Private Sub SetNeogate(nsa As NeogateSetting, Optional amcon As AMConnection = Nothing)

        _OldNeogateSetting = nsa

        If nsa Is Nothing Then
            nsa = New NeogateSetting
            nsa.AMConnection_Parent = amcon

            NeogateSettingBindingSource.DataSource = nsa
        Else
            Dim ns As New NeogateSetting
            ns.AMConnection_Parent = nsa.AMConnection_Parent
            ' Because a copy is bound, edits reach the caller's object only when barEdit copies
            ' them back after validation.
            nsa.DBCopymeToTarget(ns)
            NeogateSettingBindingSource.DataSource = ns
        End If

    End Sub

#End Region

#Region "Pull Down Buttons"

    Private Sub frmCountMeEventEdit_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ControlBox = False

        Dim b As New EditorBuilder
        b.SetService(Serv.NeogateSettingSv.Inst)
        b.BuildEnumLookupandSpins(Of NeogateSetting)(LayoutControlGroup2)
        AllowLog = True

    End Sub

    Private Sub BarExit_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick

        AllowLog = False
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub barEdit_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barEdit.ItemClick

        Dim ns = CType(NeogateSettingBindingSource.DataSource, NeogateSetting)
        If ns.IsValid Then

            ' With no original, the newly created bound object is itself saved.
            If _OldNeogateSetting IsNot Nothing Then

                ns.DBCopymeToTarget(_OldNeogateSetting)
                ns = _OldNeogateSetting

            End If

            Serv.NeogateSettingSv.Inst.SaveObject(ns)

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        Else
            ' An invalid setting keeps the form open and shows ns.Error instead of saving.
            MsgBox(ns.Error)
        End If

    End Sub

#End Region

    Private Sub barTest_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barTest.ItemClick

        Dim ns = CType(NeogateSettingBindingSource.DataSource, NeogateSetting)
        ' The client takes the bound, possibly unsaved values, so settings can be tried before
        ' saving.
        Dim amSMS As New YeaStarConnection.SimpleSMSClient(ns)
        amSMS.Logger = CyroRo.Logging.NMLogger.Inst
        ' Hands this form, as an IFormLogger, to the logger that the SMS client writes to.
        CyroRo.Logging.NMLogger.Inst.InitFormLogger(Me)

        amSMS.OpenSendClose(CStr(BarTelephone.EditValue), New CR.Bytes.ByteAppender(CStr(BarTestMessage.EditValue)), Nothing)

    End Sub

End Class
