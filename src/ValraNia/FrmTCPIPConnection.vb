' Edits a connection object in a dialog, either a new one or one passed to the constructor. On
' load, the form fills two checked-combo filter lists and binds either a fresh object or the
' result of DBCloneMe on the original. On save, pending edits are committed and validated. If an
' original was supplied, the edited object is copied into it, the edited object is saved and the
' dialog closes with OK. Choosing a socket type switches which port and address fields are
' visible.
Imports LorbeZo

Public Class FrmTCPIPConnection

#Region "Properties"
    ''' <summary>
    ''' Holds the constructor argument; Nothing means the dialog is creating a new connection,
    ''' otherwise save copies the edited values into this object.
    ''' </summary>
    Private _OldAMConnection As DAL.OBJ.AMConnection
#End Region

#Region "Constructor"
    Public Sub New(amcon As DAL.OBJ.AMConnection)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _OldAMConnection = amcon
    End Sub
#End Region

#Region "Events"
    Private Sub frmCountMeEventEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.ControlBox = False

        Dim SeverityList = CR.KV.EKeyValue.GetEnumList(Of NMPApp.AlertdataReportSeverity)()
        EkeyValueBindingSource.DataSource = SeverityList
        ' The drop-down height follows the list size plus one row, so five severities give six
        ' rows.
        Me.FilterCheckedComboBoxEdit.Properties.DropDownRows = SeverityList.Count + 1

        Dim playeralertList = PSLogic.DataBaseHelpers.ExternalDataBaseReader.Inst.GetPlayerAlertsByname()
        IPlayerAlertBindingSource.DataSource = playeralertList
        Me.PlayerTraxFilterCheckedComboBoxEdit.Properties.DropDownRows = playeralertList.Count + 1


        ' With no original a blank object is bound; otherwise edits go to the object DBCloneMe
        ' returns, not to the constructor argument directly.
        If _OldAMConnection Is Nothing Then
            Me.AMConnectionBindingSource.DataSource = New DAL.OBJ.AMConnection
        Else
            Me.AMConnectionBindingSource.DataSource = CType(_OldAMConnection, SQLLib.SqlObject).DBCloneMe
        End If

        Dim Editor As New CRD.EditorBuilder
        Editor.SetService(DAL.Serv.AMConnectionSv.Inst)
        Editor.BuildEnumLookupandSpins(Of DAL.OBJ.AMConnection)(LayoutControlGroup2)
        ' Runs last because it reads the object that was just bound to the binding source.
        setVis()
    End Sub

    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub barEdit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barSave.ItemClick

        ' Pushes any value still pending in an editor into the bound object before IsValid checks
        ' it.
        Me.AMConnectionBindingSource.EndEdit()
        Dim NewAMConnection As DAL.OBJ.AMConnection = Me.AMConnectionBindingSource.DataSource
        If NewAMConnection.IsValid Then
            If _OldAMConnection IsNot Nothing Then
                ' For an existing connection the edited values are written back into the original
                ' before SaveObject stores the edited object.
                NewAMConnection.DBCopymeToTarget(_OldAMConnection)
            End If
            DAL.Serv.AMConnectionSv.Inst.SaveObject(NewAMConnection)
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MsgBox(NewAMConnection)
        End If

    End Sub
#End Region

    Private Sub SocketTypeLookUpEdit_EditValueChanged(sender As Object, e As EventArgs) Handles SocketTypeLookUpEdit.EditValueChanged

    End Sub

    ''' <summary>
    ''' UDP shows the listening port and remote IPs and hides the remote port; every other socket
    ''' type does the opposite.
    ''' </summary>
    Private Sub setVis()
        Dim dataobject As DAL.OBJ.AMConnection = TryCast(Me.AMConnectionBindingSource.DataSource, DAL.OBJ.AMConnection)
        If dataobject Is Nothing Then
            Exit Sub
        End If

        If dataobject.SocketType = NMPApp.SocketTypes.UDP Then
            Me.ItemForListeningPort.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Me.ItemForRemotePort.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            Me.ItemForRemoteIPs.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Else
            Me.ItemForListeningPort.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            Me.ItemForRemotePort.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Me.ItemForRemoteIPs.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If

    End Sub

    Private Sub SocketTypeLookUpEdit_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles SocketTypeLookUpEdit.EditValueChanging
        Dim dataobject As DAL.OBJ.AMConnection = TryCast(Me.AMConnectionBindingSource.DataSource, DAL.OBJ.AMConnection)
        If dataobject Is Nothing Then
            Exit Sub
        End If

        ' In the Changing event the bound value still holds the old type, so the new value is
        ' written first so that setVis sees it.
        dataobject.SocketType = CType(e.NewValue, NMPApp.SocketTypes)
        setVis()
    End Sub

    Private Sub BarTest_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarTest.ItemClick

    End Sub
End Class
