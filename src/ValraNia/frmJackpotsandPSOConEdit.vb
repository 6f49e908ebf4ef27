' Edits one AMConnection record and lets the user send test jackpot outputs through it. The
' constructor binds either a new connection or the object returned by DBCloneMe to
' AMConnectionBindingSource. Load adds further editors and sets which port and IP fields are shown
' for the socket type. Saving validates the bound object, copies it into the original connection
' if there is one, and saves it with its settings child. The three test buttons pick an EGM and
' jackpot level from the database, and addoutput sends a test output while writing progress lines
' to ListBox1.
Imports CR.Logging
Imports DevExpress.Xpo
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports NMPApp
Imports CyroRo
Imports CyroRo.Logging
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraEditors.Controls
Public Class frmJackpotsandPSOConEdit
    Implements IFormLogger
    ''' <summary>
    ''' The connection passed to the constructor, which may be Nothing. Saving copies the edits into
    ''' it with DBCopymeToTarget, and addoutput hands it to OutputHandler.Getconnection.
    ''' </summary>
    Private _OldAMConnection As DAL.OBJ.AMConnection
    Public Sub New(amcon As DAL.OBJ.AMConnection)

        ' This call is required by the designer.
        InitializeComponent()
        Me._OldAMConnection = amcon
        ' Sets up the three checked combo editors from the AMConnection type before any data
        ' source is bound.
        With New CRD.Redesign.EditForm.Solo.CCBBuilder(GetType(DAL.OBJ.AMConnection), Nothing)
            .Build(MachineTypesCheckedComboBoxEdit)
            .Build(LinkTypesCheckedComboBoxEdit)
            .Build(AlertTypesCheckedComboBoxEdit)
        End With
        ' A new connection gets an empty Resource and defaults to Client, so setVis in Load shows
        ' the remote port layout first.
        If amcon Is Nothing Then
            amcon = New DAL.OBJ.AMConnection
            amcon.Resource = ""
            amcon.SocketType = SocketTypes.Client
            amcon.CreateSettingsChildIfNeeded()
            Me.AMConnectionBindingSource.DataSource = amcon
        Else
            ' The form edits the object returned by DBCloneMe; the passed object only receives the
            ' edits when the user saves.
            Dim localamcon As DAL.OBJ.AMConnection = amcon.DBCloneMe()
            localamcon.Resource = ""
            ' The settings child is looked up from the passed connection, not the copy, and is
            ' then attached to the copy.
            localamcon.AMCONSettings_Child = DAL.Serv.AMConSettingSv.Inst.GetFromParent(amcon)
            localamcon.CreateSettingsChildIfNeeded()
            Me.AMConnectionBindingSource.DataSource = localamcon
        End If

        Me.AllowLog = True
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public ReadOnly Property Form As System.Windows.Forms.Form Implements CR.Logging.IFormLogger.Form
        Get
            Return Me
        End Get
    End Property

    Public Property AllowLog As Boolean Implements CR.Logging.IFormLogger.AllowLog

    Public Sub LogMessage(msg As String) Implements CR.Logging.IFormLogger.LogMessage
        ' Splits on LF only, so each line of a multi-line message becomes its own list item; a CR
        ' from CRLF text stays at the end of each item.
        For Each s As String In msg.Split(New Char() {vbLf})
            Me.ListBox1.Items.Add(s)
        Next
    End Sub

    Private Sub frmCountMeEventEdit_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' With the control box gone, only the bar buttons close the form, and each of them sets
        ' DialogResult first.
        Me.ControlBox = False

        With New CRD.EditorBuilder
            .SetService(DAL.Serv.AMConnectionSv.Inst)
            .BuildEnumLookupandSpins(Of DAL.OBJ.AMConnection)(Me.LayoutControlGroup2)
        End With
        ' Both constructor branches bind a connection, so SocketType can be read here to set the
        ' initial field visibility.
        Dim currentamcon As DAL.OBJ.AMConnection = Me.AMConnectionBindingSource.DataSource
        Me.setVis(currentamcon.SocketType)
    End Sub

    Private Sub BarExit_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarExit.ItemClick
        Me.DialogResult = system.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub barEdit_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barEdit.ItemClick
        Dim LocalAMConnection As DAL.OBJ.AMConnection = Me.AMConnectionBindingSource.DataSource
        ' If validation fails, the message box shows the connection object itself and the form
        ' stays open.
        If LocalAMConnection.IsValid Then
            If Me._OldAMConnection IsNot Nothing Then
                ' The copy into the original happens before the save, so the original holds the
                ' same values as the saved object.
                LocalAMConnection.DBCopymeToTarget(Me._OldAMConnection)
            End If
            DAL.Serv.AMConnectionSv.Inst.SaveObject(LocalAMConnection)
            If LocalAMConnection.AMCONSettings_Child IsNot Nothing Then
                ' Points the settings child at the connection just saved before saving the child,
                ' so the child refers to that connection.
                LocalAMConnection.AMCONSettings_Child.AMConnection_Parent = LocalAMConnection
                DAL.Serv.AMConSettingSv.Inst.SaveObject(LocalAMConnection.AMCONSettings_Child)
            End If

            Me.DialogResult = system.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MsgBox(LocalAMConnection)
        End If


    End Sub

    Private Sub SocketTypeLookUpEdit_EditValueChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Server shows the listening port and remote IPs and hides the remote port; any other socket
    ''' type shows the reverse.
    ''' </summary>
    Private Sub setVis(SocketType As NMPApp.SocketTypes)
        If SocketType = SocketTypes.Server Then
            Me.ItemForListeningPort.Visibility = LayoutVisibility.Always
            Me.ItemForRemotePort.Visibility = LayoutVisibility.Never
            Me.ItemForRemoteIPs.Visibility = LayoutVisibility.Always
        Else
            Me.ItemForListeningPort.Visibility = LayoutVisibility.Never
            Me.ItemForRemotePort.Visibility = LayoutVisibility.Always
            Me.ItemForRemoteIPs.Visibility = LayoutVisibility.Never
        End If
    End Sub

    ''' <summary>
    ''' Reads e.NewValue, the value about to be committed, so the layout follows the user's pick
    ''' before the bound property changes.
    ''' </summary>
    Private Sub SocketTypeLookUpEdit_EditValueChanging(sender As System.Object, e As ChangingEventArgs)
        setVis(CType(e.NewValue, NMPApp.SocketTypes))
    End Sub

    ''' <summary>
    ''' Walks the list from ZGetUnlinked and returns the second of the first two adjacent entries
    ''' that share an EGM_ID. Otherwise it returns the last entry, or Nothing for an empty list. For
    ''' example, EGM_IDs 5,7,7 return the second 7, and 5,7,9 return 9.
    ''' </summary>
    Private Function getunlinkeddegm(biscontroller As Boolean) As DAL.OBJ.EGMJackpotLevel

        Dim ls = DAL.Serv.EGMJackpotLevelSv.Inst.ZGetUnlinked(biscontroller)
        Dim last As DAL.OBJ.EGMJackpotLevel = Nothing
        For Each obj In ls
            If (last IsNot Nothing) AndAlso (last.EGM_ID = obj.EGM_ID) Then
                Return obj
            End If
            last = obj
        Next
        Return last
    End Function

    Private Function getlinkedegm(ByRef level As Integer) As Integer
        Dim firstegm As Integer
        ' Groups jackpot levels by site, level and game type, keeping only groups with a non-empty
        ' game type. Each row gives the lowest EGM_ID in the group and the group's level count,
        ' ordered by that EGM_ID.
        Dim sql As String = "SELECT         MIN(EGMJackpotLevels.EGM_ID) AS EGM_ID, MachineGroups.Site_ID, EGMJackpotLevels.JackpotLevel,"
        sql = sql & " EGMs.GameType, COUNT(EGMJackpotLevels.EGMJackpotLevel_ID) AS Countejl"
        sql = sql & " FROM            EGMJackpotLevels INNER JOIN"
        sql = sql & " EGMs ON EGMJackpotLevels.EGM_ID = EGMs.EGM_ID INNER JOIN"
        sql = sql & " MachineGroups ON EGMs.MachineGroup_ID = MachineGroups.MachineGroup_ID"
        sql = sql & " GROUP BY MachineGroups.Site_ID, EGMJackpotLevels.JackpotLevel, EGMs.GameType"
        sql = sql & " HAVING        (NOT (EGMs.GameType IS NULL) AND { fn LENGTH(EGMs.GameType) } > 0)"
        sql = sql & " order by EGM_ID"

        Dim dt As DataTable = DAL.Serv.EGMJackpotLevelSv.Inst.GetDataTableFromsql(sql, 30)
        Dim lastegm As Integer
        Dim lastCount As Integer

        ' Stops at the first row whose EGM_ID matches the previous row's when both rows count more
        ' than one level. level is overwritten on every row, so it always belongs to the returned
        ' EGM. For example, rows (3, count 2) then (3, count 4) stop at the second row. With no
        ' stop, the last row wins; an empty table returns 0 and leaves level unchanged.
        For Each x As Object In dt.Rows
            firstegm = x("EGM_ID")
            level = x("JackpotLevel")
            If (x("Countejl") > 1) Then
                If (firstegm = lastegm) Then
                    If lastCount > 1 Then
                        Exit For
                    End If
                End If

            End If
            lastCount = x("Countejl")
            lastegm = firstegm
        Next
        Return firstegm
    End Function

    Private Sub addoutput(egmid As Integer, level As Integer)
        ' Zero or a negative id only logs a line, and no connection is opened.
        If egmid > 0 Then
            ListBox1.Items.Add("egmid" & CStr(egmid))
            With New ServiceFuncs
                .Logger = NMLogger.Inst
                ' Registers this form as the logger target, so logged messages arrive through
                ' LogMessage into ListBox1.
                NMLogger.Inst.InitFormLogger(Me)
                .InitFunctions()
                Dim holder As ServiceFuncs.PMMachineInfoHandler.EGMHolder = .PMH.GetHolder(egmid)
                Dim ej As DAL.OBJ.EGMJackpotLevel = DAL.Serv.EGMJackpotLevelSv.Inst.Getatlevel(egmid, level)
                If ej IsNot Nothing Then
                    ListBox1.Items.Add("found ejl " & ej.EGM_Parent.ToString() & " " & ej.ToString())
                    Dim lhholder As ServiceFuncs.PMMachineInfoHandler.EGMHolder.EgmJackpotUpdater.LastJLHolder = New ServiceFuncs.PMMachineInfoHandler.EGMHolder.EgmJackpotUpdater.LastJLHolder(ej, holder)
                    lhholder.CreateTestincrement()
                    ' For Client the fetched connection is replaced below; any other socket type
                    ' returns before ConnectAll, so nothing is opened.
                    Dim ico As ServiceFuncs.OutputConnectionHandler2.IConnection2 = .OutputHandler.Getconnection(Me._OldAMConnection)
                    Dim amc As DAL.OBJ.AMConnection = Me.AMConnectionBindingSource.DataSource
                    Select Case amc.SocketType
                        Case NMPApp.SocketTypes.Client
                            ' Built from the bound object, so the test uses the current, possibly
                            ' unsaved, field values.
                            ico = New ServiceFuncs.OutputConnectionHandler2.ConImplements.ConnectEachTimeClient(amc, .OutputHandler)
                        Case Else
                            MsgBox("not implemented")
                            Return
                    End Select
                    .OutputHandler.ConnectAll()
                    holder.JackpotUpdater.TestJackpotsOutputsFromCon(lhholder, Now(), ico, True)
                    ' Keeps the connections open for one second after the test output before
                    ' CloseAll. This blocks the form for that second.
                    System.Threading.Thread.Sleep(1000)
                    .OutputHandler.CloseAll()
                Else
                    ListBox1.Items.Add("ejl not found")
                End If
            End With
        Else
            ListBox1.Items.Add("egmid = 0")
        End If

    End Sub
    Private Sub barTestLinkedContoller_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barTestLinkedContoller.ItemClick
        ' True selects controller levels; when nothing is found, addoutput(0, 0) just logs "egmid
        ' = 0".
        Dim egmej As DAL.OBJ.EGMJackpotLevel = Me.getunlinkeddegm(True)
        If egmej IsNot Nothing Then
            Me.addoutput(egmej.EGM_ID, egmej.JackpotLevel)
        Else
            Me.addoutput(0, 0)
        End If
    End Sub

    Private Sub barTestUnlinked_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barTestUnlinked.ItemClick
        ' Same as the controller test, but passes False to ZGetUnlinked.
        Dim egmej As DAL.OBJ.EGMJackpotLevel = Me.getunlinkeddegm(False)
        If egmej IsNot Nothing Then
            Me.addoutput(egmej.EGM_ID, egmej.JackpotLevel)
        Else
            Me.addoutput(0, 0)
        End If
    End Sub

    Private Sub barTest_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barTest.ItemClick
        Dim level As Integer


        ' getlinkedegm fills level by reference, so it matches the EGM it returns.
        Dim egm As Integer = Me.getlinkedegm(level)
        Me.addoutput(egm, level)

    End Sub

End Class
