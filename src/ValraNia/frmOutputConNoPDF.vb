' Edits one AMConnection in a dialog, saves it, and can send test data through an HTTP output
' handler. The constructor fills defaults on the passed connection, keeps it as _OldAMConnection
' and binds the result of DBCloneMe to the editor, so edits reach the original only on save.
' Saving validates the bound object, copies it onto the original with DBCopymeToTarget, persists
' it and closes with OK. The form also acts as an IFormLogger, showing logger messages in ListBox1
' during a test send.
Imports CR.Logging
Imports DAL
Imports DAL.OBJ
Imports System.ComponentModel
Imports DevExpress.Data
Imports ArchiveLogic
Imports CR.AppObjectValidation
Imports CRD
Imports NMPApp
Imports NMPDAL
Imports System.Linq
Imports DAL.Serv
Imports CR
Imports PSDAL
Imports PSLogic.DataBaseHelpers
Imports CR.KV
Imports MivaLio

Public Class frmOutputConNoPDF
    Implements CR.Logging.IFormLogger


    Sub New(ByVal amcon As AMConnection)

        ' This call is required by the designer.
        InitializeComponent()
        ' Defaults apply only to a supplied connection: an empty host gets a default name, the
        ' port and IP are cleared, and HTTPS is forced.
        If amcon IsNot Nothing Then
        If amcon.HostName = "" Then
            amcon.HostName = "api.my.cherrycheck.com.au"

        End If
        amcon.RemotePort = 0
        amcon.IPAddress = ""
        amcon.SocketType = SocketTypes.HTTPS
        _OldAMConnection = amcon

        If amcon.UserId = "" Then
            amcon.UserId = "Bearer"

        End If
        ' Only a Nothing password loads the site config code; an empty string is kept as is.
        If amcon.Password Is Nothing Then
            Dim su As SiteConfigSetting = SiteConfigSettingSv.Inst.ZGetSiteConfig()
            amcon.Password = su.CherrycheckAuthorisationCode
        End If
        End If

        Dim fList = KV.EKeyValue.GetEnumList(Of NMPApp.AlertdataReportSeverity)()
        EkeyValueBindingSource.DataSource = fList
        ' One row more than the item count, so 4 severities give 5 drop-down rows.
        FilterCheckedComboBoxEdit.Properties.DropDownRows = fList.Count + 1

        ' Add any initialization after the InitializeComponent() call.
        Dim finList = PSLogic.DataBaseHelpers.ExternalDataBaseReader.Inst.GetPlayerAlertsByname()
        IPlayerAlertBindingSource.DataSource = finList
        PlayerTraxFilterCheckedComboBoxEdit.Properties.DropDownRows = finList.Count + 1
        ' With no connection passed, a new one is bound directly and _OldAMConnection stays
        ' Nothing, so saving copies nothing back.
        If amcon Is Nothing Then
            amcon = New AMConnection

            Me.AMConnectionBindingSource.DataSource = amcon

            Exit Sub
        End If
        Me.AMConnectionBindingSource.DataSource = amcon.DBCloneMe

    End Sub

    Public ReadOnly Property Form As System.Windows.Forms.Form Implements IFormLogger.Form
        Get
            Return Me
        End Get
    End Property

    Private Sub frmCountMeEventEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ControlBox = False
        Dim ed As New EditorBuilder
        ed.SetService(Of IGetAllerByName)(AMConnectionSv.Inst)
        ed.BuildEnumLookupandSpins(Of AMConnection)(LayoutControlGroup2)
        DecryptedPasswordTextEdit.Properties.UseSystemPasswordChar = False
        ' Logging is switched on only after the editors are built.
        AllowLog = True
    End Sub

    Private _OldAMConnection As AMConnection 'so we can shove the new data into it

    Private Sub BarExit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub barEdit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barEdit.ItemClick
        ' EndEdit pushes pending control values into the bound object before it is validated.
        AMConnectionBindingSource.EndEdit()
        Dim amcon As AMConnection = DirectCast(Me.AMConnectionBindingSource.DataSource, AMConnection)
        If amcon.IsValid Then
            If Not (_OldAMConnection Is Nothing) Then
                amcon.DBCopymeToTarget(_OldAMConnection)
            End If
            AMConnectionSv.Inst.SaveObject(amcon)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MsgBox(amcon.Error)
        End If

    End Sub

    Public Property AllowLog As Boolean Implements IFormLogger.AllowLog

    Public Sub LogMessage(msg As String) Implements IFormLogger.LogMessage
        ListBox1.Items.Add(msg)
    End Sub

    Private Sub BarSendTest_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarSendTest.ItemClick
        AMConnectionBindingSource.EndEdit()
        Dim amcon As AMConnection = DirectCast(Me.AMConnectionBindingSource.DataSource, AMConnection)
        If amcon.IsValid Then
            ' The test uses the current unsaved edits, not the stored connection.
            Dim cc As New CyroRo.ServiceFuncs.OutputConnectionHandler2.ConImplements.HTTpConnectionWithPDF(amcon, Nothing)
            cc.Logger = CyroRo.Logging.NMLogger.Inst
            ' Registers this form with the logger, which calls LogMessage on it when logging is
            ' allowed.
            CyroRo.Logging.NMLogger.Inst.InitFormLogger(Me)
            cc.SendTestData()
        Else
            MsgBox(amcon.Error)
        End If

    End Sub


End Class
